/*
 * Shows a form where one customer's written statement is created, edited, soft-deleted and
 * printed. The first constructor starts a new statement and prefills the text from company
 * settings, customer data, the latest evaluation and the visits since it. The second constructor
 * opens an existing statement and loads its RTF when the form loads. Both constructors first call
 * yhteisetAlustukset, which builds the controls and fills tekijat and the employee combo in the
 * same order. Save and print both look up the selected employee through that shared index.
 * Printing keeps its position in checkPrint and sivuNro across successive PrintPage calls.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Printing;

using NHibernate;

using log4net;

using Utils.MessageBoxExLib;

using asiakashallinta;

/// <summary>
/// Description of StatementForm.
/// </summary>
public class StatementForm : BrivavikForm
{
	
	private static ILog log = LogManager.GetLogger(typeof(StatementForm));
	
	private CustomerForm asiakaslomake;
	private Lausunto lausunto;
	private Asiakas asiakas;
	/// <summary>
	/// Non-deleted employees sorted by last name; entry i is the employee shown as item i of
	/// combo_tyontekija, so saving and printing index this list with the combo's SelectedIndex.
	/// </summary>
	private List<Tyontekija> tekijat;
	private Toimipiste toimipiste;
	private Tyontekija tyontekija;
	
	//font tiedot
	private Font font = new Font("Times New Roman", 10);
	/// <summary>
	/// The size combo lists these values in this order, so a combo index maps straight back to an
	/// entry here; index 2 is 10, matching the initial font.
	/// </summary>
	private float[] fonttikoot = { 8, 9, 10, 11, 12, 14, 16, 18, 20, 22, 24, 26, 28, 32, 36};
	
	//printin tiedot
	private int checkPrint;
	private int sivuNro;
	
	//lomakkeen komponentit
	private System.ComponentModel.IContainer components;
	private System.Windows.Forms.ToolStripMenuItem menu_liita;
	private System.Windows.Forms.ToolStripMenuItem menu_leikkaa;
	private System.Windows.Forms.ToolStripMenuItem menu_kopioi;
	private System.Windows.Forms.ContextMenuStrip contextMenuStrip1;
	private System.Windows.Forms.Button button_tulosta;
	private System.Windows.Forms.Label label_fontti;
	private System.Windows.Forms.ComboBox combo_fontsize;
	private System.Windows.Forms.Button button_underline;
	private System.Windows.Forms.Button button_italic;
	private System.Windows.Forms.Button button_bold;
	private System.Windows.Forms.ComboBox combo_font;
	private System.Windows.Forms.Button button_poista;
	private System.Windows.Forms.Button button_tallenna;
	private System.Windows.Forms.Button button_sulje;
	private System.Windows.Forms.Label label_paivamaara;
	private System.Windows.Forms.DateTimePicker dateTimePicker1;
	private System.Windows.Forms.Label label_tyontekija;
	private System.Windows.Forms.Label label_lausunto;
	private System.Windows.Forms.ComboBox combo_tyontekija;
	private PrintableRichTextBox richTextBox1;
	
	
	
	public StatementForm(CustomerForm alomake, Asiakas asiak)
	{
		asiakaslomake = alomake;
		asiakas = asiak;
		
		yhteisetAlustukset();
        
		// Only this constructor preselects the first employee; the existing-statement constructor
		// selects one only if it finds a match.
		if (combo_tyontekija.Items.Count > 0)
			combo_tyontekija.SelectedIndex = 0;
		
		
		//lausunnon teksti
		List<Arvio> arviot = new List<Arvio>();
		List<Kaynti> kayntii = new List<Kaynti>();
		
		// All evaluations and visits are loaded and then filtered in memory to this customer's
		// rows whose Poistettu is 0.
		try
		{
			EvaluationDao arvioDao = ServiceFactory.CreateEvaluationDao();
			IKayntiDAO kayntiDao = ServiceFactory.annaKayntiDAO();
			EmployeeRepository tyontekijaDao = ServiceFactory.GetEmployeeRepository();
			
			List<Arvio> arviotKannassa = arvioDao.annaKaikki();
			List<Kaynti> kayntitKannassa = kayntiDao.annaKaikki();
			tyontekijaDao.annaKaikki();
			
			foreach (Arvio arvio in arviotKannassa)
			{
				if (arvio.Poistettu == 0 && arvio.Asiakas_id == asiakas.Asiakas_id)
					arviot.Add(arvio);
			}
			foreach (Kaynti kaynti in kayntitKannassa)
			{
				if (kaynti.Poistettu == 0 && kaynti.Asiakas_id == asiakas.Asiakas_id)
					kayntii.Add(kaynti);
			}
		}
		catch (Exception e)
		{
			// After a failure the lists keep whatever was added before it, and the text is built
			// from that.
			log.Error(e.ToString());
			Huomiolomake huomiolomake = new Huomiolomake(e);
			huomiolomake.ShowDialog();
		}
		
		// With no evaluation the text box stays empty; this return also keeps viimeisinArvio from
		// being null below.
		if (arviot.Count == 0) return;
        			             
		string newline = Settings.CompanyName + "\n";
		newline = newline + Settings.CompanyAddress + "\n";
		newline += Settings.CompanyPostCode + " " + Settings.CompanyPostPlace + "\n";
		newline = newline + "Puh. " + Settings.CompanyPhone + "\n";
		newline = newline + "Y-tunnus: " + Settings.CompanyBusinessId + "\n";
		newline = newline + "\n\n";
		
		newline = newline + asiakas.Etunimi + " " + asiakas.Sukunimi + "\n";
		newline = newline + asiakas.Teksti5 + "\n";
		newline = newline + AppUtilities.GetStreetPart(asiakas.Osoite) + "\n";
		newline = newline + AppUtilities.GetPostalAndCityPart(asiakas.Osoite) + "\n";
		newline = newline + "Puh. " + asiakas.Puhelinnumero + "\n";
		newline = newline + "\n\n";
		 			
		//arviot
		Arvio viimeisinArvio = null;
		// Keeps the evaluation with the latest Paivamaara; on equal dates the one earlier in the
		// list stays, since only a strictly later date replaces it.
		foreach (Arvio arvio in arviot)
		{
			if (viimeisinArvio == null)
				viimeisinArvio = arvio;
			else if (arvio.Paivamaara > viimeisinArvio.Paivamaara)
				viimeisinArvio = arvio;
		}
        newline = newline + "Arvio" + ", " + viimeisinArvio.Paivamaara.ToString("dd.MM.yyyy") + ", " + ServiceFactory.annaTyontekijaStr(viimeisinArvio.Tyontekija_id) + "\n\n";
        newline = newline + Translator.Translate("Arviolomake", "label_teksti1") + ":\n";
        newline = newline + viimeisinArvio.Teksti1 + "\n\n";
        newline = newline + Translator.Translate("Arviolomake", "label_teksti2") + ":\n";
        newline = newline + viimeisinArvio.Teksti2 + "\n\n";
        newline = newline + Translator.Translate("Arviolomake", "label_teksti3") + ":\n";
        newline = newline + viimeisinArvio.Teksti3 + "\n\n";
        newline = newline + Translator.Translate("Arviolomake", "label_teksti4") + ":\n";
        newline = newline + viimeisinArvio.Teksti4 + "\n\n\n";
		//käynnit
		//käyntien siistimiseen tarvittava päivä
		

		for (int i = 0; i < kayntii.Count; )
		{
			// Visits dated before the latest evaluation's day are dropped, comparing dates only,
			// so a visit earlier on that same day is kept; i advances only when nothing was
			// removed, because RemoveAt shifts the later items down.
			DateTime kPaiva = kayntii[i].Paivamaara;
			if (kPaiva.Date < viimeisinArvio.Paivamaara.Date)
				kayntii.RemoveAt(i);
			else i++;
		}
		// Remaining visits are listed oldest first.
		kayntii.Sort((k1, k2) => k1.Paivamaara.CompareTo(k2.Paivamaara));

		foreach (Kaynti kaynti in kayntii)
		{
			newline = newline + "Käynti" + ", " + kaynti.Paivamaara.ToString("dd.MM.yyyy") + ", " + ServiceFactory.annaPalvelustr(kaynti.Palvelu_id) + ", " + ServiceFactory.annaTyontekijaStr(kaynti.Tyontekija_id) + "\n\n";
			// A visit's header line is always written, but each text section is written only when
			// its text is non-empty.
			if (kaynti.Teksti1.Length > 0)
			{
				newline = newline + Translator.Translate("Kayntilomake", "label_teksti1") + ":\n";
				newline = newline + kaynti.Teksti1 + "\n\n";
			}
			if (kaynti.Teksti2.Length > 0)
			{
				newline = newline + Translator.Translate("Kayntilomake", "label_teksti2") + ":\n";
				newline = newline + kaynti.Teksti2 + "\n\n";
			}	
			newline = newline + "\n";
		}
		
		// Sets plain text, so the whole prefill takes the box's current formatting; the user
		// formats it afterwards.
		richTextBox1.Text = newline;
	}
	
	/// <summary>
	/// Opens an existing statement; its date, employee and RTF text are copied into the controls.
	/// </summary>
	public StatementForm(CustomerForm alomake, Asiakas asiak, Lausunto laus)
	{
		asiakaslomake = alomake;
		asiakas = asiak;
		lausunto = laus;
		
		yhteisetAlustukset();
		
		dateTimePicker1.Value = laus.Paivamaara;
		// Statements are stored as RTF, so formatting survives a save and reload. Mono drops the
		// fonts of RTF given before the form loads, so the text is set on Load.
		Load += delegate { richTextBox1.Rtf = laus.Isoteksti1; };
		// If the stored employee is deleted or missing, nothing matches and the combo stays at
		// index -1, so save and print then do nothing until an employee is picked.
		for (int i = 0; i < tekijat.Count; i++)
		{
			if (laus.Tyontekija_id == tekijat[i].Tyontekija_id)
			{
				combo_tyontekija.SelectedIndex = i;					
				break;
			}
		}
	}
	
	/// <summary>
	/// Must run before any control is touched, because InitializeComponent creates them.
	/// </summary>
	private void yhteisetAlustukset()
	{
		InitializeComponent();
		
		paivitaTekstit();
					
		//tyontekijat
		try
		{
			EmployeeRepository dao = ServiceFactory.GetEmployeeRepository();
			tekijat = dao.annaKaikki();
			// Sorting happens before deleted employees are removed, so the combo items come out in
			// last-name order.
			tekijat.Sort((t1, t2) => t1.Sukunimi.CompareTo(t2.Sukunimi));
			// Deleted employees are removed from tekijat instead of skipped, keeping list and
			// combo indices equal.
			for (int i = 0; i < tekijat.Count; )
			{
				if (tekijat[i].Poistettu == 0)
				{
					combo_tyontekija.Items.Add(tekijat[i].Sukunimi + " " + tekijat[i].Etunimi);
					i++;
				}
				else
					tekijat.RemoveAt(i);
			}
		}
		catch (Exception e)
		{
			log.Error(e.ToString());
			Huomiolomake huomiolomake = new Huomiolomake(e);
			huomiolomake.ShowDialog();
		}
		
		//font
		richTextBox1.SelectionFont = font;
		// Families are added in FontFamily.Families order, which Combo_fontSelectedIndexChanged
		// relies on to map an index back to a family; selecting Times New Roman here fires that
		// handler.
		foreach (FontFamily fontti in FontFamily.Families)
		{
			combo_font.Items.Add(fontti.GetName(0));
			if (fontti.GetName(0) == "Times New Roman")
				combo_font.SelectedIndex = combo_font.Items.Count -1;
		}
		foreach (float fontinkoko in fonttikoot)
		{
			combo_fontsize.Items.Add(fontinkoko);
		}
		// Selecting 10 pt fires the size handler, which rebuilds font from fonttikoot[2].
		combo_fontsize.SelectedIndex = 2;
		paivitaFonttiLabel();
	}
	
	private void paivitaTekstit()
	{
		this.Text = Translator.Translate("Lausuntolomake", "form_otsikko");
		label_lausunto.Text = Translator.Translate("Lausuntolomake", "label_lausunto");
		label_paivamaara.Text = Translator.Translate("Lausuntolomake", "label_paivamaara");
		label_tyontekija.Text = Translator.Translate("Lausuntolomake", "label_tyontekija");
		button_sulje.Text = Translator.Translate("Lausuntolomake", "button_sulje");
		button_tallenna.Text = Translator.Translate("Lausuntolomake", "button_tallenna");
		button_poista.Text = Translator.Translate("Lausuntolomake", "button_poista");
		button_tulosta.Text = Translator.Translate("Lausuntolomake", "button_tulosta");
		menu_kopioi.Text = Translator.Translate("Lausuntolomake", "menu_kopioi");
		menu_leikkaa.Text = Translator.Translate("Lausuntolomake", "menu_leikkaa");
		menu_liita.Text = Translator.Translate("Lausuntolomake", "menu_liita");
	}
	
	void paivitaFonttiLabel()
	{
		label_fontti.Text = AppUtilities.DescribeFont(font);	
	}
	
	/// <summary>
	/// The combo index maps straight into FontFamily.Families; size and style of the current font
	/// are kept.
	/// </summary>
	void Combo_fontSelectedIndexChanged(object sender, EventArgs e)
	{
		font = new Font(FontFamily.Families[combo_font.SelectedIndex], font.Size, font.Style);
		richTextBox1.SelectionFont = font;
		paivitaFonttiLabel();
	}
	
	void Combo_fontsizeSelectedIndexChanged(object sender, EventArgs e)
	{
		// Keeps family and style and takes the new size from fonttikoot by the combo index.
		font = new Font(font.FontFamily, fonttikoot[combo_fontsize.SelectedIndex], font.Style);
		richTextBox1.SelectionFont = font;
		paivitaFonttiLabel();
	}
	/// <summary>
	/// Toggles only the bold bit and keeps the other style flags, e.g. Bold|Italic becomes Italic
	/// and Italic becomes Bold|Italic.
	/// </summary>
	void Button_boldClick(object sender, EventArgs e)
	{
		if (font.Bold)
			font = new Font(font.FontFamily, font.Size, font.Style & ~FontStyle.Bold);
		else
			font = new Font(font.FontFamily, font.Size, font.Style | FontStyle.Bold);
		richTextBox1.SelectionFont = font;
		paivitaFonttiLabel();
	}
	void Button_italicClick(object sender, EventArgs e)
	{
		if (font.Italic)
			font = new Font(font.FontFamily, font.Size, font.Style & ~FontStyle.Italic);
		else
			font = new Font(font.FontFamily, font.Size, font.Style | FontStyle.Italic);
		richTextBox1.SelectionFont = font;
		paivitaFonttiLabel();
	}
	void Button_underlineClick(object sender, EventArgs e)
	{
		if (font.Underline)
			font = new Font(font.FontFamily, font.Size, font.Style & ~FontStyle.Underline);
		else
			font = new Font(font.FontFamily, font.Size, font.Style | FontStyle.Underline);
		richTextBox1.SelectionFont = font;
		paivitaFonttiLabel();
	}
	
	/// <summary>
	/// Deletion is soft: Poistettu is set to 1 and the row is updated. A form opened for a new
	/// statement has nothing to delete.
	/// </summary>
	void Button_poistaClick(object sender, EventArgs e)
	{
		if (lausunto == null)
			return;
		MessageBoxEx mboxex = ServiceFactory.CreateConfirmMessageBox();
		mboxex.Caption = Translator.Translate("Laskulomake", "poisto_otsikko");
		mboxex.Text = Translator.Translate("Laskulomake", "poisto");
		// The answer "ei" cancels the deletion.
		if (mboxex.Show() == "ei")
			return;
		
		lausunto.Poistettu = 1;
		try
		{
			ILausuntoDAO lausuntoDao = ServiceFactory.GetLausuntoDao();
			lausuntoDao.paivita(lausunto);
		}
		catch (Exception ex)
		{
			log.Error(ex.ToString());
			Huomiolomake huomiolomake = new Huomiolomake(ex);
			huomiolomake.ShowDialog();
		}				
		// The customer form is reloaded and this form closes even when the update failed.
		asiakaslomake.LoadStatements();
		Close();
	}
	void Button_tallennaClick(object sender, EventArgs e)
	{
		// Without a selected employee nothing is saved and the form stays open.
		if (combo_tyontekija.SelectedIndex < 0)
			return;
		
		// When LicenseForm.Option5Enabled is set, an existing statement cannot be changed; a
		// message is shown and nothing is saved.
		if (lausunto != null && LicenseForm.Option5Enabled)
		{
			MessageBoxEx mboxex = ServiceFactory.CreateMessageBox();
			mboxex.Caption = Translator.Translate("Asiakaslomake", "esta_muokkaus_otsikko");
			mboxex.Text = Translator.Translate("Asiakaslomake", "esta_muokkaus");
			mboxex.Show();
			
			return;
		}
		
		try
		{
			ILausuntoDAO lausuntoDao = ServiceFactory.GetLausuntoDao();
			
			// A new statement is inserted and the customer form's list is reloaded; an existing
			// one is updated in place. The form closes in both cases, also after an error.
			if (lausunto == null)
			{
				lausunto = new Lausunto();
				lausunto.Asiakas_id = asiakas.Asiakas_id;
				lausunto.Tyontekija_id = tekijat[combo_tyontekija.SelectedIndex].Tyontekija_id;
				lausunto.Paivamaara = dateTimePicker1.Value;
				// The text is stored as RTF, so fonts and styles come back when the statement is
				// reopened.
				lausunto.Isoteksti1 = richTextBox1.Rtf;

				//uusi lausunto tallennetaan kantaan
				lausuntoDao.tallenna(lausunto);

				//asiakaslomake näytölle tieto uudesta lausunnosta
				asiakaslomake.LoadStatements();
			}
			else
			{
				lausunto.Asiakas_id = asiakas.Asiakas_id;
				lausunto.Tyontekija_id = tekijat[combo_tyontekija.SelectedIndex].Tyontekija_id;
				lausunto.Paivamaara = dateTimePicker1.Value;
				lausunto.Isoteksti1 = richTextBox1.Rtf;
				
				lausuntoDao.paivita(lausunto);
			}
		
		}
		catch (Exception ex)
		{
			log.Error(ex.ToString());
			Huomiolomake huomiolomake = new Huomiolomake(ex);
			huomiolomake.ShowDialog();
		}
		
		Close();
	}
	void Button_suljeClick(object sender, EventArgs e)
	{
		Close();
	}
	
	/// <summary>
	/// Stores the selected employee and that employee's toimipiste in fields before printing.
	/// </summary>
	void Button_tulostaClick(object sender, EventArgs e)
	{
		if (combo_tyontekija.SelectedIndex < 0)
			return;
		tyontekija = tekijat[combo_tyontekija.SelectedIndex];
		toimipiste = ServiceFactory.annaToimipiste(tyontekija.Toimipiste_id);
		
		PrintDocument pd = new PrintDocument();
		pd.PrintPage += new PrintPageEventHandler(tulostaLausunto);
		pd.DocumentName = Translator.Translate("Lausuntolomake", "dokumentti_lausunto");
		
		PrintDialog pdialog = new PrintDialog();
		pdialog.Document = pd;
		if (pdialog.ShowDialog() == DialogResult.OK)
		{
			// Counters are reset only after the dialog is confirmed, so every print job starts
			// from the first character and page 1.
			checkPrint = 0;
			sivuNro = 1;
			pd.Print();
		}
	}
	
	/// <summary>
	/// Called once per page; each call prints from checkPrint and moves it past the text that
	/// fitted on the page.
	/// </summary>
	void tulostaLausunto(object sender, PrintPageEventArgs e)
	{
		Graphics g = e.Graphics;
		AppUtilities.asetaTulostusyksikko(g);
		//tekstin tulostus
		checkPrint = richTextBox1.tulosta(checkPrint, richTextBox1.TextLength, e);
		
		Font headerFont = new Font("Times New Roman", 14);
		Font normalFont = new Font("Times New Roman", 10);
		Pen pen1 = new Pen(Brushes.Black, 1);
		//jos ei tulosteta viimeistä sivua
		if (checkPrint < richTextBox1.TextLength)
		{
			// More text is left, so another page follows; its number is drawn top right and
			// sivuNro then advances.
			e.HasMorePages = true;
			//sivunumero
			g.DrawString(String.Format("{0}",sivuNro++), normalFont, Brushes.Black, e.PageBounds.Width - 30, 20);
		}
		else
		{
			// On the last page, a page number is drawn only if there was more than one page, and
			// the signature block is drawn at the bottom.
			e.HasMorePages = false;
			
			//sivunumero
			if (sivuNro > 1)
			{
				g.DrawString(String.Format("{0}",sivuNro), normalFont, Brushes.Black, e.PageBounds.Width - 30, 20);
			}
			
			//paikka
			g.DrawString( Translator.Translate("Lausuntolomake", "tulostus_paikka"), headerFont, Brushes.Black, 100, e.PageBounds.Height - 125);
			g.DrawLine(pen1, 100, e.PageBounds.Height - 100, e.PageBounds.Width / 2 - 10, e.PageBounds.Height - 100);
			//hoitaja
			g.DrawString(Translator.Translate("Lausuntolomake", "tulostus_hoitaja"), headerFont, Brushes.Black, e.PageBounds.Width / 2 + 10, e.PageBounds.Height - 125);
			g.DrawLine(pen1, e.PageBounds.Width / 2 + 10, e.PageBounds.Height - 100, e.PageBounds.Width - 100, e.PageBounds.Height - 100);
			
			//paivamaara
			g.DrawString( Translator.Translate("Lausuntolomake", "tulostus_paiva"), headerFont, Brushes.Black, 100, e.PageBounds.Height - 85);
			g.DrawLine(pen1, 100, e.PageBounds.Height - 60, e.PageBounds.Width / 2 - 10, e.PageBounds.Height - 60);
			
			//allekirjoitus
			g.DrawString(Translator.Translate("Lausuntolomake", "tulostus_allekirjoitus"), headerFont, Brushes.Black, e.PageBounds.Width / 2 + 10, e.PageBounds.Height - 85);
			g.DrawLine(pen1, e.PageBounds.Width / 2 + 10, e.PageBounds.Height - 60, e.PageBounds.Width - 100, e.PageBounds.Height - 60);
		}	

	}
	
	//context menu
	void Menu_kopioiClick(object sender, EventArgs e)
	{
		richTextBox1.Copy();
	}
	void Menu_leikkaaClick(object sender, EventArgs e)
	{
		richTextBox1.Cut();
	}
	void Menu_liitaClick(object sender, EventArgs e)
	{
		richTextBox1.Paste();
	}
	
	/// <summary>
	/// Clean up any resources being used
	/// </summary>
	protected override void Dispose(bool disposing)
	{
		// components holds the context menu, so it is disposed together with the form.
		if (disposing && (components != null))
			components.Dispose();

		base.Dispose(disposing);
	}
	
	/// <summary>
	/// Creates and lays out the controls and wires their event handlers; the placeholder texts set
	/// here are replaced by paivitaTekstit.
	/// </summary>
	private void InitializeComponent()
	{
		this.components = new System.ComponentModel.Container();
		System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(StatementForm));
		this.richTextBox1 = new PrintableRichTextBox();
		this.contextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
		this.menu_kopioi = new System.Windows.Forms.ToolStripMenuItem();
		this.menu_leikkaa = new System.Windows.Forms.ToolStripMenuItem();
		this.menu_liita = new System.Windows.Forms.ToolStripMenuItem();
		this.combo_tyontekija = new System.Windows.Forms.ComboBox();
		this.label_lausunto = new System.Windows.Forms.Label();
		this.label_tyontekija = new System.Windows.Forms.Label();
		this.dateTimePicker1 = new System.Windows.Forms.DateTimePicker();
		this.label_paivamaara = new System.Windows.Forms.Label();
		this.button_sulje = new System.Windows.Forms.Button();
		this.button_tallenna = new System.Windows.Forms.Button();
		this.button_poista = new System.Windows.Forms.Button();
		this.combo_font = new System.Windows.Forms.ComboBox();
		this.button_bold = new System.Windows.Forms.Button();
		this.button_italic = new System.Windows.Forms.Button();
		this.button_underline = new System.Windows.Forms.Button();
		this.combo_fontsize = new System.Windows.Forms.ComboBox();
		this.label_fontti = new System.Windows.Forms.Label();
		this.button_tulosta = new System.Windows.Forms.Button();
		this.contextMenuStrip1.SuspendLayout();
		this.SuspendLayout();
		// 
		// richTextBox1
		// 
		this.richTextBox1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
		                                                                    | System.Windows.Forms.AnchorStyles.Left) 
		                                                                   | System.Windows.Forms.AnchorStyles.Right)));
		this.richTextBox1.ContextMenuStrip = this.contextMenuStrip1;
		this.richTextBox1.Location = new System.Drawing.Point(12, 117);
		this.richTextBox1.Name = "richTextBox1";
		this.richTextBox1.Size = new System.Drawing.Size(770, 281);
		this.richTextBox1.TabIndex = 0;
		this.richTextBox1.Text = "";
		// 
		// contextMenuStrip1
		// 
		this.contextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
		                                      	this.menu_kopioi,
		                                      	this.menu_leikkaa,
		                                      	this.menu_liita});
		this.contextMenuStrip1.Name = "contextMenuStrip1";
		this.contextMenuStrip1.Size = new System.Drawing.Size(153, 92);
		// 
		// menu_kopioi
		// 
		this.menu_kopioi.Name = "menu_kopioi";
		this.menu_kopioi.Size = new System.Drawing.Size(152, 22);
		this.menu_kopioi.Text = "kopioi";
		this.menu_kopioi.Click += new System.EventHandler(this.Menu_kopioiClick);
		// 
		// menu_leikkaa
		// 
		this.menu_leikkaa.Name = "menu_leikkaa";
		this.menu_leikkaa.Size = new System.Drawing.Size(152, 22);
		this.menu_leikkaa.Text = "leikkaa";
		this.menu_leikkaa.Click += new System.EventHandler(this.Menu_leikkaaClick);
		// 
		// menu_liita
		// 
		this.menu_liita.Name = "menu_liita";
		this.menu_liita.Size = new System.Drawing.Size(152, 22);
		this.menu_liita.Text = "liita";
		this.menu_liita.Click += new System.EventHandler(this.Menu_liitaClick);
		// 
		// combo_tyontekija
		// 
		this.combo_tyontekija.FormattingEnabled = true;
		this.combo_tyontekija.Location = new System.Drawing.Point(12, 12);
		this.combo_tyontekija.Name = "combo_tyontekija";
		this.combo_tyontekija.Size = new System.Drawing.Size(200, 21);
		this.combo_tyontekija.TabIndex = 1;
		// 
		// label_lausunto
		// 
		this.label_lausunto.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.label_lausunto.Location = new System.Drawing.Point(12, 64);
		this.label_lausunto.Name = "label_lausunto";
		this.label_lausunto.Size = new System.Drawing.Size(200, 23);
		this.label_lausunto.TabIndex = 2;
		this.label_lausunto.Text = "lausunto";
		this.label_lausunto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		// 
		// label_tyontekija
		// 
		this.label_tyontekija.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.label_tyontekija.Location = new System.Drawing.Point(218, 15);
		this.label_tyontekija.Name = "label_tyontekija";
		this.label_tyontekija.Size = new System.Drawing.Size(148, 23);
		this.label_tyontekija.TabIndex = 3;
		this.label_tyontekija.Text = "hoitaja";
		// 
		// dateTimePicker1
		// 
		this.dateTimePicker1.Location = new System.Drawing.Point(12, 41);
		this.dateTimePicker1.Name = "dateTimePicker1";
		this.dateTimePicker1.Size = new System.Drawing.Size(200, 20);
		this.dateTimePicker1.TabIndex = 4;
		// 
		// label_paivamaara
		// 
		this.label_paivamaara.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.label_paivamaara.Location = new System.Drawing.Point(218, 45);
		this.label_paivamaara.Name = "label_paivamaara";
		this.label_paivamaara.Size = new System.Drawing.Size(148, 23);
		this.label_paivamaara.TabIndex = 5;
		this.label_paivamaara.Text = "paivamaara";
		// 
		// button_sulje
		// 
		this.button_sulje.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
		this.button_sulje.BackColor = System.Drawing.Color.RoyalBlue;
		this.button_sulje.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_sulje.Location = new System.Drawing.Point(682, 430);
		this.button_sulje.Name = "button_sulje";
		this.button_sulje.Size = new System.Drawing.Size(100, 28);
		this.button_sulje.TabIndex = 6;
		this.button_sulje.Text = "sulje";
		this.button_sulje.UseVisualStyleBackColor = false;
		this.button_sulje.Click += new System.EventHandler(this.Button_suljeClick);
		// 
		// button_tallenna
		// 
		this.button_tallenna.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
		this.button_tallenna.BackColor = System.Drawing.Color.Lime;
		this.button_tallenna.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_tallenna.Location = new System.Drawing.Point(576, 430);
		this.button_tallenna.Name = "button_tallenna";
		this.button_tallenna.Size = new System.Drawing.Size(100, 28);
		this.button_tallenna.TabIndex = 7;
		this.button_tallenna.Text = "tallenna";
		this.button_tallenna.UseVisualStyleBackColor = false;
		this.button_tallenna.Click += new System.EventHandler(this.Button_tallennaClick);
		// 
		// button_poista
		// 
		this.button_poista.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
		this.button_poista.BackColor = System.Drawing.Color.Red;
		this.button_poista.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_poista.Location = new System.Drawing.Point(470, 430);
		this.button_poista.Name = "button_poista";
		this.button_poista.Size = new System.Drawing.Size(100, 28);
		this.button_poista.TabIndex = 8;
		this.button_poista.Text = "poista";
		this.button_poista.UseVisualStyleBackColor = false;
		this.button_poista.Click += new System.EventHandler(this.Button_poistaClick);
		// 
		// combo_font
		// 
		this.combo_font.FormattingEnabled = true;
		this.combo_font.Location = new System.Drawing.Point(12, 90);
		this.combo_font.Name = "combo_font";
		this.combo_font.Size = new System.Drawing.Size(200, 21);
		this.combo_font.TabIndex = 9;
		this.combo_font.SelectedIndexChanged += new System.EventHandler(this.Combo_fontSelectedIndexChanged);
		// 
		// button_bold
		// 
		this.button_bold.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_bold.Location = new System.Drawing.Point(281, 88);
		this.button_bold.Name = "button_bold";
		this.button_bold.Size = new System.Drawing.Size(23, 23);
		this.button_bold.TabIndex = 10;
		this.button_bold.Text = "B";
		this.button_bold.UseVisualStyleBackColor = true;
		this.button_bold.Click += new System.EventHandler(this.Button_boldClick);
		// 
		// button_italic
		// 
		this.button_italic.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_italic.Location = new System.Drawing.Point(310, 88);
		this.button_italic.Name = "button_italic";
		this.button_italic.Size = new System.Drawing.Size(23, 23);
		this.button_italic.TabIndex = 11;
		this.button_italic.Text = "I";
		this.button_italic.UseVisualStyleBackColor = true;
		this.button_italic.Click += new System.EventHandler(this.Button_italicClick);
		// 
		// button_underline
		// 
		this.button_underline.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_underline.Location = new System.Drawing.Point(339, 88);
		this.button_underline.Name = "button_underline";
		this.button_underline.Size = new System.Drawing.Size(23, 23);
		this.button_underline.TabIndex = 12;
		this.button_underline.Text = "U";
		this.button_underline.UseVisualStyleBackColor = true;
		this.button_underline.Click += new System.EventHandler(this.Button_underlineClick);
		// 
		// combo_fontsize
		// 
		this.combo_fontsize.FormattingEnabled = true;
		this.combo_fontsize.Location = new System.Drawing.Point(218, 90);
		this.combo_fontsize.Name = "combo_fontsize";
		this.combo_fontsize.Size = new System.Drawing.Size(57, 21);
		this.combo_fontsize.TabIndex = 13;
		this.combo_fontsize.SelectedIndexChanged += new System.EventHandler(this.Combo_fontsizeSelectedIndexChanged);
		// 
		// label_fontti
		// 
		this.label_fontti.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
		this.label_fontti.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.label_fontti.Location = new System.Drawing.Point(12, 402);
		this.label_fontti.Name = "label_fontti";
		this.label_fontti.Size = new System.Drawing.Size(329, 23);
		this.label_fontti.TabIndex = 14;
		this.label_fontti.Text = "fonttitiedot";
		this.label_fontti.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		// 
		// button_tulosta
		// 
		this.button_tulosta.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
		this.button_tulosta.BackColor = System.Drawing.Color.RoyalBlue;
		this.button_tulosta.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_tulosta.Location = new System.Drawing.Point(364, 430);
		this.button_tulosta.Name = "button_tulosta";
		this.button_tulosta.Size = new System.Drawing.Size(100, 28);
		this.button_tulosta.TabIndex = 15;
		this.button_tulosta.Text = "tulosta";
		this.button_tulosta.UseVisualStyleBackColor = false;
		this.button_tulosta.Click += new System.EventHandler(this.Button_tulostaClick);
		// 
		// StatementForm
		// 
		this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
		this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
		this.ClientSize = new System.Drawing.Size(794, 468);
		this.Controls.Add(this.button_tulosta);
		this.Controls.Add(this.label_fontti);
		this.Controls.Add(this.combo_fontsize);
		this.Controls.Add(this.button_underline);
		this.Controls.Add(this.button_italic);
		this.Controls.Add(this.button_bold);
		this.Controls.Add(this.combo_font);
		this.Controls.Add(this.button_poista);
		this.Controls.Add(this.button_tallenna);
		this.Controls.Add(this.button_sulje);
		this.Controls.Add(this.label_paivamaara);
		this.Controls.Add(this.dateTimePicker1);
		this.Controls.Add(this.label_tyontekija);
		this.Controls.Add(this.label_lausunto);
		this.Controls.Add(this.combo_tyontekija);
		this.Controls.Add(this.richTextBox1);
		this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
		this.MaximizeBox = false;
		this.MinimizeBox = false;
		this.MinimumSize = new System.Drawing.Size(456, 300);
		this.Name = "Lausuntolomake";
		this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
		this.Text = "Lausuntolomake";
		this.contextMenuStrip1.ResumeLayout(false);
		this.ResumeLayout(false);
	}
}
