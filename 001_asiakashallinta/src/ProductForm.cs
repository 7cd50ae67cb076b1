/*
 * Runs a form for browsing, editing, adding and deleting products. The constructor loads all
 * products through the DAO, drops those marked deleted, sorts them by name and fills the combo
 * box. From then on the combo index and the list index always point to the same product, so every
 * handler that adds or removes an item changes both in the same order. Each change of selection
 * fires ComboTuoteIndeksiVaihdettu, which copies the chosen product into the inputs. Saving writes
 * the inputs back and stores them through the DAO. Deleting only sets Poistettu to 1 on the
 * product and on its stock rows.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using asiakashallinta;
using Utils;
using log4net;

public partial class ProductForm : BrivavikForm {
    /// <summary>
    /// Kept in the same order as comboTuote.Items.
    /// </summary>
    List<Tuote> tuote_lista;
    /// <summary>
    /// The default price colour, used to clear the red shown after a price that would not parse.
    /// </summary>
    Color tekstin_vari;

	TextBox textVerotonHinta;
	Label label_veroton_hinta;
	PictureBox pictureBox1;
	RadioButton radio_aineellinen_0;
	RadioButton radio_aineellinen_1;
	RadioButton radio_aineellinen_2;
	Label labelAlv;
	NumericUpDown numericAlv;
	TextBox textNimi;
	TextBox textHinta;
	ComboBox comboTuote;
	TextBox textLisatiedot;
	GroupBox groupTiedot;
	Label labelLisatiedot;
	Label labelNimi;
	Label labelHinta;
	Label labelTuote;
	Button buttonPoista;
	Button buttonTallenna;
	Button buttonLisaa;
	Button buttonEdellinen;
	Button buttonSeuraava;
	Button buttonSulje;

	static ILog log = LogManager.GetLogger(typeof(ProductForm));
	
	public ProductForm()
	{
		InitializeComponent();
		
		paivitaTekstit();

		// This is read before any price can be marked red, so it holds the designer's colour.
		tekstin_vari = textHinta.ForeColor;

		try {
			ITuoteDAO dao = ServiceFactory.GetTuoteDAO();
			tuote_lista = dao.annaKaikki();
		}
		catch(Exception ex)
		{
			SaleService.ShowError(ex);
			// After a load failure the form still opens, with an empty list and the inputs
			// disabled.
			tuote_lista = new List<Tuote>();
		}
		
		// The index moves on only when nothing was removed, because Remove shifts the next item
		// into slot i. For example, with flags [1, 1, 0], index 0 is checked twice, and the loop
		// ends with one item.
		for (int i=0;i<tuote_lista.Count;i=i) {
			Tuote t = tuote_lista[i];
			if (t.Poistettu == 1)
			{
				tuote_lista.Remove(t);
			}
			else { i++; }
		}
		
		tuote_lista.Sort(delegate(Tuote t1,Tuote t2) {
			return t1.Nimi.CompareTo(t2.Nimi); 
		});
		
		if (tuote_lista.Count>=1) {
			foreach (Tuote t in tuote_lista) {
				comboTuote.Items.Add(t.Nimi);
			}
			// Setting the index fires SelectedIndexChanged, so the first product is shown with no
			// direct call.
			comboTuote.SelectedIndex = 0;
			inputEnabled(true);
		}
		else {
			inputEnabled(false);
		}
	}
	
	void paivitaTekstit() {
		this.Text = Translator.Translate("Tuotteidenhallintalomake", "form_otsikko");
		
		labelNimi.Text = Translator.Translate("Tuotteidenhallintalomake", "label_nimi");
		labelHinta.Text = Translator.Translate("Tuotteidenhallintalomake", "label_hinta");
		label_veroton_hinta.Text = Translator.Translate("Tuotteidenhallintalomake", "label_veroton_hinta");
		labelLisatiedot.Text = Translator.Translate("Tuotteidenhallintalomake", "label_lisatiedot");
		labelAlv.Text = Translator.Translate("Tuotteidenhallintalomake", "label_alv");
		
		buttonEdellinen.Text = Translator.Translate("Tuotteidenhallintalomake", "button_edellinen");
		buttonSeuraava.Text = Translator.Translate("Tuotteidenhallintalomake", "button_seuraava");
		buttonPoista.Text = Translator.Translate("Tuotteidenhallintalomake", "button_poista");
		buttonTallenna.Text = Translator.Translate("Tuotteidenhallintalomake", "button_tallenna");
		buttonLisaa.Text = Translator.Translate("Tuotteidenhallintalomake", "button_lisaa");
		buttonSulje.Text = Translator.Translate("Tuotteidenhallintalomake", "button_sulje");

		groupTiedot.Text = Translator.Translate("Tuotteidenhallintalomake", "group_tiedot");
		
		radio_aineellinen_0.Text = Translator.Translate("Tuotteidenhallintalomake", "radio_aineellinen_0");
		radio_aineellinen_1.Text = Translator.Translate("Tuotteidenhallintalomake", "radio_aineellinen_1");
		radio_aineellinen_2.Text = Translator.Translate("Tuotteidenhallintalomake", "radio_aineellinen_2");
	}

	void paivitaSisalto()
	{
		// The caller must have a valid SelectedIndex here. The label reads as the position counted
		// from 1, then the total, for example "2 / 5".
		labelTuote.Text = Translator.Translate("Tuotteidenhallintalomake", "label_tuote") + (comboTuote.SelectedIndex + 1) + " / "
			+ tuote_lista.Count;
		textNimi.Text = tuote_lista[comboTuote.SelectedIndex].Nimi;
		// VAT first, so the net price shown for the price is worked out at this product's VAT.
		numericAlv.Value = tuote_lista[comboTuote.SelectedIndex].Alv;
		textHinta.Text = tuote_lista[comboTuote.SelectedIndex].A_hinta.ToString("f2");
		textLisatiedot.Text = tuote_lista[comboTuote.SelectedIndex].Lisatiedot;

		if (tuote_lista[comboTuote.SelectedIndex].Aineellinen == 0)
		{
			radio_aineellinen_0.Checked = true;
		}
		else if (tuote_lista[comboTuote.SelectedIndex].Aineellinen == 1)
		{
			radio_aineellinen_1.Checked = true;
		}
		else
		{
			radio_aineellinen_2.Checked = true;
		}

		// Clears any red left from a failed save on another product.
		textHinta.ForeColor = tekstin_vari;
	}

	void inputEnabled(bool arvo) {
		comboTuote.Enabled = arvo;
		textNimi.Enabled = arvo;
		textHinta.Enabled = arvo;
		textLisatiedot.Enabled = arvo;
		buttonEdellinen.Enabled = arvo;
		buttonSeuraava.Enabled=arvo;
		buttonPoista.Enabled=arvo;
		buttonTallenna.Enabled=arvo;
		// At any security level above zero outside demo mode, Delete, Save and Add stay disabled
		// whatever arvo is.
		if (Settings.SecurityLevel>0 && !LicenseForm.IsDemo) { 
			buttonPoista.Enabled=false;
			buttonTallenna.Enabled=false;
			buttonLisaa.Enabled=false;
			return;
		}
		buttonLisaa.Enabled=true;
	}
	
	void ComboTuoteIndeksiVaihdettu(object sender, EventArgs e)
	{
		// Removing the last item sets the index to -1, and that fires this handler with nothing to
		// show.
		if (comboTuote.SelectedIndex<0) { return; }
		paivitaSisalto();
	}
	
	void ButtonEdellinenPainettu(object sender, EventArgs e) {
		if (comboTuote.SelectedIndex>0) {
			comboTuote.SelectedIndex--;
		}
	}
	
	void ButtonSeuraavaPainettu(object sender, EventArgs e) {
		if (comboTuote.SelectedIndex<tuote_lista.Count-1) {
			comboTuote.SelectedIndex++;
		}
	}
	
	void ButtonPoistaPainettu(object sender, EventArgs e)
	{
		int id = comboTuote.SelectedIndex;
		Tuote tuote = tuote_lista[id];
		
		Utils.MessageBoxExLib.MessageBoxEx varmistus_poistosta = ServiceFactory.CreateConfirmMessageBox();
		varmistus_poistosta.Text= Translator.Translate("Tuotteidenhallintalomake", "poiston_varmistus") + tuote.Nimi + "?";
		// Only the answer "ei" cancels. Any other result goes on with the delete.
		if (varmistus_poistosta.Show() == "ei") {return;}
		
		tuote_lista.Remove(tuote);
		// Removes at the same index as the list, so the two stay aligned.
		comboTuote.Items.RemoveAt(id);
		
		if (tuote_lista.Count==0) {
			inputEnabled(false);
			comboTuote.SelectedIndex = -1;
		}
		else {
			// Moves to the previous product, or stays at 0. For example, deleting item 0 of 3
			// shows the new first item.
			if (id>0) { id--; }
			comboTuote.SelectedIndex=id;
			// Called directly, because setting the index to a value it already has might not raise
			// the event.
			ComboTuoteIndeksiVaihdettu(null,null);
		}
		// A product that was added but never saved exists only in memory, so the database is not
		// touched.
		if (tuote.Uusi_tuote!=true) {
			try {
				ITuoteDAO tdao = ServiceFactory.GetTuoteDAO();
				tuote.Poistettu=1;
				tdao.paivita(tuote);
				IVarastoDAO varasto_dao = ServiceFactory.GetVarastoDAO();
				List<Varasto> varasto_lista = varasto_dao.annaKaikki();
				// Every stock row is loaded, and only the rows for this product's Tuote_id are
				// flagged deleted.
				foreach (Varasto v in varasto_lista) {
					if (v.Tuote_id==tuote.Tuote_id) {
						v.Poistettu=1;
						varasto_dao.paivita(v); 
					}
				}
			}
			catch(Exception ex)
			{
				SaleService.ShowError(ex);
			}
		}
	}
	
	void ButtonTallennaPainettu(object sender, EventArgs e)
	{	
		int id = comboTuote.SelectedIndex;
		if (id<0) { return; }
		Tuote tuote = tuote_lista[id];
		
		// The price is parsed first. On failure the box turns red and no field of the product is
		// changed.
		try { tuote.A_hinta=Convert.ToDouble(textHinta.Text.Trim());}
		catch (FormatException) { textHinta.ForeColor = Color.Red; return;}
		
		tuote.Nimi = textNimi.Text.Trim();
		tuote.Lisatiedot = textLisatiedot.Text.Trim();
		tuote.Alv = Convert.ToInt32(numericAlv.Value);
	
		// The radio buttons map to 0, 1 or 2. Any other stored value reads back as 2 in
		// paivitaSisalto.
		tuote.Aineellinen = radio_aineellinen_0.Checked ? 0 : (radio_aineellinen_1.Checked ? 1 : 2);
		
		// Renames the combo entry in place, without sorting again.
		comboTuote.Items[id] = tuote.Nimi;
		textHinta.ForeColor = tekstin_vari;

		try {
			ITuoteDAO dao = ServiceFactory.GetTuoteDAO();

			// Tallenna tieto
			if (tuote.Uusi_tuote==true)
			{
				dao.tallenna(tuote);
				// Cleared only after tallenna returns, so later saves go through paivita. If
				// tallenna throws, the next save inserts again.
				tuote.Uusi_tuote = false;
			}
			else
			{
				dao.paivita(tuote);
			}
			
		}
		catch(Exception ex)
		{
			// The edits stay in memory even when the database call fails.
			SaleService.ShowError(ex);
		}
	}
	
	void ButtonLisaaPainettu(object sender, EventArgs e)
	{
		// The demo limit counts the in-memory list, including new products that have not been
		// saved.
		if (LicenseForm.IsDemo && !Settings.IsWebBookingDatabase() && tuote_lista.Count >= LicenseForm.DemoStockLimit) {
			MessageBox.Show(Translator.Translate("Lisenssinhallinta", "demoraja_alku") + LicenseForm.DemoStockLimit
				+ Translator.Translate("Lisenssinhallinta", "demoraja_tuotteet"));
			return;
		}
		
		Tuote tuote = new Tuote();
		tuote.Uusi_tuote=true;
		
		tuote.Nimi=Translator.Translate("Tuotteidenhallintalomake", "uuden_tuotteen_nimi");
		
		// New products go to the end, unsorted, until the form is opened again.
		tuote_lista.Add(tuote);
		comboTuote.Items.Add(tuote.Nimi);
		
		if (tuote_lista.Count==1) {
			// The list was empty before this, so the inputs were disabled.
			inputEnabled(true);
		}
		
		// Selecting the new item fires the event, which fills the inputs with its default name.
		comboTuote.SelectedIndex = tuote_lista.Count - 1;
	}

	void ButtonSuljePainettu(object sender, EventArgs e) { this.Close(); }
	
	void PictureBox1Click(object sender, EventArgs e) {
		Help.ShowHelp(this,"Asiakashallinta.chm",HelpNavigator.Topic, "tuoteHallinta.htm");
	}

	/// <summary>
	/// Set while one price box writes the other, so the other box's handler does not write back
	/// a rounded value (10.00 at 24 % would become 9.99).
	/// </summary>
	private bool hintaPaivittyy = false;

	void TextHintaTextChanged(object sender, EventArgs e)
	{
		if (hintaPaivittyy) return;
		hintaPaivittyy = true;
		try
		{
			decimal hinta = Convert.ToDecimal(textHinta.Text);
			// The VAT share of a gross price is alv / (alv + 100). For example, 124.00 at 24 %
			// takes off 24.00, which leaves 100.00.
			decimal veroton_hinta = hinta - ( hinta * ( numericAlv.Value / ( numericAlv.Value + 100 ) ) );
			textVerotonHinta.Text=veroton_hinta.ToString("f2");
		}
		catch (Exception) { }
		hintaPaivittyy = false;
	}
	void TextVerotonHintaTextChanged(object sender, EventArgs e)
	{
		if (hintaPaivittyy) return;
		hintaPaivittyy = true;
		try
		{
			decimal veroton_hinta = Convert.ToDecimal(textVerotonHinta.Text);
			// This is the reverse of the gross-to-net step: 100.00 at 24 % gives 124.00. Each
			// handler writes only the other box, and unparseable text leaves the other box unchanged.
			decimal hinta = veroton_hinta + (veroton_hinta * ( numericAlv.Value / 100 ) );
			textHinta.Text = hinta.ToString("f2");
		}
		catch (Exception ) { }
		// Runs after the catch too, so a parse error never leaves both handlers blocked.
		hintaPaivittyy = false;
	}
}
