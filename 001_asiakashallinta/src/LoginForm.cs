/*
 * Windows Forms login dialog that checks the entered user ID and password in two steps: first
 * against the alternate credentials in Settings, then, when the security level permits employee
 * login, against the employee repository. A successful login shows a message, then either starts
 * bookkeeping or marks the employee logged in through ServiceFactory, sets kirjauduttu and closes
 * the form. While login is still required and kirjauduttu is false, the FormClosing handler
 * cancels every close, so each success path sets the flag before calling Close(). All visible
 * texts come from Translator under the "Kirjautumislomake" section.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using log4net;
using asiakashallinta;

/// <summary>
/// Kirjautumiselomakkeen luokka. Luo kirjautumisikkunan.
/// 
/// Lomake kysyy kayttajatunnuksen ja salasanan,
/// jotka tarkastetaan olioon kirjautumisolio tietokantaa vasten. 
/// </summary>
public class LoginForm
	: System.Windows.Forms.Form
{
	/// <summary>
	/// Used only to log exceptions raised during the employee login.
	/// </summary>
	private static readonly ILog log = log4net.LogManager.GetLogger(typeof(LoginForm));


	/// <summary>
	/// Hides the inherited Form.ParentForm and is assigned nowhere in this class, so whoever opens
	/// the form must set it before Nappula_suljeClick reaches ParentForm.Close().
	/// </summary>
	public new MainForm ParentForm;
	/// <summary>
	/// Set to true just before each successful Close(); KirjautumislomakeFormClosing reads it to
	/// let the close through.
	/// </summary>
	private bool kirjauduttu = false;

	private System.ComponentModel.IContainer components;
	private Button nappula_sulje;
	private TextBox boxi_kayttajatunnus;
	private Button nappula_kirjaudu;
	private TextBox boxi_salasana;
	private Label label_salasana;
	private Label label_kayttajatunnus;
	private Label label_kirjautuminen;

    /// <summary>
    /// These message texts are translated once by the field initializers, which run before the
    /// constructor body.
    /// </summary>
    public string FailureCaption = Translator.Translate("Kirjautumislomake", "eitasmaa_otsikko");
    public string FailureText = Translator.Translate("Kirjautumislomake", "eitasmaa");
    public string SuccessCaption = Translator.Translate("Kirjautumislomake", "onnistui_otsikko");
    public string SuccessText = Translator.Translate("Kirjautumislomake", "onnistui");
    /// <summary>
    /// Prefix for the employee success message, which is built as prefix + tyontekija.ToString() +
    /// ".".
    /// </summary>
    public string onnistui_tekija = Translator.Translate("Kirjautumislomake", "onnistui_tyontekija");

	
	public LoginForm()
	{
		InitializeComponent();
        // Must run after InitializeComponent, because it overwrites the "_"-prefixed designer
        // placeholder texts on controls that must already exist.
        paivitaTekstit();
        
	}

    /// <summary>
    /// Päivittää lomakkeen tekstit valitulla kielellä.
    /// </summary>
    private void paivitaTekstit()
    {
        this.Text = Translator.Translate("Kirjautumislomake", "form_otsikko");
        label_kirjautuminen.Text = Translator.Translate("Kirjautumislomake", "label_otsikko");
        label_kayttajatunnus.Text = Translator.Translate("Kirjautumislomake", "label_kayttajatunnus");
        label_salasana.Text = Translator.Translate("Kirjautumislomake", "label_salasana");
        nappula_kirjaudu.Text = Translator.Translate("Kirjautumislomake", "button_kirjaudu");
        nappula_sulje.Text = Translator.Translate("Kirjautumislomake", "button_sulje");
    }

    /// <summary>
    /// Tapahtuu, kun lomake suljetaan.
    ///
    /// Jos käyttäjä sulkee lomakkeen ennen kuin se on onnistuneesti kirjautunut sisään,
    /// sulkeminen perutaan. 
    /// </summary>
    private void KirjautumislomakeFormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
    {
        // && binds tighter than ||, so the close is cancelled only when not logged in and either
        // the level is KORKEA outside demo mode, or the level is below KORKEA with employee login
        // enabled, no employee logged in and not demo.
        if (!kirjauduttu && (Settings.SecurityLevel == Settings.LicenseSeats.KORKEA &&
                !LicenseForm.IsDemo || 

            Settings.SecurityLevel < Settings.LicenseSeats.KORKEA &&
                Settings.Turv_tyontekijan_kirjautuminen && 
                ServiceFactory.KirjautunutTyontekija == null && 
                !LicenseForm.IsDemo))
        {
            e.Cancel = true;
        }
    }


    /// <summary>
    /// Tapahtuu, kun nappula_kirjaudu on painettu.
    /// 
    /// Tarkastaa, onnistuuko kirjautuminen käyttäjän asettamilla
    /// kayttäjätunnuksella ja salasanalla. Jos kirjautuminen onnistuu,
    /// käynnistää kirjanpidon ja sulkee itsensä.
    /// </summary>
    void Nappula_kirjauduClick(object sender, System.EventArgs e)
    {
        // String.CompareTo is culture-sensitive, so the match below requires both boxes to compare
        // equal under the current culture.
        String hashittava = Settings.AltPassword;
        String kayttajatunnus = Settings.AltUserId;

        // This check runs first at every security level, before any repository lookup.
        if (boxi_salasana.Text.CompareTo(hashittava) == 0 && 
			boxi_kayttajatunnus.Text.CompareTo(kayttajatunnus) == 0)
        {
            //onnistui
			Utils.MessageBoxExLib.MessageBoxEx popOna = ServiceFactory.CreateMessageBox();
			popOna.Caption = SuccessCaption;
			popOna.Text = SuccessText;
			popOna.Show();

            // kirjauduttu must be set before Close(), otherwise FormClosing would cancel it.
            ServiceFactory.AloitaKirjanpito();
            kirjauduttu = true;
            this.Close();
        }
        else
        {
			// The employee lookup runs only at levels other than KORKEA with employee login
			// enabled; otherwise a mismatch is simply a failure.
			if (Settings.SecurityLevel != Settings.LicenseSeats.KORKEA && Settings.Turv_tyontekijan_kirjautuminen)
			{
				try
				{
					EmployeeRepository ak = ServiceFactory.GetEmployeeRepository();
					// The typed password passes through kryptaaSalasana before the lookup, and a
					// null result means no match.
					Tyontekija tyontekija = ak.kirjauduSisaan(boxi_kayttajatunnus.Text, AppUtilities.kryptaaSalasana(boxi_salasana.Text));
					if (tyontekija == null)
					{
						//ei onnistu

						Utils.MessageBoxExLib.MessageBoxEx popEi = ServiceFactory.CreateMessageBox();

						popEi.Caption = FailureCaption;
						popEi.Text = FailureText;
						popEi.Show();

						boxi_salasana.Text = "";
						boxi_kayttajatunnus.Text = "";
					}
					else
					{
						ServiceFactory.KirjautunutTyontekija = tyontekija;

						Utils.MessageBoxExLib.MessageBoxEx popOno = ServiceFactory.CreateMessageBox();

						popOno.Caption = SuccessCaption;
						popOno.Text = onnistui_tekija + tyontekija.ToString() + ".";
						popOno.Show();


						//Jos ollaan tyontekija tasolla, niin aloitetaan kirjanpito...
						if (Settings.SecurityLevel == Settings.LicenseSeats.RAJOITETTU)
						{
							ServiceFactory.AloitaKirjanpito();
						}
						else
						{
							ServiceFactory.asetaTyontekijaKirjautuneeksi();
						}
						kirjauduttu = true;
						this.Close();
					}
				}
				catch (Exception en)
				{
					// Any exception in the lookup path is logged and shown in a Huomiolomake, and
					// this path does not close the form.
					log.Error(en.ToString());

					Huomiolomake lomake = new Huomiolomake(en);

					lomake.ShowDialog();
				}

			}
			else
			{
				//ei onnistu

				Utils.MessageBoxExLib.MessageBoxEx popEi = ServiceFactory.CreateMessageBox();
				popEi.Caption = FailureCaption;
				popEi.Text = FailureText;
				popEi.Show();

				boxi_salasana.Text = "";
				boxi_kayttajatunnus.Text = "";
			}
        }
    }

    /// <summary>
    /// Tapahtuu, kun nappula_sulje painetaan.
    /// 
    /// Jos kirjautuminen on vielä pakollinen, suljetaan pääikkuna.
    /// Muuten suljetaan vain tämä lomake.
    /// </summary>
	void Nappula_suljeClick(object sender, System.EventArgs e)
	{
        // When login is still required, closing this form alone would be cancelled by FormClosing,
        // so the main form is closed instead.
        if (Settings.SecurityLevel == Settings.LicenseSeats.KORKEA &&
                !LicenseForm.IsDemo ||

            Settings.SecurityLevel < Settings.LicenseSeats.KORKEA &&
                Settings.Turv_tyontekijan_kirjautuminen &&
                ServiceFactory.KirjautunutTyontekija == null)
        {
            ParentForm.Close();
        }
        else
        {
            this.Close();
            //Palataan takaisin kayttoliittymaan
        }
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
	/// AcceptButton makes Enter trigger the login, and the tab order runs user ID, password, then
	/// the login button.
	/// </summary>
	private void InitializeComponent()
	{
		System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(LoginForm));
		this.label_kirjautuminen = new Label();
		this.label_kayttajatunnus = new Label();
		this.boxi_kayttajatunnus = new TextBox();
		this.label_salasana = new Label();
		this.nappula_kirjaudu = new Button();
		this.boxi_salasana = new TextBox();
		this.nappula_sulje = new Button();
		this.SuspendLayout();
		// 
		// label_kirjautuminen
		// 
		this.label_kirjautuminen.Font = new Font("Tahoma", 9F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.label_kirjautuminen.Location = new Point(12, 9);
		this.label_kirjautuminen.Name = "label_kirjautuminen";
		this.label_kirjautuminen.Size = new Size(233, 18);
		this.label_kirjautuminen.TabIndex = 0;
		this.label_kirjautuminen.Text = "_Pääkäyttäjän sisäänkirjautuminen";
		// 
		// label_kayttajatunnus
		// 
		this.label_kayttajatunnus.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
		this.label_kayttajatunnus.ImeMode = ImeMode.NoControl;
		this.label_kayttajatunnus.Location = new Point(39, 38);
		this.label_kayttajatunnus.Name = "label_kayttajatunnus";
		this.label_kayttajatunnus.Size = new Size(106, 17);
		this.label_kayttajatunnus.TabIndex = 40;
		this.label_kayttajatunnus.Text = "_Käyttäjätunnus:";
		// 
		// boxi_kayttajatunnus
		// 
		this.boxi_kayttajatunnus.Location = new Point(39, 58);
		this.boxi_kayttajatunnus.MaxLength = 45;
		this.boxi_kayttajatunnus.Name = "boxi_kayttajatunnus";
		this.boxi_kayttajatunnus.Size = new Size(171, 20);
		this.boxi_kayttajatunnus.TabIndex = 1;
		// 
		// label_salasana
		// 
		this.label_salasana.Font = new Font("Tahoma", 8.25F, FontStyle.Bold);
		this.label_salasana.ImeMode = ImeMode.NoControl;
		this.label_salasana.Location = new Point(39, 88);
		this.label_salasana.Name = "label_salasana";
		this.label_salasana.Size = new Size(106, 17);
		this.label_salasana.TabIndex = 42;
		this.label_salasana.Text = "_Salasana:";
		// 
		// nappula_kirjaudu
		// 
		this.nappula_kirjaudu.BackColor = Color.Lime;
		this.nappula_kirjaudu.FlatAppearance.BorderColor = Color.White;
		this.nappula_kirjaudu.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.nappula_kirjaudu.ImeMode = ImeMode.NoControl;
		this.nappula_kirjaudu.Location = new Point(111, 148);
		this.nappula_kirjaudu.Name = "nappula_kirjaudu";
		this.nappula_kirjaudu.Size = new Size(99, 31);
		this.nappula_kirjaudu.TabIndex = 3;
		this.nappula_kirjaudu.Text = "_Kirjaudu";
		this.nappula_kirjaudu.UseVisualStyleBackColor = false;
		this.nappula_kirjaudu.Click += new EventHandler(this.Nappula_kirjauduClick);
		// 
		// boxi_salasana
		// 
		this.boxi_salasana.Location = new Point(39, 108);
		this.boxi_salasana.Name = "boxi_salasana";
		this.boxi_salasana.PasswordChar = '*';
		this.boxi_salasana.Size = new Size(171, 20);
		this.boxi_salasana.TabIndex = 2;
		// 
		// nappula_sulje
		// 
		this.nappula_sulje.BackColor = Color.Red;
		this.nappula_sulje.FlatAppearance.BorderColor = Color.White;
		this.nappula_sulje.Font = new Font("Tahoma", 9.75F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.nappula_sulje.ImeMode = ImeMode.NoControl;
		this.nappula_sulje.Location = new Point(39, 148);
		this.nappula_sulje.Name = "nappula_sulje";
		this.nappula_sulje.Size = new Size(57, 31);
		this.nappula_sulje.TabIndex = 43;
		this.nappula_sulje.Text = "_Sulje";
		this.nappula_sulje.UseVisualStyleBackColor = false;
		this.nappula_sulje.Click += new EventHandler(this.Nappula_suljeClick);
		// 
		// Kirjautumislomake
		// 
		this.AcceptButton = this.nappula_kirjaudu;
		this.AutoScaleDimensions = new SizeF(6F, 13F);
		this.AutoScaleMode = AutoScaleMode.Font;
		this.ClientSize = new Size(257, 191);
		this.Controls.Add(this.nappula_sulje);
		this.Controls.Add(this.boxi_salasana);
		this.Controls.Add(this.nappula_kirjaudu);
		this.Controls.Add(this.label_salasana);
		this.Controls.Add(this.boxi_kayttajatunnus);
		this.Controls.Add(this.label_kayttajatunnus);
		this.Controls.Add(this.label_kirjautuminen);
		this.FormBorderStyle = FormBorderStyle.FixedSingle;
		this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
		this.MaximizeBox = false;
		this.MinimizeBox = false;
		this.Name = "Kirjautumislomake";
		this.StartPosition = FormStartPosition.CenterScreen;
		this.Text = "Kirjautumislomake";
		this.FormClosing += new FormClosingEventHandler(this.KirjautumislomakeFormClosing);
		this.ResumeLayout(false);
		this.PerformLayout();
	}
}
