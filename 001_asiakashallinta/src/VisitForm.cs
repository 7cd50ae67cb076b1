using System;
using System.Collections.Generic;
using System.Windows.Forms;
using log4net;
using Utils.MessageBoxExLib;
using asiakashallinta;

/// <summary>
/// Käyntilomake: uuden käynnin kirjaus sekä vanhan käynnin muokkaus ja poisto. Tallennukset
/// tekee VisitPresenter.
/// </summary>
public partial class VisitForm : BrivavikForm
{
	private static readonly ILog log = LogManager.GetLogger(typeof(VisitForm));

	/// <summary>
	/// Kun käynti on tehty varauksesta, varausnäkymä päivitetään lomakkeen sulkeuduttua.
	/// </summary>
	public bool paivitaVarausnakymaSuljettaessa = false;

	private VisitPresenter kontrolleri;
	private Kaynti kaynti;
	private Asiakas asiakas;
	private int varaus_id = 0;
	private List<Sale> myynnit = new List<Sale>();

	private List<Tyontekija> tyontekijat = new List<Tyontekija>();
	private List<Toimipiste> toimipisteet = new List<Toimipiste>();
	private List<Palvelu> palvelut = new List<Palvelu>();
	// asiakkaan voimassa olevien lähetteiden toimenpiteet, joista käynnillä tehdyt rastitetaan
	private List<LahetteenToimenpide> lahetteenToimenpiteet = new List<LahetteenToimenpide>();

	public VisitForm()
	{
		InitializeComponent();
		paivitaTekstit();

		try
		{
			tyontekijat = ServiceFactory.GetEmployees();
			toimipisteet = ServiceFactory.GetBranches(true);
			palvelut = ServiceFactory.GetServices(true);
		}
		catch (Exception ex)
		{
			log.Error(ex.ToString());
			Huomiolomake hl = new Huomiolomake(ex);
			hl.ShowDialog();
		}

		foreach (Tyontekija t in tyontekijat)
		{
			combo_tyontekija.Items.Add(t.ToString());
		}
		foreach (Toimipiste t in toimipisteet)
		{
			combo_toimipiste.Items.Add(t.Nimi);
		}
		foreach (Palvelu p in palvelut)
		{
			combo_palvelu.Items.Add(p.ToString());
		}
	}

	private void paivitaTekstit()
	{
		this.Text = Translator.Translate("Kayntilomake", "form_otsikko");
		label_asiakas.Text = Translator.Translate("Kayntilomake", "label_asiakas");
		button_valitse_asiakas.Text = Translator.Translate("Kayntilomake", "button_valitse_asiakas");
		label_tyontekija.Text = Translator.Translate("Kayntilomake", "label_tyontekija");
		label_toimipiste.Text = Translator.Translate("Kayntilomake", "label_toimipiste");
		label_palvelu.Text = Translator.Translate("Kayntilomake", "label_palvelu");
		label_paivamaara.Text = Translator.Translate("Kayntilomake", "label_paivamaara");
		label_hinta.Text = Translator.Translate("Kayntilomake", "label_hinta");
		label_teksti1.Text = Translator.Translate("Kayntilomake", "label_teksti1");
		label_teksti2.Text = Translator.Translate("Kayntilomake", "label_teksti2");
		label_toimenpiteet.Text = Translator.Translate("Kayntilomake", "label_toimenpiteet");
		button_myy_tuotteita.Text = Translator.Translate("Kayntilomake", "button_myy_tuotteita");
		button_poista.Text = Translator.Translate("Kayntilomake", "button_poista");
		button_tallenna.Text = Translator.Translate("Kayntilomake", "button_tallenna");
		button_sulje.Text = Translator.Translate("Kayntilomake", "button_sulje");
	}

	/// <summary>
	/// Avaa tyhjän lomakkeen uutta käyntiä varten.
	/// </summary>
	public void OpenNew()
	{
		Show();
		kontrolleri = new VisitPresenter(this);
	}

	/// <summary>
	/// Avaa vanhan käynnin muokattavaksi.
	/// </summary>
	public void alustaVanha(Kaynti vanha)
	{
		Show();
		kontrolleri = new VisitPresenter(this, vanha);
	}

	/// <summary>
	/// Tyhjentää lomakkeen uutta käyntiä varten: ei asiakasta, kirjautunut työntekijä, aika nyt.
	/// </summary>
	public void lataaAsiakkaat()
	{
		kaynti = null;
		SetCustomer(null);
		valitse(combo_tyontekija, tyontekijat.FindIndex(t => ServiceFactory.KirjautunutTyontekija != null
			&& t.Tyontekija_id == ServiceFactory.KirjautunutTyontekija.Tyontekija_id));
		valitse(combo_toimipiste, toimipisteet.Count > 0 ? 0 : -1);
		date_paivamaara.Value = DateTime.Now;
		button_poista.Visible = false;
	}

	/// <summary>
	/// Täyttää lomakkeen varauksen tiedoilla.
	/// </summary>
	public void ladataTiedot(int asiakas_id, int tyontekija_id, int toimipiste_id, int palvelu_id, int varaus, DateTime alkaa, double hinta)
	{
		SetCustomer(ServiceFactory.annaAsiakas(asiakas_id));
		valitse(combo_tyontekija, tyontekijat.FindIndex(t => t.Tyontekija_id == tyontekija_id));
		valitse(combo_toimipiste, toimipisteet.FindIndex(t => t.Toimipiste_id == toimipiste_id));
		valitse(combo_palvelu, palvelut.FindIndex(p => p.Palvelu_id == palvelu_id));
		varaus_id = varaus;
		date_paivamaara.Value = alkaa;
		text_hinta.Text = hinta.ToString("f2");
	}

	/// <summary>
	/// Näyttää tallennetun käynnin ja sen asiakkaan.
	/// </summary>
	public void naytaKaynti(Kaynti vanha, Asiakas vanhanAsiakas)
	{
		kaynti = vanha;
		SetCustomer(vanhanAsiakas);
		valitse(combo_tyontekija, tyontekijat.FindIndex(t => t.Tyontekija_id == vanha.Tyontekija_id));
		valitse(combo_toimipiste, toimipisteet.FindIndex(t => t.Toimipiste_id == vanha.Toimipiste_id));
		valitse(combo_palvelu, palvelut.FindIndex(p => p.Palvelu_id == vanha.Palvelu_id));
		varaus_id = vanha.Luku2;
		date_paivamaara.Value = vanha.Paivamaara;
		text_hinta.Text = vanha.Kokonaishinta.ToString("f2");
		text_teksti1.Text = vanha.Teksti1;
		text_teksti2.Text = vanha.Teksti2;
		button_poista.Visible = true;

		// tallennetun käynnin toimenpiteet näytetään, mutta niitä ei muuteta
		try
		{
			foreach (PalvelunToimenpide pt in ServiceFactory.annaPalvelunToimenpideDAO().annaKaynninPalvelunToimenpiteet(vanha.Kaynti_id))
			{
				checkedList_toimenpiteet.Items.Add(pt.Koodi + " " + pt.Nimi, true);
			}
		}
		catch (Exception ex)
		{
			log.Error(ex.ToString());
		}
		checkedList_toimenpiteet.Enabled = false;
	}

	/// <summary>
	/// Asiakaslomake liittää valitun asiakkaan käyntiin; null poistaa valinnan.
	/// </summary>
	public void SetCustomer(Asiakas valittu)
	{
		asiakas = valittu;
		text_asiakas.Text = (asiakas == null ? "" : asiakas.ToString());

		// uudelle käynnille tarjotaan asiakkaan voimassa olevien lähetteiden toimenpiteet
		checkedList_toimenpiteet.Items.Clear();
		lahetteenToimenpiteet.Clear();
		if (asiakas != null && kaynti == null)
		{
			try
			{
				lahetteenToimenpiteet = ServiceFactory.annaLahetteenToimenpideDAO().annaAsiakkaanLahetteenToimenpiteet(asiakas.Asiakas_id);
			}
			catch (Exception ex)
			{
				log.Error(ex.ToString());
				Huomiolomake hl = new Huomiolomake(ex);
				hl.ShowDialog();
			}
			foreach (LahetteenToimenpide lt in lahetteenToimenpiteet)
			{
				checkedList_toimenpiteet.Items.Add(lt.Koodi + " " + lt.Nimi);
			}
		}
	}

	/// <summary>
	/// Myyntilomake antaa käyntiin liittyvät myynnit, jotka kirjataan käynnin tallennuksessa.
	/// </summary>
	public void AsetaMyynnit(List<Sale> uudet)
	{
		myynnit = uudet;
	}

	public void naytaOdotusKursori()
	{
		this.Cursor = Cursors.WaitCursor;
	}

	public void poistaOdotusKursori()
	{
		this.Cursor = Cursors.Default;
	}

	private static void valitse(ComboBox combo, int indeksi)
	{
		if (indeksi >= 0 && indeksi < combo.Items.Count)
		{
			combo.SelectedIndex = indeksi;
		}
	}

	void Combo_palveluSelectedIndexChanged(object sender, EventArgs e)
	{
		// palvelun hinta ehdotetaan uuden käynnin hinnaksi
		if (kaynti == null && combo_palvelu.SelectedIndex >= 0)
		{
			text_hinta.Text = palvelut[combo_palvelu.SelectedIndex].Hinta.ToString("f2");
		}
	}

	void Button_valitse_asiakasClick(object sender, EventArgs e)
	{
		CustomerForm asiakaslomake = new CustomerForm();
		asiakaslomake.MdiParent = this.MdiParent;
		if (asiakas == null)
		{
			asiakaslomake.OpenWithVisit(this);
		}
		else
		{
			asiakaslomake.OpenExistingWithVisit(this, asiakas);
		}
	}

	void Button_myy_tuotteitaClick(object sender, EventArgs e)
	{
		SalesForm myyntilomake = new SalesForm(toimipisteet, this);
		myyntilomake.MdiParent = this.MdiParent;
		myyntilomake.Show();
	}

	void Button_tallennaClick(object sender, EventArgs e)
	{
		if (asiakas == null || combo_tyontekija.SelectedIndex < 0 || combo_toimipiste.SelectedIndex < 0 || combo_palvelu.SelectedIndex < 0)
		{
			MessageBoxEx puuttuu = ServiceFactory.CreateMessageBox();
			puuttuu.Caption = Translator.Translate("Kayntilomake", "virhe_otsikko");
			puuttuu.Text = Translator.Translate("Kayntilomake", "tietoja_puuttuu");
			puuttuu.Show();
			return;
		}

		bool uusi = (kaynti == null);
		Kaynti tallennettava = (uusi ? new Kaynti() : kaynti);
		Palvelu palvelu = palvelut[combo_palvelu.SelectedIndex];
		tallennettava.Asiakas_id = asiakas.Asiakas_id;
		tallennettava.Tyontekija_id = tyontekijat[combo_tyontekija.SelectedIndex].Tyontekija_id;
		tallennettava.Toimipiste_id = toimipisteet[combo_toimipiste.SelectedIndex].Toimipiste_id;
		tallennettava.Palvelu_id = palvelu.Palvelu_id;
		tallennettava.Palvelun_hinta = palvelu.Hinta;
		tallennettava.Paivamaara = date_paivamaara.Value;
		tallennettava.Luku2 = varaus_id;
		tallennettava.Teksti1 = text_teksti1.Text;
		tallennettava.Teksti2 = text_teksti2.Text;
		tallennettava.Hinta = text_hinta.Text;

		// hinta, joka ei jäsenny, hylätään: esittäjä näyttää virheen eikä tallenna
		string virheetEnnen = tallennettava.annaVirheIlmoitus();
		if (uusi)
		{
			kontrolleri.SaveNewVisit(tallennettava);
			// tallentamaton käynti pitää tunnisteen -1
			if (tallennettava.Kaynti_id == -1)
			{
				return;
			}
			kaynti = tallennettava;
			kirjaaLaskutapahtuma(palvelu);
		}
		else
		{
			kontrolleri.UpdateVisit(tallennettava, false);
			if (tallennettava.annaVirheIlmoitus() != virheetEnnen)
			{
				return;
			}
		}

		kirjaaMyynnit();

		MessageBoxEx tallennettu = ServiceFactory.CreateSavedNoticeBox();
		tallennettu.Caption = Translator.Translate("Kayntilomake", "tallennettu_otsikko");
		tallennettu.Text = Translator.Translate("Kayntilomake", "tallennettu");
		kontrolleri.HandleAction(tallennettu.Show(), kaynti);
	}

	/// <summary>
	/// Uudelle käynnille kirjataan laskuttamaton laskutapahtuma ja tehdyt lähetteen toimenpiteet.
	/// </summary>
	private void kirjaaLaskutapahtuma(Palvelu palvelu)
	{
		try
		{
			Laskutapahtuma lt = new Laskutapahtuma();
			lt.Tyyppi = 1;
			lt.Lasku_id = 0;
			lt.Tapahtuma_id = kaynti.Kaynti_id;
			lt.Asiakas_id = kaynti.Asiakas_id;
			lt.MaaraYht = 1.0;
			lt.Selite = "";
			lt.Hinta = kaynti.Kokonaishinta;
			lt.Alv = palvelu.Alv;
			IBillingTransactionService laskutapahtumat = ServiceFactory.GetBillingTransactionService();
			laskutapahtumat.tallenna(lt);

			// käynnillä tehdyt lähetteen toimenpiteet: palvelun toimenpide ja sen laskutapahtuma
			// (tyyppi 7) käynnin laskutapahtuman alle
			IPalvelunToimenpideDAO palvelunToimenpiteet = ServiceFactory.annaPalvelunToimenpideDAO();
			foreach (int i in checkedList_toimenpiteet.CheckedIndices)
			{
				PalvelunToimenpide pt = new PalvelunToimenpide(lahetteenToimenpiteet[i]);
				pt.Kaynti_id = kaynti.Kaynti_id;
				palvelunToimenpiteet.tallenna(pt);

				Laskutapahtuma toimenpiteenTapahtuma = new Laskutapahtuma();
				toimenpiteenTapahtuma.Tyyppi = 7;
				toimenpiteenTapahtuma.Lasku_id = 0;
				toimenpiteenTapahtuma.Tapahtuma_id = pt.Id;
				toimenpiteenTapahtuma.Isanta_id = lt.Laskutapahtuma_id;
				toimenpiteenTapahtuma.Asiakas_id = kaynti.Asiakas_id;
				toimenpiteenTapahtuma.MaaraYht = 1.0;
				toimenpiteenTapahtuma.Selite = pt.Koodi + " " + pt.Nimi;
				laskutapahtumat.tallenna(toimenpiteenTapahtuma);
			}
		}
		catch (Exception ex)
		{
			log.Error(ex.ToString());
			Huomiolomake hl = new Huomiolomake(ex);
			hl.ShowDialog();
		}
	}

	/// <summary>
	/// Myyntilomakkeelta annetut myynnit kirjataan tallennetulle käynnille.
	/// </summary>
	private void kirjaaMyynnit()
	{
		Toimipiste toimipiste = toimipisteet[combo_toimipiste.SelectedIndex];
		Tyontekija tyontekija = tyontekijat[combo_tyontekija.SelectedIndex];
		foreach (Sale myynti in myynnit)
		{
			try
			{
				// määrä negatiivisena, jotta tuote vähennetään varastosta
				SaleService.RegisterSale(myynti.M_tuote, toimipiste, asiakas, kaynti, tyontekija, -myynti.Maara, myynti.Selite, myynti.Hinta);
			}
			catch (Exception ex)
			{
				SaleService.ShowError(ex);
			}
		}
		myynnit.Clear();
	}

	void Button_poistaClick(object sender, EventArgs e)
	{
		if (kaynti != null)
		{
			kontrolleri.DeleteVisit(kaynti);
		}
	}

	void Button_suljeClick(object sender, EventArgs e)
	{
		Close();
	}

	void KayntilomakeFormClosed(object sender, FormClosedEventArgs e)
	{
		if (kontrolleri != null)
		{
			kontrolleri.ReleaseView();
		}
		if (paivitaVarausnakymaSuljettaessa && AppContext.Instance != null)
		{
			AppContext.Instance.Refresh();
		}
	}
}
