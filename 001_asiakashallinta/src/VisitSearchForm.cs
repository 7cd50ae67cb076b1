using System;
using System.Data;
using System.Windows.Forms;
using asiakashallinta;

/// <summary>
/// Käyntihaku: hakusanat asiakkaan tai työntekijän nimestä ja aikaväli. Lomake on auki vain
/// yhtenä ikkunana kerrallaan.
/// </summary>
public partial class VisitSearchForm : BrivavikForm
{
	private static VisitSearchForm avattu;
	private VisitSearchController kontrolleri;
	private DataTable tulokset;

	/// <summary>
	/// Avoin käyntihaku, null jos hakua ei ole auki.
	/// </summary>
	public static VisitSearchForm Instance
	{
		get { return avattu; }
	}

	public VisitSearchForm()
	{
		// Vain yksi hakulomake kerrallaan: toinen luonti heittää, ja kutsuja näyttää avoimen.
		if (avattu != null)
		{
			throw new Exception();
		}

		InitializeComponent();
		paivitaTekstit();
		avattu = this;

		date_alku.Value = DateTime.Now.AddMonths(-1);
		date_loppu.Value = DateTime.Now;
		kontrolleri = new VisitSearchController(this);
	}

	private void paivitaTekstit()
	{
		this.Text = Translator.Translate("Kayntihakulomake", "form_otsikko");
		label_hakusanat.Text = Translator.Translate("Kayntihakulomake", "label_hakusanat");
		label_alku.Text = Translator.Translate("Kayntihakulomake", "label_aikavali");
		label_loppu.Text = "-";
		button_hae.Text = Translator.Translate("Kayntihakulomake", "button_hae");
		button_avaa.Text = Translator.Translate("Kayntihakulomake", "button_avaa");
		button_sulje.Text = Translator.Translate("Kayntihakulomake", "button_sulje");
		toolStripStatusLabel1.Text = Translator.Translate("Yleiset", "status_normaalitila");
	}

	public void merkitseAloitetuksi()
	{
		toolStripStatusLabel1.Text = Translator.Translate("Yleiset", "status_haku");
		toolStripProgressBar1.Visible = true;
		toolStripProgressBar1.Value = 60;
		button_hae.Enabled = false;
		this.Cursor = Cursors.WaitCursor;
		statusStrip1.Update();
	}

	public void merkitseLopetetuksi()
	{
		toolStripProgressBar1.Visible = false;
		toolStripStatusLabel1.Text = Translator.Translate("Yleiset", "status_normaalitila");
		button_hae.Enabled = true;
		this.Cursor = Cursors.Default;
	}

	/// <summary>
	/// Näyttää haun tuloksen; null tyhjentää taulukon.
	/// </summary>
	public void nayta(DataTable taulu)
	{
		tulokset = taulu;
		dataGrid_kaynnit.DataSource = taulu;
		if (taulu == null)
		{
			return;
		}

		foreach (DataGridViewColumn sarake in dataGrid_kaynnit.Columns)
		{
			sarake.Visible = false;
		}
		string[] naytettavat = { "paivamaara", "asiakkaan_nimi", "hierojan_nimi", "kokonaishinta", "teksti1" };
		for (int i = 0; i < naytettavat.Length; i++)
		{
			DataGridViewColumn sarake = dataGrid_kaynnit.Columns[naytettavat[i]];
			sarake.Visible = true;
			sarake.DisplayIndex = i;
			sarake.HeaderText = Translator.Translate("Kayntihakulomake", "sarake_" + naytettavat[i]);
		}
		// sarakkeiden näkyvyyden muutos ei jaa leveyttä uudelleen: täyttöleveydet lasketaan
		// näytettäville sarakkeille asettelemalla taulukko uudelleen
		dataGrid_kaynnit.PerformLayout();
	}

	/// <summary>
	/// Poistaa poistetun käynnin tuloksista.
	/// </summary>
	public void poistaKaynti(Kaynti poistettu)
	{
		if (tulokset == null)
		{
			return;
		}
		foreach (DataRow rivi in tulokset.Rows)
		{
			if (Convert.ToInt32(rivi["kaynti_id"]) == poistettu.Kaynti_id)
			{
				tulokset.Rows.Remove(rivi);
				break;
			}
		}
	}

	void Button_haeClick(object sender, EventArgs e)
	{
		// loppupäivä otetaan mukaan kokonaan
		kontrolleri.SearchVisits(text_hakusanat.Text.Trim(), date_alku.Value.Date, date_loppu.Value.Date.AddDays(1).AddSeconds(-1));
	}

	void avaaValittu()
	{
		if (dataGrid_kaynnit.SelectedRows.Count != 1)
		{
			return;
		}
		DataRowView valittu = dataGrid_kaynnit.SelectedRows[0].DataBoundItem as DataRowView;
		if (valittu == null)
		{
			return;
		}
		VisitForm kayntilomake = new VisitForm();
		kayntilomake.MdiParent = this.MdiParent;
		kayntilomake.alustaVanha(new Kaynti(valittu.Row));
	}

	void Button_avaaClick(object sender, EventArgs e)
	{
		avaaValittu();
	}

	void DataGrid_kaynnitCellDoubleClick(object sender, DataGridViewCellEventArgs e)
	{
		if (e.RowIndex >= 0)
		{
			avaaValittu();
		}
	}

	void Button_suljeClick(object sender, EventArgs e)
	{
		Close();
	}

	void KayntihakulomakeFormClosing(object sender, FormClosingEventArgs e)
	{
		kontrolleri.Detach();
		avattu = null;
	}
}
