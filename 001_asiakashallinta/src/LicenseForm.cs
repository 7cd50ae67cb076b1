using System;
using Utils.MessageBoxExLib;

using System.Drawing;
using System.Windows.Forms;

using System.Security.Cryptography;
using System.IO;

using log4net;

public class LicenseForm : System.Windows.Forms.Form
{
    private static ILog log = LogManager.GetLogger(typeof(LicenseForm));
	private static bool demo = true;
	
	private static int toimipisteet = 1;
	private static bool salli_toimipisteiden_muokkaus = false;
	private static bool salli_varastonhallinta = true;
	private static bool salli_asiakaskortisto = true;
	private static bool salli_ajanvaraus = true;
	private static bool salli_online = false;
    private static bool salli_laskutus = true;
    private static int toimiala = 0;
	private static int oletuskieli = 0;
	private static int demo_rajoita_varaukset = 100;
	private static int demo_rajoita_asiakkaat = 50;
	private static int demo_rajoita_kaynnit = 100;
	private static int demo_rajoita_varasto = 20;
	private static int bits1 = 0;
	private static int bits2 = 0;
	private static string lisenssikoodi = "";
	
	private static MainForm mainform = null;
	
    System.ComponentModel.IContainer components;
	
	private System.Windows.Forms.Button button_sulje;
	private System.Windows.Forms.Label label_lisenssikoodi;
	private System.Windows.Forms.TextBox textBox_lisenssikoodi;
	private System.Windows.Forms.Button button_lisenssilomake_vaihda;

    /// <summary>
    /// Lisenssin vaihtolomake; pääikkunan otsikko päivittyy, kun kelvollinen koodi otetaan käyttöön.
    /// </summary>
    public LicenseForm()
    {
        InitializeComponent();
        paivitaTekstit();
        mainform = MainForm.Instance;
        textBox_lisenssikoodi.Text = lisenssikoodi;
    }

    private void paivitaTekstit()
    {
        Text = Translator.Translate("Lisenssinhallinta", "form_otsikko");
		label_lisenssikoodi.Text = Translator.Translate("Lisenssinhallinta", "label_lisenssi");
		button_lisenssilomake_vaihda.Text = Translator.Translate("Lisenssinhallinta", "button_vaihda");
		button_sulje.Text = Translator.Translate("Lisenssinhallinta", "button_sulje");
    }

    /// <summary>
    /// Luetaan lisenssikoodi tiedostosta ja päivitetäänkö ohjelman toiminnallisuutta sen
    /// mukaan
    /// </summary>
    public static bool CheckLicense()
    {
		if (!System.IO.File.Exists("code.lf"))
			return false;
		
		if (!lueLisenssi())
		{
			MessageBoxEx mb = ServiceFactory.CreateMessageBox();
			mb.Caption = Translator.Translate("Lisenssinhallinta", "luku_virhe_otsikko");
			mb.Text =  Translator.Translate("Lisenssinhallinta", "luku_virhe");
			mb.Show();
			
            return true;
		}
		
		if (lisenssikoodi.Length == 0)
			return true;
		
		if (!ValidateLicense(lisenssikoodi, true))
		{
			if (lisenssikoodi.Length == 31 && lisenssikoodi.Substring(22, 9) != "0000-0000")
			{
				MessageBoxEx mb = ServiceFactory.CreateMessageBox();
				mb.Caption = Translator.Translate("Lisenssinhallinta", "vaara_lisenssi_otsikko");
				mb.Text =  Translator.Translate("Lisenssinhallinta", "vaara_lisenssi");
				mb.Show();
			}
			return true;
		}
		
		// aseta kieli
        Translator.CurrentLanguage = oletuskieli;
		
		return true;
    }
    

    /// <summary>
    /// tulkitaan annettu lisenssi
    /// </summary>
    /// <param name="lisenssi">Koodattu lisenssikoodi</param>
	/// <param name="tallenna"></param>
    public static bool ValidateLicense(string lisenssi, bool tallenna)
    {
        bool success = true;

        if (lisenssi == null || lisenssi.Length != 31)
        {
            return false;
        }

        string data = lisenssi.Substring(0, 11);
        string key = lisenssi.Substring(12, 9);

		string tarkiste = lisenssi.Substring(22, 9);
		
        MD5 md5Hasher = MD5.Create();
	
        // Convert the input string to a byte array and compute the hash.
        byte[] hash = md5Hasher.ComputeHash(System.Text.Encoding.Default.GetBytes(data));
        byte[] hash2 = md5Hasher.ComputeHash(System.Text.Encoding.Default.GetBytes(key));
		
		System.Text.StringBuilder s = new System.Text.StringBuilder();
		System.Text.StringBuilder s2 = new System.Text.StringBuilder();
        
        // Loop through each byte of the hashed data 
        // and format each one as a hexadecimal string.
        for (int i = 0; i < hash.Length; i++)
		{
            s.Append(hash[i].ToString("x2"));
            s2.Append(hash2[i].ToString("x2"));
        }
		
		string ss = s.ToString();
		string ss2 = s2.ToString();
		
		if (tarkiste[0] != ss[11] || tarkiste[1] != ss[29] || tarkiste[2] != ss[4] || tarkiste[3] != ss[5] || tarkiste[5] != ss2[18] || tarkiste[6] != ss2[19] || tarkiste[7] != ss2[4] || tarkiste[8] != ss2[1])
		{
			success = false;
		}
		
        int cur;
		
		int cur_toimipisteet = 0;
		int cur_toimiala = 0;
		int cur_oletuskieli = 0;
		
        bool cur_salli_ajanvaraus = false;
        bool cur_salli_asiakaskortisto = false;
        bool cur_salli_varastonhallinta = false;
		bool cur_salli_online = false;
        bool cur_salli_laskutus = false;
		
		int cur_bits1 = 0;
		int cur_bits2 = 0;
		
		if (data[0] == '0') cur_salli_online = false;
		else if (data[0] == '1') cur_salli_online = true;
		else
		{
			return false;
		}
		
		try
		{
			cur = Convert.ToInt32(data.Substring(1, 1));
			if (cur >= 1 && cur <= 9) cur_toimipisteet = cur; 
			else return false;

			cur = Convert.ToInt32(data.Substring(2, 1));
			if (cur >= 0 && cur <= 6) cur_toimiala = cur; 
			else return false;

			cur = Convert.ToInt32(data.Substring(3, 1));
			if (cur >= 0 && cur <= 6) cur_oletuskieli = cur; 
			else return false;
		}
		catch (FormatException)
		{
			return false;
		}

		if (data[4] == '0') cur_salli_ajanvaraus = false;
		else if (data[4] == '1') cur_salli_ajanvaraus = true;
		else return false;

		if (data[6] == '0') cur_salli_asiakaskortisto = false;
		else if (data[6] == '1') cur_salli_asiakaskortisto = true;
		else return false;

		if (data[7] == '0') cur_salli_varastonhallinta = false;
		else if (data[7] == '1') cur_salli_varastonhallinta = true;
		else return false;

		if (data[8] == '0') cur_salli_laskutus = false;
		else if (data[8] == '1') cur_salli_laskutus = true;
		else return false;
		
		if (data[9] >= '0' && data[9] <= '9') cur_bits1 = data[9] - '0';
		else if (data[9] >= 'a' && data[9] <= 'z') cur_bits1 = data[9] - 'a' + 10;
		else if (data[9] >= 'A' && data[9] <= 'Z') cur_bits1 = data[9] - 'A' + 36;
		
		if (data[10] >= '0' && data[10] <= '9') cur_bits2 = data[10] - '0';
		else if (data[10] >= 'a' && data[10] <= 'z') cur_bits2 = data[10] - 'a' + 10;
		else if (data[10] >= 'A' && data[10] <= 'Z') cur_bits2 = data[10] - 'A' + 36;
		
        if (tallenna)
        {
            if (!success)
                return false;

			toimiala = cur_toimiala;
			salli_online = cur_salli_online;
            toimipisteet = cur_toimipisteet;
            oletuskieli = cur_oletuskieli;
            salli_ajanvaraus = cur_salli_ajanvaraus;
            salli_asiakaskortisto = cur_salli_asiakaskortisto;
            salli_varastonhallinta = cur_salli_varastonhallinta;
            salli_toimipisteiden_muokkaus = true;
            salli_laskutus = cur_salli_laskutus;
			
			bits1 = cur_bits1;
			bits2 = cur_bits2;

            demo = false;
			if (mainform != null)
				mainform.PaivitaOtsikko(true);
        }    	
		
        return success;
    }


	/// <summary>
	/// Tallennetaan lisenssikoodi tiedostoon
	/// </summary>
    public static bool SaveLicense()
    {
        bool success = true;

        string fileName = "code.lf";
        try
        {
            StreamWriter sw = new StreamWriter(fileName);
            sw.WriteLine(lisenssikoodi);
            sw.Close();
        }
        catch (Exception)
        {
            success = false;
        }
		
		return success;
    }



	/// <summary>
	/// Yritetään lukea lisenssikoodi ohjelman paikallistiedostosta (code.lf)
	/// </summary>
	/// <returns>True, jos koodi oli saatavissa tiedostosta ja False, jos ei</returns>
    private static bool lueLisenssi()
    {
        string fileName = "code.lf";

        string code;
		bool errors = false;
        try
        {
            StreamReader sr = new StreamReader(fileName);
            string s = sr.ReadLine();
			code = s;

            if (s != null)
			{
                lisenssikoodi = code;
			}
            else
			{
				errors = true;
			}

            sr.Close();
        }
        catch (Exception)
        {
            errors = true;
        }

        return !errors;
    }





    void Button_lisenssilomake_vaihdaClick(object sender, System.EventArgs e)
    {
        if (!ValidateLicense(textBox_lisenssikoodi.Text.Trim(), true))
        {
        	MessageBoxEx mb = ServiceFactory.CreateMessageBox();
			mb.Caption = Translator.Translate("Lisenssinhallinta", "vaara_uusi_lisenssi_otsikko");
			mb.Text =  Translator.Translate("Lisenssinhallinta", "vaara_uusi_lisenssi");
			mb.Show();

            return;
        }

        lisenssikoodi = textBox_lisenssikoodi.Text.Trim();

        if (!SaveLicense())
        {
        	MessageBoxEx mb = ServiceFactory.CreateMessageBox();
				mb.Caption = Translator.Translate("Lisenssinhallinta", "tallennus_virhe_otsikko");
				mb.Text =  Translator.Translate("Lisenssinhallinta", "tallennus_virhe");
				mb.Show();
			return;
        }

		MessageBoxEx mb2 = ServiceFactory.CreateMessageBox();
			mb2.Caption = Translator.Translate("Lisenssinhallinta", "onnistui_otsikko");
			mb2.Text =  Translator.Translate("Lisenssinhallinta", "onnistui");
			mb2.Show();		
    }

    void Button_suljeClick(object sender, System.EventArgs e)
    {
        Close();
    }


	public static bool IsDemo
	{
		get { return demo; }
	}

	public static int BranchCount
	{
		get { return toimipisteet; }
	}

	public static bool AllowBranchEditing
	{
		get { return salli_toimipisteiden_muokkaus; }
	}

	public static bool AllowStockManagement
	{
		get { return salli_varastonhallinta; }
	}

	public static bool AllowCustomerRegister
	{
		get { return salli_asiakaskortisto; }
	}

	public static bool AllowAppointments
	{
		get { return salli_ajanvaraus; }
	}

	public static bool AllowOnline
	{
		get { return salli_online; }
		set { salli_online = value; }
	}

	public static bool AllowInvoicing
	{
		get { return salli_laskutus; }
	}

	public static int BusinessType
	{
		get { return toimiala; }
		set { toimiala = value; }
	}

	public static int DefaultLanguage
	{
		get { return oletuskieli; }
	}

	public static int DemoAppointmentLimit
	{
		get { return demo_rajoita_varaukset; }
	}

	public static int DemoCustomerLimit
	{
		get { return demo_rajoita_asiakkaat; }
	}

	public static int DemoVisitLimit
	{
		get { return demo_rajoita_kaynnit; }
	}

	public static int DemoStockLimit
	{
		get { return demo_rajoita_varasto; }
	}

	public static string LicenseCode
	{
		get { return lisenssikoodi; }
		set { lisenssikoodi = value; }
	}
	
	public static bool IsEnterpriseType
	{
		get { return toimiala == 3 || toimiala == 4 || toimiala == 5; }
	}
	
	public static bool IsExtendedType
	{
		get { return toimiala == 1 || toimiala == 3 || toimiala == 4 || toimiala == 5; }
	}

    public static bool UsesBusinessTypeRules
	{
		get {
            if (Brivavik2011) {
                return (toimiala == 3 || toimiala == 4 || toimiala == 5);
            }
            else
                 return true;
        } 
	}
	
	public static int BusinessGroup
	{
		get { if (toimiala == 3) return 1; else if (toimiala == 4 || toimiala == 5) return 2; else return 0; }
	}
	

	public static bool Option1Enabled
	{
		get { return ((bits1 & 1) != 0); }
	}
	public static bool Option2Enabled
	{
		get { return ((bits1 & 2) != 0); }
	}
	public static bool Option3Enabled
	{
		get { return ((bits1 & 4) != 0); }
	}
	public static bool Option4Enabled
	{
		get { return ((bits1 & 8) != 0); }
	}
	public static bool Option5Enabled
	{
		get { return ((bits1 & 16) != 0); }
	}
	
	public static bool Brivavik2011
	{
		get { return ((bits2 & 1) != 0); }
	}
	public static bool SalliPoistettujenNaytto
	{
		get { return ((bits2 & 2) != 0); }
	}
	public static bool SalliKonekTiliotePankista
	{
		get { if (IsDemo) return false; return ((bits2 & 4) != 0); }
	}
	public static bool SalliKonekTilioteTiedostosta
	{
		get { return ((bits2 & 4) != 0); }
	}

	public static bool AllowExtendedAccess
	{
		get { if (!Option4Enabled) return Brivavik2011; return true; }
	}
	public static bool AllowBackupAccess
	{
		get { if (!Option4Enabled) return Brivavik2011; return true; }
	}
	public static bool AllowFeatureAccess
	{
		get { if (Option4Enabled || Brivavik2011) return Option1Enabled; return false; }
	}
	public static bool AllowTrialAccess
	{
		get { if (!Option4Enabled) return Brivavik2011; return true; }
	}
	public static bool AllowReportAccess
	{
		get { if (!Option4Enabled) return Brivavik2011; return true; }
	}
	public static bool AllowArchiveAccess
	{
		get { if (!Option4Enabled) return Brivavik2011; return true; }
	}
	public static bool AllowExportAccess
	{
		get { if (!Option4Enabled) return Brivavik2011; return true; }
	}
	public static bool AllowImportAccess
	{
		get { if (!Option4Enabled) return Brivavik2011; return true; }
	}
	public static bool AllowPrintAccess
	{
		get { if (!Option4Enabled) return Brivavik2011; return true; }
	}
	
	public static bool SalliViestinta
	{
		get { return false; }
	}
	
	public static bool SalliMuistio
	{
		get { return Brivavik2011; }
	}
	public static bool SalliKelaLaskutus
	{
		get { if (IsDemo) return false; 
			if (Option4Enabled || Brivavik2011) return BusinessType == 4;
			return false;
			}
	}
	public static bool SalliEtayhteys
	{
		get { return true; }
	}
	
	public static bool SalliLaskunSahkopostitus
	{
		get { return Brivavik2011; }
	}
	
	public static bool SalliMassaPostitus
	{
		get { return Brivavik2011; }
	}
	
	
	
	protected override void Dispose(bool disposing)
	{
		if(disposing && components != null)
		{
			components.Dispose();
		}
		base.Dispose(disposing);
	}
	void InitializeComponent()
	{
		System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(LicenseForm));
textBox_lisenssikoodi = new System.Windows.Forms.TextBox();
label_lisenssikoodi = new System.Windows.Forms.Label();
button_lisenssilomake_vaihda = new System.Windows.Forms.Button();
button_sulje = new System.Windows.Forms.Button();
SuspendLayout();

// textBox_lisenssikoodi

this.textBox_lisenssikoodi.Location = new System.Drawing.Point(54, 27);
this.textBox_lisenssikoodi.Name = "textBox_lisenssikoodi";
this.textBox_lisenssikoodi.Size = new System.Drawing.Size(297, 20);
this.textBox_lisenssikoodi.TabIndex = 1;

// label_lisenssikoodi

this.label_lisenssikoodi.Location = new System.Drawing.Point(54, 9);
this.label_lisenssikoodi.Name = "label_lisenssikoodi";
this.label_lisenssikoodi.Size = new System.Drawing.Size(297, 15);
this.label_lisenssikoodi.TabIndex = 3;
this.label_lisenssikoodi.Text = "Lisenssikoodi";

// button_lisenssilomake_vaihda

this.button_lisenssilomake_vaihda.BackColor = System.Drawing.Color.Lime;
this.button_lisenssilomake_vaihda.Location = new System.Drawing.Point(129, 63);
this.button_lisenssilomake_vaihda.Name = "button_lisenssilomake_vaihda";
this.button_lisenssilomake_vaihda.Size = new System.Drawing.Size(145, 23);
this.button_lisenssilomake_vaihda.TabIndex = 12;
this.button_lisenssilomake_vaihda.Text = "Vaihda lisenssiä";
this.button_lisenssilomake_vaihda.UseVisualStyleBackColor = false;
this.button_lisenssilomake_vaihda.Click += new System.EventHandler(this.Button_lisenssilomake_vaihdaClick);

// button_sulje

this.button_sulje.BackColor = System.Drawing.Color.RoyalBlue;
this.button_sulje.Location = new System.Drawing.Point(280, 63);
this.button_sulje.Name = "button_sulje";
this.button_sulje.Size = new System.Drawing.Size(71, 23);
this.button_sulje.TabIndex = 13;
this.button_sulje.Text = "_Sulje";
this.button_sulje.UseVisualStyleBackColor = false;
this.button_sulje.Click += new System.EventHandler(this.Button_suljeClick);

AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
ClientSize = new System.Drawing.Size(410, 103);
this.Controls.Add(this.button_sulje);
this.Controls.Add(this.button_lisenssilomake_vaihda);
this.Controls.Add(this.label_lisenssikoodi);
this.Controls.Add(this.textBox_lisenssikoodi);
this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
MaximizeBox = false;
MinimizeBox = false;
this.Name = "Lisenssinhallinta";
StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
this.Text = "Licence updater";
this.ResumeLayout(false);
this.PerformLayout();
	}
}
