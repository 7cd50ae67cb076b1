/*
 * Runs a product sales form. It loads products, stock rows and employees, and keeps only the stock
 * rows that can be sold. The user picks a location and a product and queues sale lines, each with
 * a price and a quantity. Stock counts on the loaded rows are lowered in memory as lines are
 * queued and restored when lines are removed or the location changes, so the product list reflects
 * what is left. With a visit form attached, the queued lines are handed to that form; otherwise
 * each line is registered through SaleService and may become a billing transaction and an invoice.
 */
using System;
using System.Drawing;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Utils.MessageBoxExLib;
using asiakashallinta;

using log4net;
using log4net.Config;

/// <summary>
/// Form for building and registering a queue of product sales for one location.
/// </summary>
public class SalesForm : BrivavikForm
{
	private static ILog log = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType);

    /// <summary>
    /// Locations passed in by the caller; the index of comboToimipiste maps directly into this
    /// list.
    /// </summary>
    private List<Toimipiste> toimipisteet;

    /// <summary>
    /// After alkuhommat this holds only non-deleted employees, sorted by surname. Combo item 0 is
    /// the "no employee" entry, so combo index i maps to tyontekijat[i-1].
    /// </summary>
    private List<Tyontekija> tyontekijat;
	private List<Tuote> tuotteet;
	private List<Varasto> varastot;
	/// <summary>
	/// Stock rows for the selected location, rebuilt by toimipisteenVarastot; its index matches the
	/// index of comboTuote.
	/// </summary>
	private List<Varasto> tp_varastot = new List<Varasto>();
	/// <summary>
	/// Queued sales, kept in the same order as the items of listMyytavat so that one index removes
	/// from both.
	/// </summary>
	private List<Sale> myynnit = new List<Sale>();
	
	private Asiakas valittu_asiakas;
	
	/// <summary>
	/// Original colour of the price text, restored after a parse error turns it red.
	/// </summary>
	Color tekstin_vari;
	
	/// <summary>
	/// When non-null, the form runs in visit mode and the sell button hands the lines to this form
	/// instead of registering them.
	/// </summary>
	private VisitForm kayntilomake;
	
	private IContainer components;
	private PictureBox pictureBox1;
	private CheckBox check_lasku_heti;
	private CheckBox check_lasku;
	private TextBox textAsiakas;
	private Label labelTyontekija;
	private GroupBox groupTyontekija;
	private Button buttonHaeAsiakas;
	private Button buttonPoistaAsiakas;
	private Label labelAsiakas;
	private ComboBox comboTyontekija;
	private ComboBox comboToimipiste;
	private ComboBox comboTuote;
	private TextBox textHinta;
	private NumericUpDown numericMaara;
	private ListBox listMyytavat;
	private TextBox textYhteensa;
	private Label labelYhteensa;
	private TextBox textSelite;
	private Label labelMaara;
	private Label labelSelite;
	private Label labelToimipiste;
	private Label labelTuote;
	private Label labelHinta;
	private GroupBox groupAsiakas;
	private GroupBox groupLisaa;
	private GroupBox groupMyytavat;
	private Button buttonLisaa;
	private Button buttonPoista;
	private Button buttonMyy;
	private Button buttonSulje;
	
	/// <summary>
	/// InitializeComponent must run before any control is touched, and tekstin_vari is read before
	/// anything can colour the price text red.
	/// </summary>
	public SalesForm(List<Toimipiste> tpisteet, VisitForm kayntil)
	{
        toimipisteet = tpisteet;
        kayntilomake = kayntil;
		//
		// The InitializeComponent() call is required for Windows Forms designer support.
		//
		InitializeComponent();
		
		// In visit mode the employee and customer boxes are hidden, so lines carry no employee and
		// no customer unless SetCustomer was called.
		if(kayntilomake != null)
		{
			groupTyontekija.Visible = false;
			groupAsiakas.Visible = false;
		}
			
		if(!LicenseForm.AllowInvoicing)
		{
			check_lasku.Visible = false;
			check_lasku_heti.Visible = false;
		}
		
		tekstin_vari = textHinta.ForeColor;
		
		// Texts are set first because alkuhommat adds the translated "no employee" item and fills
		// the combos.
		paivitaTekstit();
		
		alkuhommat();
	}
	
	/// <summary>
	/// Expects a non-null customer, because ToString is called on it. Enabling check_lasku is what
	/// lets the user choose invoicing.
	/// </summary>
	public void SetCustomer(Asiakas asiakas)
	{
		valittu_asiakas = asiakas;
		textAsiakas.Text = asiakas.ToString();
		buttonPoistaAsiakas.Enabled = true;
		check_lasku.Enabled = true;
	}
	
	/// <summary>
	/// Every text comes from the "Tuotteidenmyyntilomake" section; this also resets the customer
	/// box to the no-customer text.
	/// </summary>
	void paivitaTekstit()
	{
		// Formin otsikko:
		Text = Translator.Translate("Tuotteidenmyyntilomake", "form_otsikko");
		
		// Muut labelit:
		labelToimipiste.Text = Translator.Translate("Tuotteidenmyyntilomake", "label_toimipiste");
		labelTuote.Text = Translator.Translate("Tuotteidenmyyntilomake", "label_tuote");
		labelHinta.Text = Translator.Translate("Tuotteidenmyyntilomake", "label_hinta");
		labelMaara.Text = Translator.Translate("Tuotteidenmyyntilomake", "label_maara");
		labelSelite.Text = Translator.Translate("Tuotteidenmyyntilomake", "label_selite");
		labelYhteensa.Text = Translator.Translate("Tuotteidenmyyntilomake", "label_yhteensa");
		labelAsiakas.Text = Translator.Translate("Tuotteidenmyyntilomake", "label_asiakas");
		labelTyontekija.Text = Translator.Translate("Tuotteidenmyyntilomake", "label_tyontekija");
		
		// Napit:
		buttonLisaa.Text = Translator.Translate("Tuotteidenmyyntilomake", "button_lisaa");
		buttonPoista.Text = Translator.Translate("Tuotteidenmyyntilomake", "button_poista");
		buttonMyy.Text = Translator.Translate("Tuotteidenmyyntilomake", "button_myy");
		buttonSulje.Text = Translator.Translate("Tuotteidenmyyntilomake", "button_sulje");
		buttonHaeAsiakas.Text = Translator.Translate("Tuotteidenmyyntilomake", "button_hae_asiakas");
		buttonPoistaAsiakas.Text = Translator.Translate("Tuotteidenmyyntilomake", "button_poista_asiakas");
		
		// Group boxit:
		groupTyontekija.Text = Translator.Translate("Tuotteidenmyyntilomake", "group_tyontekija");
		groupAsiakas.Text = Translator.Translate("Tuotteidenmyyntilomake", "group_asiakas");
		groupLisaa.Text = Translator.Translate("Tuotteidenmyyntilomake", "group_lisaa");
		groupMyytavat.Text = Translator.Translate("Tuotteidenmyyntilomake", "group_myytavat");
		
		// Tekstiboksit:
		textAsiakas.Text = Translator.Translate("Tuotteidenmyyntilomake", "ei_asiakasta");
		
		// Check boxit:
		check_lasku.Text = Translator.Translate("Tuotteidenmyyntilomake", "check_lasku");
		check_lasku_heti.Text = Translator.Translate("Tuotteidenmyyntilomake", "check_lasku_heti");
	}

	/// <summary>
	/// If loading fails, the error is shown and any list still null is replaced by an empty one, so
	/// the loops below can run.
	/// </summary>
	void alkuhommat()
	{
		// Haetaan tarvittavat tiedot muualta:
		try
		{
            ITuoteDAO pt = ServiceFactory.GetTuoteDAO();
			IVarastoDAO pv = ServiceFactory.GetVarastoDAO();
            EmployeeRepository pty = ServiceFactory.GetEmployeeRepository();
			tuotteet = pt.annaKaikki();
			varastot = pv.annaKaikki();
			tyontekijat = pty.annaKaikki();
		}
		catch (Exception e)
		{
			SaleService.ShowError(e);
			if(tuotteet == null)
				tuotteet = new List<Tuote>();
			if(varastot == null)
				varastot = new List<Varasto>();
			if(tyontekijat == null)
				tyontekijat = new List<Tyontekija>();
		}
		
		// Poistetaan lista joltakin poistetut tyontekijat:
		for(int i=0; i<tyontekijat.Count; )
		{
			if(tyontekijat[i].Poistettu == 1)
				tyontekijat.RemoveAt(i);
			else
				i ++;
		}
		
		// Asetetaan hyodyttomat napit pois kaytosta:
		buttonPoista.Enabled = false;
		buttonMyy.Enabled = false;
		buttonPoistaAsiakas.Enabled = false;
		
		// Poistetaan varastojen listalta poistettujen tuotteiden tiedot:
		for(int i=0; i<varastot.Count; )
		{
			Varasto vv = varastot[i];
			Tuote tuote = Tuote.haeTuote(vv.Tuote_id, tuotteet);
			// A physical product needs at least one unit in stock: a physical row with 0 in stock
			// is dropped, but a non-physical row with 0 is kept.
			if(tuote == null || (tuote.Aineellinen == 1 && vv.Varastossa < 1) || vv.Poistettu == 1 || tuote.Poistettu == 1)
				varastot.Remove(vv);
			else
				i ++;
		}
		
		// Varmistetaan, etta kaikilta toimipisteilta loytyy kaikkien tuotteiden tiedot:
		foreach(Toimipiste tp in toimipisteet)
		{
            foreach (Tuote tuote in tuotteet)
            {
                if (tuote.Aineellinen != 1 && tuote.Poistettu != 1)
                {
                    Varasto v = Varasto.haeVarasto(tp.Toimipiste_id, tuote.Tuote_id, varastot);
                    if (v == null)
                    {
                        Varasto uv = new Varasto();
                        uv.Tuote_id = tuote.Tuote_id;
                        uv.Toimipiste_id = tp.Toimipiste_id;
                        varastot.Add(uv);
                    }
                }
            }
		}
		
		// Every remaining row refers to an existing product, so haeTuote finds a name for each row
		// being compared.
		Comparison<Varasto> compVarasto = delegate(Varasto v1, Varasto v2)
		{
			Tuote tuote1 = Tuote.haeTuote(v1.Tuote_id, tuotteet);
			Tuote tuote2 = Tuote.haeTuote(v2.Tuote_id, tuotteet);
			return(tuote1.Nimi.CompareTo(tuote2.Nimi));
		};
		varastot.Sort(compVarasto);
		
		tyontekijat.Sort(delegate(Tyontekija t1, Tyontekija t2)
		{
			return(t1.Sukunimi.CompareTo(t2.Sukunimi));
		}
		);
		comboTyontekija.Items.Add(Translator.Translate("Tuotteidenmyyntilomake", "ei_tyontekijaa"));
		foreach (Tyontekija tty in tyontekijat)
		{
			string tyo_nimi = tty.Etunimi + " " + tty.Sukunimi;
			comboTyontekija.Items.Add(tyo_nimi);
		}
		// Selecting index 0 selects the "no employee" entry.
		comboTyontekija.SelectedIndex = 0;
		
		foreach (Toimipiste tp in toimipisteet)
			comboToimipiste.Items.Add(tp.Nimi);
		// Setting index 0 fires ComboToimipisteIndeksiVaihdettu, which fills the product list. An
		// empty location list makes this assignment throw.
		comboToimipiste.SelectedIndex = 0;

		paivitaYhteensa();
	}
	
	
	/// <summary>
	/// Physical products with no stock left are excluded, so once a line uses up the last unit,
	/// that product leaves the list.
	/// </summary>
	void toimipisteenVarastot(int tpiste)
	{
		tp_varastot.Clear();
		foreach (Varasto varasto in varastot)
		{
			Tuote tuote = Tuote.haeTuote(varasto.Tuote_id, tuotteet);
			if(varasto.Toimipiste_id == tpiste && tuote != null)
				if(tuote.Aineellinen != 1 || varasto.Varastossa > 0)
					tp_varastot.Add(varasto);
		}
	}
	
	void paivitaTuotteet()
	{
		
		comboTuote.Items.Clear();
		Toimipiste tp = toimipisteet[comboToimipiste.SelectedIndex];
		toimipisteenVarastot(tp.Toimipiste_id);
		
		// With no sellable rows, the inputs are disabled and the selection is cleared, so
		// paivitaTuotteenTiedot takes its no-selection path.
		if(tp_varastot.Count == 0)
		{
			textHinta.Enabled = false;
			numericMaara.Enabled = false;
			textSelite.Enabled = false;
			buttonLisaa.Enabled = false;
			comboTuote.SelectedIndex = -1;
			return;
		}
		
		textHinta.Enabled = true;
		numericMaara.Enabled = true;
		textSelite.Enabled = true;
		buttonLisaa.Enabled = true;
		
		foreach (Varasto varasto in tp_varastot)
		{
			Tuote tuote = Tuote.haeTuote(varasto.Tuote_id, tuotteet);
			
			if(tuote != null)
			{
				string tuote_lukuna = tuote.Nimi;
				// Physical products show their remaining count, e.g. a name followed by "(3 " plus
				// the translated piece text and ")".
				if(tuote.Aineellinen != 0)
				{
					tuote_lukuna += " (" + varasto.Varastossa + " " + Translator.Translate("Tuotteidenmyyntilomake", "teksti_kappaleita") + ")";
				}
				
				comboTuote.Items.Add(tuote_lukuna);
			}
		}
		
		// Selecting the first entry leads to paivitaTuotteenTiedot, which fills in the price and
		// the quantity limit.
		comboTuote.SelectedIndex = 0;
		return;
	}
	
	/// <summary>
	/// The quantity limit is the stock count for physical products and 100 otherwise. With 3 in
	/// stock the range is 1 to 3, since the minimum is 1.
	/// </summary>
	void paivitaTuotteenTiedot()
	{
		int i = comboTuote.SelectedIndex;
		
		// With no selection the quantity range collapses to exactly 1.
		if(i < 0)
		{
			textHinta.Text = "";
			numericMaara.Maximum = 1;
			numericMaara.Value = 1;
			textHinta.ForeColor = tekstin_vari;
			return;
		}
		
		Varasto vv = tp_varastot[i];
		Tuote tuote = Tuote.haeTuote(vv.Tuote_id, tuotteet);
		textHinta.Text = tuote.A_hinta.ToString("f2");
		numericMaara.Maximum = (tuote.Aineellinen == 1 ? vv.Varastossa : 100);
		numericMaara.Value = 1;
		
		textHinta.ForeColor = tekstin_vari;
	}
	
	/// <summary>
	/// Each Sale.Hinta already holds price × quantity, so the total is a plain sum. The sell button
	/// is enabled only when at least one line is queued.
	/// </summary>
	void paivitaYhteensa()
	{
		double hinta = 0.0;
		foreach (Sale myynti in myynnit)
			hinta += myynti.Hinta;
		textYhteensa.Text = (hinta.ToString("f2")) + " €"; 
		if(myynnit.Count > 0)
			buttonMyy.Enabled = true;
		else
			buttonMyy.Enabled = false;
	}
	
	/// <summary>
	/// The price field is editable. For example, 2.50 × 3 gives a line of 7.50.
	/// </summary>
	void ButtonLisaaPainettu(object sender, EventArgs e)
	{
		if(comboToimipiste.SelectedIndex < 0 || comboTuote.SelectedIndex < 0)
		{
			buttonLisaa.Enabled = false;
			return;
		}
		
		
		double hinta;
		try
		{
			hinta = Convert.ToDouble(textHinta.Text.Trim());
		} catch (FormatException)
		{
			textHinta.ForeColor = Color.Red;
			return;
		}
		
		textHinta.ForeColor = tekstin_vari;
		
		// Lines queued here carry no visit.
		Kaynti kaynti = null;
		
		Tyontekija tyontekija = null;
		
		if(comboTyontekija.SelectedIndex > 0)
			tyontekija = tyontekijat[comboTyontekija.SelectedIndex-1];
		
		// tp_varastot and comboTuote share their index, so the selected row is found directly.
		Varasto vv = tp_varastot[comboTuote.SelectedIndex];
		Tuote tuote = Tuote.haeTuote(vv.Tuote_id, tuotteet);
		int maara = (int) numericMaara.Value;
		
		double yhthinta = hinta * maara;
		
		String selite = textSelite.Text.Trim();
		
		Sale uusi_myynti = new Sale(tuote, kaynti, valittu_asiakas, tyontekija, vv, yhthinta, maara, selite);
		
		myynnit.Add(uusi_myynti);
		
		String li = tuote.Nimi + ",  " + maara + " " + Translator.Translate("Tuotteidenmyyntilomake", "teksti_kappaleita") +
		",  " + yhthinta.ToString("f2") + " €";
		
		listMyytavat.Items.Add(li);
		
		// Vahennetaan varastopaikkaa valitulta kohdalta:
		vv.Varastossa -= maara;
		
		
		paivitaTuotteet();
		paivitaYhteensa();
	}
	
	void ButtonPoistaPainettu(object sender, EventArgs e)
	{
		ListBox.SelectedIndexCollection valitut = listMyytavat.SelectedIndices;
		
		if(valitut.Count > 0)
		{
			// Indices are handled from last to first so that removing one does not shift the
			// indices still to be handled.
			for(int i=(valitut.Count - 1); i>=0; i--)
			{
				int valittu = (int) valitut[i];
				Sale myy = myynnit[valittu];
				
				listMyytavat.Items.RemoveAt(valittu);
				myynnit.RemoveAt(valittu);
				
				// Lisataan takaisin varastoon liikuttava maara:
				Varasto vv = myy.M_varasto;
				// The removed line's quantity is returned to the same stock row object it was
				// taken from.
				vv.Varastossa += myy.Maara;
			}
			
			paivitaTuotteet();
			paivitaYhteensa();
		}
	}
	
	/// <summary>
	/// Outside visit mode, each line is registered with a negated quantity. A nonzero return from
	/// RegisterSale shows a stock error, and any exception also counts as an error. Otherwise, when
	/// invoicing is allowed and chosen and the line has a customer, a billing transaction is saved.
	/// </summary>
	void ButtonMyyPainettu(object sender, EventArgs e)
	{      
		if(kayntilomake != null)
		{
			kayntilomake.AsetaMyynnit(myynnit);
			Close();
			return;
		}
		
		bool virheita = false;
		
		List<Laskutapahtuma> maks_nimet = new List<Laskutapahtuma>();
		
		Asiakas asiakas = null;
		
		Tyontekija thejussa_tyontekija = null;
		
		IBillingTransactionService t_lask = ServiceFactory.GetBillingTransactionService();
		
		foreach(Sale myynti in myynnit)
		{
			// Every line uses the current location; changing location empties the queue, so all
			// queued lines belong to it.
			Toimipiste tuotap = toimipisteet[comboToimipiste.SelectedIndex];
			Asiakas myyja = myynti.M_asiakas;
			Kaynti kaynti = myynti.M_kaynti;
			Tyontekija tyontekija = myynti.M_tyontekija;
			Tuote tuot = myynti.M_tuote;
			
			double hinta = myynti.Hinta;
			
			String selite = myynti.Selite;
			
			// The last non-null customer and employee seen in the loop are the ones passed to the
			// invoice form.
			if(myyja != null)
				asiakas = myyja;
			if(tyontekija != null)
				thejussa_tyontekija = tyontekija;
			
			// Muutetaan maara negatiiviseksi, jotta tuote vahennetaan:
			int maara = -myynti.Maara;
			
			try
			{			
				int loginId = SaleService.RegisterSale(tuot, tuotap, myyja, kaynti, tyontekija, maara, selite, hinta);
				
				
				if(loginId != 0)
				{
					MessageBoxEx lbox = ServiceFactory.CreateMessageBox();
					lbox.Caption = Translator.Translate("Varastonhallinta", "varasto_virhe_otsikko");
					lbox.Text = Translator.Translate("Varastonhallinta", "varasto_virhe");
					lbox.Show();
					virheita = true;
				}else if(LicenseForm.AllowInvoicing && check_lasku.Checked && myyja != null)
				{
					Laskutapahtuma lt = new Laskutapahtuma();
					// LastSaveResult is read right after RegisterSale, so it refers to this line's
					// saved sale.
					lt.Tapahtuma_id = SaleService.LastSaveResult;
					
					lt.Tyyppi = 2; // Tuotteiden myyntitapahtuma
					lt.Asiakas_id = myyja.Asiakas_id;
					lt.MaaraYht = Math.Abs(maara);
					lt.Hinta = hinta;
					
					if(tuot != null)
						lt.Alv = tuot.Alv;
						
					t_lask.tallenna(lt);
					
					maks_nimet.Add(lt);
				}
			}
			catch(Exception e1)
			{
				SaleService.ShowError(e1);
				virheita = true;
			}
			
		}
		
		// The success message appears only if no line failed; the form closes in either case.
		if(!virheita)
		{  
			MessageBoxEx lbox = ServiceFactory.CreateMessageBox();
			lbox.Caption = Translator.Translate("Tuotteidenmyyntilomake", "tuotteet_myyty_otsikko");
			lbox.Text = Translator.Translate("Tuotteidenmyyntilomake", "tuotteet_myyty");
			lbox.Show();
		}
		
		Close();
		
		// The invoice form opens only if at least one billing transaction was saved.
		if(LicenseForm.AllowInvoicing && check_lasku_heti.Checked && maks_nimet.Count > 0)
		{
			InvoiceForm ln = new InvoiceForm();
			ln.MdiParent = (Form)ServiceFactory.GetMainForm();
			ln.SelectedCustomer = asiakas;
			ln.SelectedTransactions = maks_nimet;
			ln.SelectedWorker = thejussa_tyontekija;
			ln.Show();
		}
	}
	
	
	void ButtonSuljePainettu(object sender, EventArgs e)
	{
		Close();
	}
	
	/// <summary>
	/// Queued lines point at stock rows of the old location, so their quantities are restored and
	/// the queue is cleared before the product list is rebuilt.
	/// </summary>
	void ComboToimipisteIndeksiVaihdettu(object sender, EventArgs e)
	{
		foreach(Sale myynti in myynnit)
		{
			Varasto vv = myynti.M_varasto;
			vv.Varastossa += myynti.Maara;
		}
		myynnit.Clear();
		listMyytavat.Items.Clear();
		buttonPoista.Enabled = false;
		
		paivitaTuotteet();
		paivitaYhteensa();
	}
	
	void ComboTuoteIndeksiVaihdettu(object sender, EventArgs e)
	{
		paivitaTuotteenTiedot();
	}
	
	void ListMyytavatIndeksiVaihdettu(object sender, EventArgs e)
	{
		if(listMyytavat.SelectedIndices.Count == 0)
			buttonPoista.Enabled = false;
		else
			buttonPoista.Enabled = true;
	}
	
	/// <summary>
	/// Opens customer search to the right of this form; an existing choice is passed on so the
	/// search can start from it.
	/// </summary>
	void ButtonHaeAsiakasClick(object sender, EventArgs e)
	{
		CustomerForm ahaku = new CustomerForm();
		ahaku.MdiParent = (Form)ServiceFactory.GetMainForm();
		ahaku.Location = new Point(this.Location.X + this.Size.Width, this.Location.Y);
		
		if(valittu_asiakas == null)
			ahaku.OpenWithSalesForm(this);
		else
			ahaku.OpenExistingWithSalesForm(this, valittu_asiakas);
	}
	
	void ButtonPoistaAsiakasClick(object sender, EventArgs e)
	{
		valittu_asiakas = null;
		textAsiakas.Text = Translator.Translate("Tuotteidenmyyntilomake", "ei_asiakasta");
		buttonPoistaAsiakas.Enabled = false;
		
		// Unchecking fires Check_laskuCheckedChanged, which also disables the "invoice now" box.
		check_lasku.Checked = false;
		check_lasku.Enabled = false;
	}
	
	void Check_laskuCheckedChanged(object sender, EventArgs e)
	{
		// "Invoice now" can only be chosen together with invoicing.
		check_lasku_heti.Enabled = check_lasku.Checked;
	}
	
	void PictureBox1Click(object sender, EventArgs e)
	{
		Help.ShowHelp(this, "Asiakashallinta.chm", HelpNavigator.Topic, @"tuoteLomake.htm");
	}
	
	protected override void Dispose(bool disposing)
	{
		if (disposing && components != null)
		{
			components.Dispose();
		}
		base.Dispose(disposing);
	}
	
	/// <summary>
	/// Designer layout. The quantity range starts at exactly 1, both invoice boxes start disabled,
	/// and the help picture is not visible.
	/// </summary>
	private void InitializeComponent()
	{
		ComponentResourceManager resources = new ComponentResourceManager(typeof(SalesForm));
		this.comboToimipiste = new ComboBox();
		this.labelToimipiste = new Label();
		this.comboTyontekija = new ComboBox();
		this.labelTuote = new Label();
		this.comboTuote = new ComboBox();
		this.labelHinta = new Label();
		this.textHinta = new TextBox();
		this.labelMaara = new Label();
		this.numericMaara = new NumericUpDown();
		this.buttonLisaa = new Button();
		this.listMyytavat = new ListBox();
		this.labelSelite = new Label();
		this.textYhteensa = new TextBox();
		this.buttonPoista = new Button();
		this.buttonMyy = new Button();
		this.buttonSulje = new Button();
		this.labelYhteensa = new Label();
		this.textSelite = new TextBox();
		this.groupAsiakas = new GroupBox();
		this.buttonPoistaAsiakas = new Button();
		this.buttonHaeAsiakas = new Button();
		this.textAsiakas = new TextBox();
		this.labelAsiakas = new Label();
		this.groupLisaa = new GroupBox();
		this.groupMyytavat = new GroupBox();
		this.groupTyontekija = new GroupBox();
		this.labelTyontekija = new Label();
		this.check_lasku_heti = new CheckBox();
		this.check_lasku = new CheckBox();
		this.pictureBox1 = new PictureBox();
		((ISupportInitialize)(this.numericMaara)).BeginInit();
		this.groupAsiakas.SuspendLayout();
		this.groupLisaa.SuspendLayout();
		this.groupMyytavat.SuspendLayout();
		this.groupTyontekija.SuspendLayout();
		((ISupportInitialize)(this.pictureBox1)).BeginInit();
		this.SuspendLayout();
		// 
		// comboToimipiste
		// 
		this.comboToimipiste.DropDownStyle = ComboBoxStyle.DropDownList;
		this.comboToimipiste.FormattingEnabled = true;
		this.comboToimipiste.Location = new Point(120, 19);
		this.comboToimipiste.Name = "comboToimipiste";
		this.comboToimipiste.Size = new Size(154, 21);
		this.comboToimipiste.TabIndex = 4;
		this.comboToimipiste.SelectedIndexChanged += new EventHandler(this.ComboToimipisteIndeksiVaihdettu);
		// 
		// labelToimipiste
		// 
		this.labelToimipiste.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.labelToimipiste.Location = new Point(6, 22);
		this.labelToimipiste.Name = "labelToimipiste";
		this.labelToimipiste.Size = new Size(108, 23);
		this.labelToimipiste.TabIndex = 1;
		this.labelToimipiste.Text = "toimipiste";
		// 
		// comboTyontekija
		// 
		this.comboTyontekija.DropDownStyle = ComboBoxStyle.DropDownList;
		this.comboTyontekija.FormattingEnabled = true;
		this.comboTyontekija.Location = new Point(120, 13);
		this.comboTyontekija.Name = "comboTyontekija";
		this.comboTyontekija.Size = new Size(154, 21);
		this.comboTyontekija.TabIndex = 1;
		// 
		// labelTuote
		// 
		this.labelTuote.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.labelTuote.Location = new Point(6, 49);
		this.labelTuote.Name = "labelTuote";
		this.labelTuote.Size = new Size(108, 23);
		this.labelTuote.TabIndex = 4;
		this.labelTuote.Text = "tuote";
		// 
		// comboTuote
		// 
		this.comboTuote.DropDownStyle = ComboBoxStyle.DropDownList;
		this.comboTuote.FormattingEnabled = true;
		this.comboTuote.Location = new Point(120, 46);
		this.comboTuote.Name = "comboTuote";
		this.comboTuote.Size = new Size(154, 21);
		this.comboTuote.TabIndex = 5;
		this.comboTuote.SelectedIndexChanged += new EventHandler(this.ComboTuoteIndeksiVaihdettu);
		// 
		// labelHinta
		// 
		this.labelHinta.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.labelHinta.Location = new Point(6, 76);
		this.labelHinta.Name = "labelHinta";
		this.labelHinta.Size = new Size(108, 23);
		this.labelHinta.TabIndex = 6;
		this.labelHinta.Text = "hinta";
		// 
		// textHinta
		// 
		this.textHinta.Location = new Point(120, 73);
		this.textHinta.Name = "textHinta";
		this.textHinta.Size = new Size(154, 20);
		this.textHinta.TabIndex = 6;
		// 
		// labelMaara
		// 
		this.labelMaara.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.labelMaara.Location = new Point(6, 101);
		this.labelMaara.Name = "labelMaara";
		this.labelMaara.Size = new Size(108, 23);
		this.labelMaara.TabIndex = 8;
		this.labelMaara.Text = "maara";
		// 
		// numericMaara
		// 
		this.numericMaara.Location = new Point(120, 99);
		this.numericMaara.Maximum = new decimal(new int[] {1, 0, 0, 0});
		this.numericMaara.Minimum = new decimal(new int[] {1, 0, 0, 0});
		this.numericMaara.Name = "numericMaara";
		this.numericMaara.Size = new Size(154, 20);
		this.numericMaara.TabIndex = 7;
		this.numericMaara.Value = new decimal(new int[] {1, 0, 0, 0});
		// 
		// buttonLisaa
		// 
		this.buttonLisaa.BackColor = Color.Yellow;
		this.buttonLisaa.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.buttonLisaa.Location = new Point(174, 199);
		this.buttonLisaa.Name = "buttonLisaa";
		this.buttonLisaa.Size = new Size(100, 30);
		this.buttonLisaa.TabIndex = 9;
		this.buttonLisaa.Text = "lisaa";
		this.buttonLisaa.UseVisualStyleBackColor = false;
		this.buttonLisaa.Click += new EventHandler(this.ButtonLisaaPainettu);
		// 
		// listMyytavat
		// 
		this.listMyytavat.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.listMyytavat.FormattingEnabled = true;
		this.listMyytavat.Location = new Point(11, 19);
		this.listMyytavat.Name = "listMyytavat";
		this.listMyytavat.SelectionMode = SelectionMode.MultiSimple;
		this.listMyytavat.Size = new Size(263, 173);
		this.listMyytavat.TabIndex = 10;
		this.listMyytavat.SelectedIndexChanged += new EventHandler(this.ListMyytavatIndeksiVaihdettu);
		// 
		// labelSelite
		// 
		this.labelSelite.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.labelSelite.Location = new Point(6, 128);
		this.labelSelite.Name = "labelSelite";
		this.labelSelite.Size = new Size(108, 23);
		this.labelSelite.TabIndex = 12;
		this.labelSelite.Text = "selite";
		// 
		// textYhteensa
		// 
		this.textYhteensa.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.textYhteensa.Location = new Point(93, 238);
		this.textYhteensa.Name = "textYhteensa";
		this.textYhteensa.ReadOnly = true;
		this.textYhteensa.Size = new Size(181, 20);
		this.textYhteensa.TabIndex = 500;
		this.textYhteensa.TabStop = false;
		this.textYhteensa.Text = "0";
		this.textYhteensa.TextAlign = HorizontalAlignment.Right;
		// 
		// buttonPoista
		// 
		this.buttonPoista.BackColor = Color.Red;
		this.buttonPoista.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.buttonPoista.Location = new Point(174, 198);
		this.buttonPoista.Name = "buttonPoista";
		this.buttonPoista.Size = new Size(100, 30);
		this.buttonPoista.TabIndex = 11;
		this.buttonPoista.Text = "poista";
		this.buttonPoista.UseVisualStyleBackColor = false;
		this.buttonPoista.Click += new EventHandler(this.ButtonPoistaPainettu);
		// 
		// buttonMyy
		// 
		this.buttonMyy.BackColor = Color.Lime;
		this.buttonMyy.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.buttonMyy.Location = new Point(342, 355);
		this.buttonMyy.Name = "buttonMyy";
		this.buttonMyy.Size = new Size(130, 30);
		this.buttonMyy.TabIndex = 12;
		this.buttonMyy.Text = "myy";
		this.buttonMyy.UseVisualStyleBackColor = false;
		this.buttonMyy.Click += new EventHandler(this.ButtonMyyPainettu);
		// 
		// buttonSulje
		// 
		this.buttonSulje.BackColor = Color.RoyalBlue;
		this.buttonSulje.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.buttonSulje.Location = new Point(478, 355);
		this.buttonSulje.Name = "buttonSulje";
		this.buttonSulje.Size = new Size(100, 30);
		this.buttonSulje.TabIndex = 13;
		this.buttonSulje.Text = "sulje";
		this.buttonSulje.UseVisualStyleBackColor = false;
		this.buttonSulje.Click += new EventHandler(this.ButtonSuljePainettu);
		// 
		// labelYhteensa
		// 
		this.labelYhteensa.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.labelYhteensa.Location = new Point(6, 241);
		this.labelYhteensa.Name = "labelYhteensa";
		this.labelYhteensa.Size = new Size(81, 23);
		this.labelYhteensa.TabIndex = 17;
		this.labelYhteensa.Text = "yhteensa";
		// 
		// textSelite
		// 
		this.textSelite.Location = new Point(120, 125);
		this.textSelite.Multiline = true;
		this.textSelite.Name = "textSelite";
		this.textSelite.Size = new Size(154, 59);
		this.textSelite.TabIndex = 8;
		// 
		// groupAsiakas
		// 
		this.groupAsiakas.BackColor = Color.Lavender;
		this.groupAsiakas.Controls.Add(this.buttonPoistaAsiakas);
		this.groupAsiakas.Controls.Add(this.buttonHaeAsiakas);
		this.groupAsiakas.Controls.Add(this.textAsiakas);
		this.groupAsiakas.Controls.Add(this.labelAsiakas);
		this.groupAsiakas.Location = new Point(12, 64);
		this.groupAsiakas.Name = "groupAsiakas";
		this.groupAsiakas.Size = new Size(280, 80);
		this.groupAsiakas.TabIndex = 2;
		this.groupAsiakas.TabStop = false;
		this.groupAsiakas.Text = "asiakas";
		// 
		// buttonPoistaAsiakas
		// 
		this.buttonPoistaAsiakas.BackColor = Color.Red;
		this.buttonPoistaAsiakas.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.buttonPoistaAsiakas.Location = new Point(200, 42);
		this.buttonPoistaAsiakas.Name = "buttonPoistaAsiakas";
		this.buttonPoistaAsiakas.Size = new Size(74, 23);
		this.buttonPoistaAsiakas.TabIndex = 3;
		this.buttonPoistaAsiakas.Text = "poista";
		this.buttonPoistaAsiakas.UseVisualStyleBackColor = false;
		this.buttonPoistaAsiakas.Click += new EventHandler(this.ButtonPoistaAsiakasClick);
		// 
		// buttonHaeAsiakas
		// 
		this.buttonHaeAsiakas.BackColor = Color.Lime;
		this.buttonHaeAsiakas.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.buttonHaeAsiakas.Location = new Point(120, 42);
		this.buttonHaeAsiakas.Name = "buttonHaeAsiakas";
		this.buttonHaeAsiakas.Size = new Size(74, 23);
		this.buttonHaeAsiakas.TabIndex = 2;
		this.buttonHaeAsiakas.Text = "hae";
		this.buttonHaeAsiakas.UseVisualStyleBackColor = false;
		this.buttonHaeAsiakas.Click += new EventHandler(this.ButtonHaeAsiakasClick);
		// 
		// textAsiakas
		// 
		this.textAsiakas.Location = new Point(120, 16);
		this.textAsiakas.Name = "textAsiakas";
		this.textAsiakas.ReadOnly = true;
		this.textAsiakas.Size = new Size(154, 20);
		this.textAsiakas.TabIndex = 500;
		this.textAsiakas.TabStop = false;
		// 
		// labelAsiakas
		// 
		this.labelAsiakas.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.labelAsiakas.Location = new Point(6, 19);
		this.labelAsiakas.Name = "labelAsiakas";
		this.labelAsiakas.Size = new Size(108, 23);
		this.labelAsiakas.TabIndex = 4;
		this.labelAsiakas.Text = "asiakas";
		// 
		// groupLisaa
		// 
		this.groupLisaa.BackColor = Color.Lavender;
		this.groupLisaa.Controls.Add(this.comboToimipiste);
		this.groupLisaa.Controls.Add(this.comboTuote);
		this.groupLisaa.Controls.Add(this.textSelite);
		this.groupLisaa.Controls.Add(this.textHinta);
		this.groupLisaa.Controls.Add(this.labelToimipiste);
		this.groupLisaa.Controls.Add(this.labelTuote);
		this.groupLisaa.Controls.Add(this.labelHinta);
		this.groupLisaa.Controls.Add(this.labelSelite);
		this.groupLisaa.Controls.Add(this.buttonLisaa);
		this.groupLisaa.Controls.Add(this.numericMaara);
		this.groupLisaa.Controls.Add(this.labelMaara);
		this.groupLisaa.Location = new Point(12, 150);
		this.groupLisaa.Name = "groupLisaa";
		this.groupLisaa.Size = new Size(280, 235);
		this.groupLisaa.TabIndex = 4;
		this.groupLisaa.TabStop = false;
		this.groupLisaa.Text = "lisaa";
		// 
		// groupMyytavat
		// 
		this.groupMyytavat.BackColor = Color.Lavender;
		this.groupMyytavat.Controls.Add(this.listMyytavat);
		this.groupMyytavat.Controls.Add(this.buttonPoista);
		this.groupMyytavat.Controls.Add(this.textYhteensa);
		this.groupMyytavat.Controls.Add(this.labelYhteensa);
		this.groupMyytavat.Location = new Point(298, 41);
		this.groupMyytavat.Name = "groupMyytavat";
		this.groupMyytavat.Size = new Size(280, 271);
		this.groupMyytavat.TabIndex = 10;
		this.groupMyytavat.TabStop = false;
		this.groupMyytavat.Text = "myytavat";
		// 
		// groupTyontekija
		// 
		this.groupTyontekija.BackColor = Color.Lavender;
		this.groupTyontekija.Controls.Add(this.labelTyontekija);
		this.groupTyontekija.Controls.Add(this.comboTyontekija);
		this.groupTyontekija.Location = new Point(12, 12);
		this.groupTyontekija.Name = "groupTyontekija";
		this.groupTyontekija.Size = new Size(280, 46);
		this.groupTyontekija.TabIndex = 1;
		this.groupTyontekija.TabStop = false;
		this.groupTyontekija.Text = "tyontekija";
		// 
		// labelTyontekija
		// 
		this.labelTyontekija.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.labelTyontekija.Location = new Point(6, 16);
		this.labelTyontekija.Name = "labelTyontekija";
		this.labelTyontekija.Size = new Size(100, 23);
		this.labelTyontekija.TabIndex = 0;
		this.labelTyontekija.Text = "tyontekija";
		// 
		// check_lasku_heti
		// 
		this.check_lasku_heti.Enabled = false;
		this.check_lasku_heti.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.check_lasku_heti.Location = new Point(472, 321);
		this.check_lasku_heti.Name = "check_lasku_heti";
		this.check_lasku_heti.Size = new Size(106, 24);
		this.check_lasku_heti.TabIndex = 14;
		this.check_lasku_heti.Text = "laskuta heti";
		this.check_lasku_heti.UseVisualStyleBackColor = true;
		// 
		// check_lasku
		// 
		this.check_lasku.Enabled = false;
		this.check_lasku.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.check_lasku.Location = new Point(366, 318);
		this.check_lasku.Name = "check_lasku";
		this.check_lasku.Size = new Size(100, 31);
		this.check_lasku.TabIndex = 15;
		this.check_lasku.Text = "maksetaan laskulla";
		this.check_lasku.UseVisualStyleBackColor = true;
		this.check_lasku.CheckedChanged += new EventHandler(this.Check_laskuCheckedChanged);
		// 
		// pictureBox1
		// 
		this.pictureBox1.Anchor = ((AnchorStyles)((AnchorStyles.Top | AnchorStyles.Right)));
		this.pictureBox1.Image = ((Image)(resources.GetObject("pictureBox1.Image")));
		this.pictureBox1.InitialImage = ((Image)(resources.GetObject("pictureBox1.InitialImage")));
		this.pictureBox1.Location = new Point(558, 12);
		this.pictureBox1.Name = "pictureBox1";
		this.pictureBox1.Size = new Size(20, 20);
		this.pictureBox1.TabIndex = 105;
		this.pictureBox1.TabStop = false;
		this.pictureBox1.Visible = false;
		this.pictureBox1.Click += new EventHandler(this.PictureBox1Click);
		// 
		// SalesForm
		// 
		this.AutoScaleDimensions = new SizeF(6F, 13F);
		this.AutoScaleMode = AutoScaleMode.Font;
		this.ClientSize = new Size(590, 397);
		this.Controls.Add(this.pictureBox1);
		this.Controls.Add(this.check_lasku);
		this.Controls.Add(this.check_lasku_heti);
		this.Controls.Add(this.groupTyontekija);
		this.Controls.Add(this.groupMyytavat);
		this.Controls.Add(this.groupLisaa);
		this.Controls.Add(this.groupAsiakas);
		this.Controls.Add(this.buttonSulje);
		this.Controls.Add(this.buttonMyy);
		this.FormBorderStyle = FormBorderStyle.FixedSingle;
		this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
		this.MaximizeBox = false;
		this.MinimizeBox = false;
		this.Name = "Tuotteidenmyyntilomake";
		this.StartPosition = FormStartPosition.Manual;
		this.Text = "Tuotteidenmyyntilomake";
		((ISupportInitialize)(this.numericMaara)).EndInit();
		this.groupAsiakas.ResumeLayout(false);
		this.groupAsiakas.PerformLayout();
		this.groupLisaa.ResumeLayout(false);
		this.groupLisaa.PerformLayout();
		this.groupMyytavat.ResumeLayout(false);
		this.groupMyytavat.PerformLayout();
		this.groupTyontekija.ResumeLayout(false);
		((ISupportInitialize)(this.pictureBox1)).EndInit();
		this.ResumeLayout(false);
	}
	
}
