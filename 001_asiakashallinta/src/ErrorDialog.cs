/*
 * Shows a Windows Forms dialog for an exception and lets the user report it. The constructor logs
 * the exception, fills the short and long message boxes, and sets all labels through Translator
 * under the "Virhelomake" section. From there the user can close the dialog, end the process, or
 * send a report. Sending calls the static raportoiVirhe, which gathers version and context fields
 * and inserts one row into a MySQL table. It returns false if any step throws. Because
 * raportoiVirhe is static, it can also be called without an instance of the form.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using MySql.Data.MySqlClient;
using Utils.MessageBoxExLib;


public class ErrorDialog : Form {
	
	private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(ErrorDialog));
	/// <summary>
	/// The exception given to the constructor, kept so the send button can report it later.
	/// </summary>
	private Exception virhe;
	
	private IContainer components;
	private TextBox text_lyhyt;
	private TextBox text_pitka;
	private Label label_ohje;
	private Label label_pitka;
	private Label label_lyhyt;
	private Label label_otsikko;
	private RadioButton radio_anonyymi;
	private RadioButton radio_laaja;
	private Button button_laheta;
	private Button button_sulje;
	private Button button_jatka;
	
	public ErrorDialog(Exception ex) {
		virhe = ex;
		
		//
		// The InitializeComponent() call is required for Windows Forms designer support.
		//
		InitializeComponent();
		
		// Logs the full exception first, so it is recorded even if no report is ever sent.
		log.Error(ex.ToString());
		text_lyhyt.Text = ex.Message;
		text_pitka.Text = ex.ToString();
		// Runs after the text boxes are filled and before the print check, so the print branch's
		// heading replaces the generic one set here.
		paivitaTekstit();
		
		// Tests the full ToString, stack trace included, so a trace passing through any
		// OnStartPrint method takes this branch. Only the heading, the short message and the
		// continue and exit buttons stay visible.
		if(ex.ToString().Contains("OnStartPrint")) {
			button_laheta.Visible = false;
			radio_anonyymi.Visible = false;
			radio_laaja.Visible = false;
			label_ohje.Visible = false;
			label_pitka.Visible = false;
			text_pitka.Visible = false;
			label_otsikko.Text = Translator.Translate("Virhelomake", "label_otsikko_tulostus");
		}
	}
	
	private void paivitaTekstit() {
		// päivitä resurssien tekstit
		// otsikot
		this.Text = Translator.Translate("Virhelomake", "form_otsikko");
		label_otsikko.Text = Translator.Translate("Virhelomake", "label_otsikko");
		
		// virhekentät
		label_lyhyt.Text = Translator.Translate("Virhelomake", "label_lyhyt");
		label_pitka.Text = Translator.Translate("Virhelomake", "label_pitka");
		
		// raportin tekstit
		label_ohje.Text = Translator.Translate("Virhelomake", "label_ohje");
		radio_laaja.Text = Translator.Translate("Virhelomake", "radio_laaja");
		radio_anonyymi.Text = Translator.Translate("Virhelomake", "radio_anonyymi");
		
		// buttonien tekstit
		button_laheta.Text = Translator.Translate("Virhelomake", "button_laheta");
		button_jatka.Text = Translator.Translate("Virhelomake", "button_jatka");
		button_sulje.Text = Translator.Translate("Virhelomake", "button_sulje");
	}
	
	void Button_jatkaClick(object sender, EventArgs e) {
		Close();
	}
	
	void Button_suljeClick(object sender, EventArgs e) {
		// Ends the whole process with exit code 0 instead of only closing this form.
		Environment.Exit(0);
	}
	
	void Button_lahetaClick(object sender, EventArgs e) {
		MessageBoxEx viesti;
		// radio_laaja starts checked, so the detailed report is the default; false for huomio
		// marks the row as an error. Both outcomes show a message box and differ only in their
		// translation keys.
		if(raportoiVirhe(virhe, radio_anonyymi.Checked, false) == true) {
			viesti = ServiceFactory.CreateMessageBox();
			viesti.Caption = Translator.Translate("Virhelomake", "lahetetty_otsikko");
			viesti.Text = Translator.Translate("Virhelomake", "lahetetty");
			viesti.Show();
		} else {
			viesti = ServiceFactory.CreateMessageBox();
			viesti.Caption = Translator.Translate("Virhelomake", "virhe_otsikko");
			viesti.Text = Translator.Translate("Virhelomake", "virhe");
			viesti.Show();
		}
	}

	// palauttaa false, jos raportointi ei onnistu
	public static bool raportoiVirhe(Exception ex, bool anonyymi, bool huomio) {
		string virhepalvelin = "errors.reports.example";
		string virhekanta = "nettivar_bugs";
		string virhekayttaja = "nettivar_bugs";
		string virhesalasana = "DB_PASSWORD_PLACEHOLDER";
		string virhetaulu = "reports";
		string vStr, lisenssi, lisenssitaso, jarjestelma, lyhyt, pitka, osumat, paperi;
		MySqlConnection sqlConn;
		MySqlCommand sqlCmp;
		
		// The flags are checked in this order, so when both Brivavik2011 and Option4Enabled are
		// true the version field starts with "2011 ".
		if (LicenseForm.Brivavik2011) {
			paperi = "2011 ";
		} else if (LicenseForm.Option4Enabled) {
			paperi = "2009 ";
		} else {
			paperi = "2008 ";
		}
		
		paperi += "1.0.19.10 " + AppInfo.Edition;
		
		lyhyt = ex.Message;
		pitka = ex.ToString();
		
		// lisenssitaso is written to the tila column, and osumat (SecurityLevel as text) goes to
		// suojaustaso.
		if (Settings.DatabaseThread == false) {
			lisenssitaso = "Tiukka";
		} else {
			lisenssitaso = "Kevyt";
		}

		int rivitKannassa = Settings.SecurityLevel;
		osumat = rivitKannassa.ToString();
		
		lisenssi = "";
		jarjestelma = "";
		String anonyymiNimi = "";
		String anonyymiOS = "";

		String tilaStr;
		if (ServiceFactory.IsOnline == false) {
			tilaStr = "offline";
		} else {
			tilaStr = "online";
		}

		String huomioStr;

		if (huomio == false) {
			huomioStr = "virhe";
		} else {
			huomioStr = "huomio";
		}

		// For example, a report sent from the dialog while online stores "virhe, online" in
		// kommentit.
		String tarkkuus = huomioStr + ", " + tilaStr;

		// A detailed report sends the full license code, OS version, company name and database
		// setting. An anonymous one sends only the first 11 characters of the license code, or
		// nothing if the code is shorter, and leaves the other fields empty.
		if(anonyymi == false) {
			lisenssi = LicenseForm.LicenseCode;
			jarjestelma = System.Environment.OSVersion.VersionString;
			anonyymiNimi = Settings.CompanyName;
			anonyymiOS = Settings.Database;
		} else  {
			if(LicenseForm.LicenseCode.Length >= 11) {
				lisenssi = LicenseForm.LicenseCode.Substring(0, 11);
			}
		}

		// Any exception while connecting or inserting is logged and turned into false, so callers
		// see only the boolean.
		try {
			vStr = "SERVER=" + virhepalvelin + ";DATABASE=" + virhekanta + ";UID=" + virhekayttaja + ";PASSWORD=" + virhesalasana + ";";
			
			sqlConn = new MySqlConnection(vStr);
			sqlConn.Open();
			sqlCmp = sqlConn.CreateCommand();
			sqlCmp.CommandText = "INSERT INTO " + virhetaulu + " (lyhyt_virhe, pitka_virhe, lisenssi, versio, kayttojarjestelma, yritys, tietokanta, tila, suojaustaso, kommentit) VALUES (@lyhyt, @pitka, @lisenssi, @versio, @jarjestelma, @yritys, @tietokanta, @tila, @suojaustaso, @kommentit)";
			// Values are bound as parameters; the quote replacement and the null coalescing only
			// shape the stored text.
			sqlCmp.Parameters.AddWithValue("@lyhyt", (lyhyt ?? "").Replace('"', '\''));
			sqlCmp.Parameters.AddWithValue("@pitka", (pitka ?? "").Replace('"', '\''));
			sqlCmp.Parameters.AddWithValue("@lisenssi", lisenssi ?? "");
			sqlCmp.Parameters.AddWithValue("@versio", paperi);
			sqlCmp.Parameters.AddWithValue("@jarjestelma", jarjestelma ?? "");
			sqlCmp.Parameters.AddWithValue("@yritys", anonyymiNimi ?? "");
			sqlCmp.Parameters.AddWithValue("@tietokanta", anonyymiOS ?? "");
			sqlCmp.Parameters.AddWithValue("@tila", lisenssitaso);
			sqlCmp.Parameters.AddWithValue("@suojaustaso", osumat);
			sqlCmp.Parameters.AddWithValue("@kommentit", tarkkuus);
			sqlCmp.ExecuteNonQuery();
			sqlConn.Close();
		} catch(Exception e2) {
			log.Error(e2.ToString());
			return false;
		}

		return true;
	}
	
	protected override void Dispose(bool disposing) {
		if (disposing && components != null) {
			components.Dispose();
		}
		base.Dispose(disposing);
	}
	
	/// <summary>
	/// The Text values set here are overwritten by paivitaTekstit in the constructor, so visible
	/// wording is changed in the translations.
	/// </summary>
	private void InitializeComponent() {
		ComponentResourceManager resources = new ComponentResourceManager(typeof(ErrorDialog));
		this.label_otsikko = new Label();
		this.text_lyhyt = new TextBox();
		this.label_lyhyt = new Label();
		this.label_pitka = new Label();
		this.text_pitka = new TextBox();
		this.button_jatka = new Button();
		this.button_sulje = new Button();
		this.button_laheta = new Button();
		this.label_ohje = new Label();
		this.radio_laaja = new RadioButton();
		this.radio_anonyymi = new RadioButton();
		this.SuspendLayout();
		// 
		// label_otsikko
		// 
		this.label_otsikko.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.label_otsikko.Location = new Point(12, 9);
		this.label_otsikko.Name = "label_otsikko";
		this.label_otsikko.Size = new Size(424, 78);
		this.label_otsikko.TabIndex = 0;
		this.label_otsikko.Text = "otsikko";
		// 
		// text_lyhyt
		// 
		this.text_lyhyt.Location = new Point(12, 108);
		this.text_lyhyt.Name = "text_lyhyt";
		this.text_lyhyt.ReadOnly = true;
		this.text_lyhyt.Size = new Size(424, 20);
		this.text_lyhyt.TabIndex = 1;
		// 
		// label_lyhyt
		// 
		this.label_lyhyt.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.label_lyhyt.Location = new Point(12, 87);
		this.label_lyhyt.Name = "label_lyhyt";
		this.label_lyhyt.Size = new Size(424, 18);
		this.label_lyhyt.TabIndex = 2;
		this.label_lyhyt.Text = "lyhyt virhe";
		this.label_lyhyt.TextAlign = ContentAlignment.MiddleLeft;
		// 
		// label_pitka
		// 
		this.label_pitka.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.label_pitka.Location = new Point(12, 140);
		this.label_pitka.Name = "label_pitka";
		this.label_pitka.Size = new Size(424, 18);
		this.label_pitka.TabIndex = 3;
		this.label_pitka.Text = "pitka virhe";
		this.label_pitka.TextAlign = ContentAlignment.MiddleLeft;
		// 
		// text_pitka
		// 
		this.text_pitka.Location = new Point(12, 161);
		this.text_pitka.Multiline = true;
		this.text_pitka.Name = "text_pitka";
		this.text_pitka.ReadOnly = true;
		this.text_pitka.ScrollBars = ScrollBars.Vertical;
		this.text_pitka.Size = new Size(424, 121);
		this.text_pitka.TabIndex = 4;
		// 
		// button_jatka
		// 
		this.button_jatka.BackColor = Color.Red;
		this.button_jatka.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.button_jatka.Location = new Point(185, 436);
		this.button_jatka.Name = "button_jatka";
		this.button_jatka.Size = new Size(100, 32);
		this.button_jatka.TabIndex = 5;
		this.button_jatka.Text = "jatka";
		this.button_jatka.UseVisualStyleBackColor = false;
		this.button_jatka.Click += new EventHandler(this.Button_jatkaClick);
		// 
		// button_sulje
		// 
		this.button_sulje.BackColor = Color.RoyalBlue;
		this.button_sulje.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.button_sulje.Location = new Point(291, 436);
		this.button_sulje.Name = "button_sulje";
		this.button_sulje.Size = new Size(145, 32);
		this.button_sulje.TabIndex = 6;
		this.button_sulje.Text = "sulje";
		this.button_sulje.UseVisualStyleBackColor = false;
		this.button_sulje.Click += new EventHandler(this.Button_suljeClick);
		// 
		// button_laheta
		// 
		this.button_laheta.BackColor = Color.Lime;
		this.button_laheta.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.button_laheta.Location = new Point(12, 436);
		this.button_laheta.Name = "button_laheta";
		this.button_laheta.Size = new Size(167, 32);
		this.button_laheta.TabIndex = 7;
		this.button_laheta.Text = "laheta";
		this.button_laheta.UseVisualStyleBackColor = false;
		this.button_laheta.Click += new EventHandler(this.Button_lahetaClick);
		// 
		// label_ohje
		// 
		this.label_ohje.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.label_ohje.Location = new Point(12, 298);
		this.label_ohje.Name = "label_ohje";
		this.label_ohje.Size = new Size(424, 70);
		this.label_ohje.TabIndex = 8;
		this.label_ohje.Text = "ohje";
		// 
		// radio_laaja
		// 
		this.radio_laaja.Checked = true;
		this.radio_laaja.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.radio_laaja.Location = new Point(12, 371);
		this.radio_laaja.Name = "radio_laaja";
		this.radio_laaja.Size = new Size(424, 18);
		this.radio_laaja.TabIndex = 9;
		this.radio_laaja.TabStop = true;
		this.radio_laaja.Text = "laaja vikailmoitus";
		this.radio_laaja.UseVisualStyleBackColor = true;
		// 
		// radio_anonyymi
		// 
		this.radio_anonyymi.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.radio_anonyymi.Location = new Point(12, 395);
		this.radio_anonyymi.Name = "radio_anonyymi";
		this.radio_anonyymi.Size = new Size(424, 18);
		this.radio_anonyymi.TabIndex = 10;
		this.radio_anonyymi.Text = "anonyymi vikailmoitus";
		this.radio_anonyymi.UseVisualStyleBackColor = true;
		// 
		// ErrorDialog
		// 
		this.AutoScaleDimensions = new SizeF(6F, 13F);
		this.AutoScaleMode = AutoScaleMode.Font;
		this.ClientSize = new Size(448, 480);
		this.Controls.Add(this.radio_anonyymi);
		this.Controls.Add(this.radio_laaja);
		this.Controls.Add(this.label_ohje);
		this.Controls.Add(this.button_laheta);
		this.Controls.Add(this.button_sulje);
		this.Controls.Add(this.button_jatka);
		this.Controls.Add(this.text_pitka);
		this.Controls.Add(this.label_pitka);
		this.Controls.Add(this.label_lyhyt);
		this.Controls.Add(this.text_lyhyt);
		this.Controls.Add(this.label_otsikko);
		this.FormBorderStyle = FormBorderStyle.FixedSingle;
		this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
		this.MaximizeBox = false;
		this.MinimizeBox = false;
		this.Name = "Virhelomake";
		this.StartPosition = FormStartPosition.CenterScreen;
		this.Text = "Virhelomake";
		this.ResumeLayout(false);
		this.PerformLayout();
	}
}
