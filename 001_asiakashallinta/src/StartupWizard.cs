/// <summary>
/// Walks the user through first-run setup one field per page, with the page index kohta running
/// from 0 to 13. The fields start as copies of the current Settings and LicenseForm values, and
/// only pressing Next on page 13 writes them back, saves them and closes the form. Each Next or
/// Previous click runs the same sequence: tarkistaKohta validates the visible page, tallennaKohta
/// copies its control into the matching field, kohta moves, and naytaKohta redraws the controls for
/// the new page. The license value decides which pages are skipped: an empty code jumps to the end,
/// and a code not starting with '1' skips the database pages 6–9.
/// </summary>
public class StartupWizard : System.Windows.Forms.Form
{
    #region kentät

    /// <summary>
    /// Current page index, 0 to 13. naytaKohta, tarkistaKohta and tallennaKohta all switch on it,
    /// so a new page needs a case in each of them and matching skip rules in seuraava and
    /// edellinen.
    /// </summary>
    int kohta = 0;

    /// <summary>
    /// Working copies taken when the form is built. Closing the form any way other than finishing
    /// page 13 leaves Settings and the license untouched, because only seuraava assigns them back.
    /// </summary>
    int temp_kieli = Settings.Language;
    int temp_suojaustaso = Settings.SecurityLevel;
    string temp_db_osoite = Settings.Server;
    string temp_db_db = Settings.Database;
    string temp_db_user = Settings.UserId;
    string temp_db_pass = Settings.Password;
    string temp_paakayttaja = Settings.AltUserId;
    string temp_paasalasana = Settings.AltPassword;
    string temp_lisenssi = LicenseForm.LicenseCode;
    string temp_ynimi = Settings.CompanyName;
    string temp_ytunnus = Settings.CompanyBusinessId;
    string temp_yemail = Settings.CompanyEmail;
    string temp_tilinro = Settings.Account1Number;
    private System.ComponentModel.IContainer components;
    private System.Windows.Forms.PictureBox pictureBox1;
    private System.Windows.Forms.TextBox textBox2;
    private System.Windows.Forms.ComboBox comboBox1;
    private System.Windows.Forms.Button button_edellinen;
    private System.Windows.Forms.Button button_seuraava;
    private System.Windows.Forms.Label label_otsikko;
    private System.Windows.Forms.TextBox textBox1;
    private System.Windows.Forms.Label label_kuvaus;

    #endregion

    #region konstruktorit ja initit

    public StartupWizard()
    {
        // Must run first: paivitaTekstit and naytaKohta use the controls created here.
        InitializeComponent();
        paivitaTekstit();
        // The wizard opens on page 0, which has no previous page.
        button_edellinen.Enabled = false;
        // Builds page 0, the language list. Selecting the stored language there also fires
        // ComboBox1SelectedIndexChanged.
        naytaKohta();
    }

    #endregion

    #region yksityiset

    private static log4net.ILog log = log4net.LogManager.GetLogger(
        typeof(StartupWizard));

    /// <summary>
    /// Sets the form title and both button captions in Translator's current language.
    /// ComboBox1SelectedIndexChanged calls it again, so the captions follow a language change.
    /// </summary>
    private void paivitaTekstit()
    {
        Text = Translator.Translate("Aloituswizard", "form_otsikko");
        button_seuraava.Text = Translator.Translate("Aloituswizard", "button_seuraava");
        button_edellinen.Text = Translator.Translate("Aloituswizard", "button_edellinen");
    }

    private void naytaKohta()
    {
        // Every case sets the visibility of all three inputs and the masking of textBox1. These
        // controls are shared by all pages, so a page that left any of them unset would inherit
        // the previous page's state.
        switch (kohta)
        {
            case 0:
                comboBox1.Visible = true;
                textBox1.Visible = false;
                textBox2.Visible = false;
                textBox1.UseSystemPasswordChar = false;
                label_kuvaus.Text = Translator.Translate("Aloituswizard", "kieli_kuvaus");
                label_otsikko.Text = Translator.Translate("Aloituswizard", "kieli_otsikko");
                // The counter i counts only Language-type entries, so combo index n matches the
                // n-th such entry. The handler relies on that same order to map the index back to
                // an Id. If no entry matches temp_kieli, nothing is selected.
                comboBox1.Items.Clear();
                int i = 0;
                foreach (Translator ki in Translator.Languages)
                {
                    if (ki.Type == (int)Translator.TranslationType.Language)
                    {
                        comboBox1.Items.Add(ki.Name);
                        if (ki.Id == temp_kieli)
                        {
                            // Setting SelectedIndex raises SelectedIndexChanged. With kohta at 0,
                            // that handler applies this language to Translator and refreshes the
                            // texts.
                            comboBox1.SelectedIndex = i;
                        }
                        ++i;
                    }
                }
                break;
            case 1:
                comboBox1.Visible = false;
                textBox1.Visible = true;
                textBox2.Visible = false;
                textBox1.UseSystemPasswordChar = false;
                label_kuvaus.Text = Translator.Translate("Aloituswizard", "lisenssi_kuvaus");
                label_otsikko.Text = Translator.Translate("Aloituswizard", "lisenssi_otsikko");
                // Refills the box from the working copy, so revisiting a page shows what was typed
                // before.
                textBox1.Text = temp_lisenssi;
                break;
            case 2:
                comboBox1.Visible = false;
                textBox1.Visible = true;
                textBox2.Visible = false;
                textBox1.UseSystemPasswordChar = false;
                label_kuvaus.Text = Translator.Translate("Aloituswizard", "ynimi_kuvaus");
                label_otsikko.Text = Translator.Translate("Aloituswizard", "ynimi_otsikko");
                textBox1.Text = temp_ynimi;
                break;
            case 3:
                comboBox1.Visible = false;
                textBox1.Visible = true;
                textBox2.Visible = false;
                textBox1.UseSystemPasswordChar = false;
                label_kuvaus.Text = Translator.Translate("Aloituswizard", "ytunnus_kuvaus");
                label_otsikko.Text = Translator.Translate("Aloituswizard", "ytunnus_otsikko");
                textBox1.Text = temp_ytunnus;
                break;
            case 4:
                comboBox1.Visible = false;
                textBox1.Visible = true;
                textBox2.Visible = false;
                textBox1.UseSystemPasswordChar = false;
                label_kuvaus.Text = Translator.Translate("Aloituswizard", "yemail_kuvaus");
                label_otsikko.Text = Translator.Translate("Aloituswizard", "yemail_otsikko");
                textBox1.Text = temp_yemail;
                break;
            case 5:
                comboBox1.Visible = false;
                textBox1.Visible = true;
                textBox2.Visible = false;
                textBox1.UseSystemPasswordChar = false;
                label_kuvaus.Text = Translator.Translate("Aloituswizard", "tilinro_kuvaus");
                label_otsikko.Text = Translator.Translate("Aloituswizard", "tilinro_otsikko");
                textBox1.Text = temp_tilinro;
                break;
            case 6:
                comboBox1.Visible = false;
                textBox1.Visible = true;
                textBox2.Visible = false;
                textBox1.UseSystemPasswordChar = false;
                label_kuvaus.Text = Translator.Translate("Aloituswizard", "db_osoite_kuvaus");
                label_otsikko.Text = Translator.Translate("Aloituswizard", "db_osoite_otsikko");
                textBox1.Text = temp_db_osoite;
                break;
            case 7:
                comboBox1.Visible = false;
                textBox1.Visible = true;
                textBox2.Visible = false;
                textBox1.UseSystemPasswordChar = false;
                label_kuvaus.Text = Translator.Translate("Aloituswizard", "db_db_kuvaus");
                label_otsikko.Text = Translator.Translate("Aloituswizard", "db_db_otsikko");
                textBox1.Text = temp_db_db;
                break;
            case 8:
                comboBox1.Visible = false;
                textBox1.Visible = true;
                textBox2.Visible = false;
                textBox1.UseSystemPasswordChar = false;
                label_kuvaus.Text = Translator.Translate("Aloituswizard", "db_kayttaja_kuvaus");
                label_otsikko.Text = Translator.Translate("Aloituswizard", "db_kayttaja_otsikko");
                textBox1.Text = temp_db_user;
                break;
            case 9:
                comboBox1.Visible = false;
                textBox1.Visible = true;
                textBox2.Visible = true;
                // Password page: textBox1 is masked and textBox2 is the confirmation box, which is
                // always masked. Both are prefilled with the stored value, so an untouched
                // password passes the match check in tarkistaKohta.
                textBox1.UseSystemPasswordChar = true;
                label_kuvaus.Text = Translator.Translate("Aloituswizard", "db_salasana_kuvaus");
                label_otsikko.Text = Translator.Translate("Aloituswizard", "db_salasana_otsikko");
                textBox1.Text = temp_db_pass;
                textBox2.Text = temp_db_pass;
                break;
            case 10:
                comboBox1.Visible = false;
                textBox1.Visible = true;
                textBox2.Visible = false;
                textBox1.UseSystemPasswordChar = false;
                label_kuvaus.Text = Translator.Translate("Aloituswizard", "paakayttaja_kuvaus");
                label_otsikko.Text = Translator.Translate("Aloituswizard", "paakayttaja_otsikko");
                textBox1.Text = temp_paakayttaja;
                break;
            case 11:
                comboBox1.Visible = false;
                textBox1.Visible = true;
                textBox2.Visible = true;
                textBox1.UseSystemPasswordChar = true;
                label_kuvaus.Text = Translator.Translate("Aloituswizard", "paasalasana_kuvaus");
                label_otsikko.Text = Translator.Translate("Aloituswizard", "paasalasana_otsikko");
                textBox1.Text = temp_paasalasana;
                textBox2.Text = temp_paasalasana;
                break;
            case 12:
                // Restores the Next caption, because arriving here with Previous from page 13
                // would otherwise keep the finish caption.
                button_seuraava.Text = Translator.Translate("Aloituswizard", "button_seuraava");
                comboBox1.Visible = true;
                textBox1.Visible = false;
                textBox2.Visible = false;
                textBox1.UseSystemPasswordChar = false;
                label_kuvaus.Text = Translator.Translate("Aloituswizard", "suojaustaso_kuvaus");
                label_otsikko.Text = Translator.Translate("Aloituswizard", "suojaustaso_otsikko");
                comboBox1.Items.Clear();
                // Offers three levels, 0 to 2, each shown as the translated prefix plus its
                // number. Because the combo index equals the level, temp_suojaustaso must be 0–2
                // for the SelectedIndex assignment below to succeed.
                for (int i1 = 0; i1 < 3; ++i1)
                {
                    comboBox1.Items.Add(Translator.Translate("Aloituswizard", "suojaustaso") + i1);
                }
                comboBox1.SelectedIndex = temp_suojaustaso;
                break;
            case 13:
                // On the last page the Next button becomes the finish button. seuraava handles
                // kohta 13 by saving and closing.
                button_seuraava.Text = Translator.Translate("Aloituswizard", "button_valmis");
                comboBox1.Visible = false;
                textBox1.Visible = false;
                textBox2.Visible = false;
                textBox1.UseSystemPasswordChar = false;
                label_kuvaus.Text = Translator.Translate("Aloituswizard", "valmis_kuvaus");
                // The summary page has no input, so the heading is left blank.
                label_otsikko.Text = "";
                break;
            default:
                break;
        }
    }

    /// <summary>
    /// Returns false after showing a warning box, which keeps the wizard on the current page. Only
    /// the license page (1) and the two password pages (9, 11) can fail.
    /// </summary>
    private bool tarkistaKohta()
    {
        string teksti;
        switch (kohta)
        {
            case 1:
                teksti = textBox1.Text.Trim();
                // The check passes in three cases: an empty code, a 31-character code whose
                // characters 22–30 read "0000-0000", or a code LicenseForm.ValidateLicense accepts
                // with false. The || operators short-circuit, so Substring runs only when the
                // length is exactly 31 and cannot go out of range.
                if ((teksti.Length == 31 && teksti.Substring(22, 9) == "0000-0000") || teksti.Length == 0 || LicenseForm.ValidateLicense(textBox1.Text.Trim(), false))
                {
                    break;
                }
                Utils.MessageBoxExLib.MessageBoxEx vaara = ServiceFactory.CreateMessageBox();
                vaara.Caption = Translator.Translate("Aloituswizard", "vaara_lisenssi_otsikko");
                vaara.Text = Translator.Translate("Aloituswizard", "vaara_lisenssi");
                vaara.Show();
                return false;
            case 2:
                break;
            case 3:
                break;
            case 4:
                break;
            case 5:
                break;
            case 6:
                break;
            case 7:
                break;
            case 8:
                break;
            case 9:
                // Both boxes are trimmed before comparing, matching the trimmed value
                // tallennaKohta stores. For example, "abc " and "abc" count as equal.
                if (textBox1.Text.Trim() != textBox2.Text.Trim())
                {
                    Utils.MessageBoxExLib.MessageBoxEx salasanat = ServiceFactory.CreateMessageBox();
                    salasanat.Caption = Translator.Translate("Aloituswizard", "salasanat_ei_tasmaa_otsikko");
                    salasanat.Text = Translator.Translate("Aloituswizard", "salasanat_ei_tasmaa");
                    salasanat.Show();
                    return false;
                }
                break;
            case 10:
                break;
            case 11:
                if (textBox1.Text.Trim() != textBox2.Text.Trim())
                {
                    Utils.MessageBoxExLib.MessageBoxEx salasanat = ServiceFactory.CreateMessageBox();
                    salasanat.Caption = Translator.Translate("Aloituswizard", "salasanat_ei_tasmaa_otsikko");
                    salasanat.Text = Translator.Translate("Aloituswizard", "salasanat_ei_tasmaa");
                    salasanat.Show();
                    return false;
                }
                break;
            case 12:
                break;
            case 13:
                break;
            default:
                break;
        }
        return true;
    }

    /// <summary>
    /// Copies the visible control into its working field. Page 0 stores nothing here because the
    /// combo handler already sets temp_kieli, and page 13 has no input.
    /// </summary>
    private void tallennaKohta()
    {
        switch (kohta)
        {
            case 0:
                break;
            case 1:
                temp_lisenssi = textBox1.Text.Trim();
                break;
            case 2:
                temp_ynimi = textBox1.Text.Trim();
                break;
            case 3:
                temp_ytunnus = textBox1.Text.Trim();
                break;
            case 4:
                temp_yemail = textBox1.Text.Trim();
                break;
            case 5:
                temp_tilinro = textBox1.Text.Trim();
                break;
            case 6:
                temp_db_osoite = textBox1.Text.Trim();
                break;
            case 7:
                temp_db_db = textBox1.Text.Trim();
                break;
            case 8:
                temp_db_user = textBox1.Text.Trim();
                break;
            case 9:
                temp_db_pass = textBox1.Text.Trim();
                break;
            case 10:
                temp_paakayttaja = textBox1.Text.Trim();
                break;
            case 11:
                temp_paasalasana = textBox1.Text.Trim();
                break;
            case 12:
                // The combo index is stored directly as the security level.
                temp_suojaustaso = comboBox1.SelectedIndex;
                break;
            case 13:
                break;
            default:
                break;
        }
    }

    /// <summary>
    /// Pressing Next on page 13 commits all working values. Any other page is validated first and
    /// stays put if validation fails.
    /// </summary>
    private void seuraava()
    {
        if (kohta == 13)
        {
            Settings.Language = temp_kieli;
            Settings.SecurityLevel = temp_suojaustaso;
            Settings.Server = temp_db_osoite;
            Settings.Database = temp_db_db;
            Settings.UserId = temp_db_user;
            Settings.Password = temp_db_pass;
            Settings.AltUserId = temp_paakayttaja;
            Settings.AltPassword = temp_paasalasana;
            LicenseForm.LicenseCode = temp_lisenssi;
            Settings.CompanyName = temp_ynimi;
            Settings.CompanyBusinessId = temp_ytunnus;
            Settings.CompanyEmail = temp_yemail;
            Settings.Account1Number = temp_tilinro;

            // Settings.Save runs before the license is validated with true and saved, then the
            // form closes.
            Settings.Save();

            LicenseForm.ValidateLicense(LicenseForm.LicenseCode, true);
            LicenseForm.SaveLicense();

            Close();
            return;
        }

        if (tarkistaKohta())
        {
            tallennaKohta();
            // An empty license jumps from page 1 straight to page 13, skipping the company and
            // database pages. For example, an empty code on page 1 leads directly to the finish
            // page.
            if (kohta == 1 && temp_lisenssi.Length == 0)
            {
                kohta = 13;
            }
            else if (kohta == 5 && !onlineSallittu())
            {
                // Without the online license, page 5 jumps to page 10, skipping the database pages
                // 6–9.
                kohta = 10;
            }
            else
            {
                ++kohta;
            }
            // Every branch above leaves kohta at 1 or more, so Previous is always usable after a
            // Next.
            if (kohta > 0)
            {
                button_edellinen.Enabled = true;
            }
            naytaKohta();
        }
    }

    /// <summary>
    /// Validates and stores the current page before moving back, so entered text is kept. It also
    /// means a mismatched password or invalid license blocks Previous as well as Next.
    /// </summary>
    private void edellinen()
    {
        if (tarkistaKohta())
        {
            tallennaKohta();
            // Mirrors the forward jump from page 1. Page 13's finish caption is reset here because
            // page 1 does not set the Next caption itself.
            if (kohta == 13 && temp_lisenssi.Length == 0)
            {
                button_seuraava.Text = Translator.Translate("Aloituswizard", "button_seuraava");
                kohta = 1;
            }
            else if (kohta == 10 && !onlineSallittu())
            {
                // Mirrors the forward skip over the database pages, returning from page 10 to page
                // 5.
                kohta = 5;
            }
            else
            {
                --kohta;
            }
            // Only page 0 has nothing before it.
            if (kohta == 0)
            {
                button_edellinen.Enabled = false;
            }
            naytaKohta();
        }
    }

    /// <summary>
    /// True only when the license code is non-empty and begins with '1'. For example, "1ABC" gives
    /// true and "2ABC" or "" gives false. The length test guards the index.
    /// </summary>
    private bool onlineSallittu()
    {
        if (temp_lisenssi.Length > 0 && temp_lisenssi[0] == '1')
        {
            return true;
        }
        return false;
    }

    #endregion

    #region eventhandlerit

    private void Button_seuraavaClick(object sender, System.EventArgs e)
    {
        seuraava();
    }

    private void Button_edellinenClick(object sender, System.EventArgs e)
    {
        edellinen();
    }

    private void ComboBox1SelectedIndexChanged(object sender, System.EventArgs e)
    {
        // The combo is also used on page 12 for the security level, so the handler acts only on
        // the language page.
        if (kohta == 0)
        {
            int i = 0;
            // Repeats naytaKohta's filter and counter to turn the selected index back into a
            // language Id.
            foreach (Translator ki in Translator.Languages)
            {
                if (ki.Type == (int)Translator.TranslationType.Language)
                {
                    if (i == comboBox1.SelectedIndex)
                    {
                        temp_kieli = ki.Id;
                        // Switches Translator's language immediately so the wizard redraws in the
                        // chosen language. Settings.Language itself is assigned only on finish.
                        Translator.CurrentLanguage = ki.Id;
                        label_kuvaus.Text = Translator.Translate("Aloituswizard", "kieli_kuvaus");
                        label_otsikko.Text = Translator.Translate("Aloituswizard", "kieli_otsikko");
                        paivitaTekstit();
                        break;
                    }
                    ++i;
                }
            }
        }
    }

    private void PictureBox1Click(object sender, System.EventArgs e)
    {
        // Opens the "aloitusopas.htm" topic of the help file "Asiakashallinta.chm" with this form
        // as the owner.
        System.Windows.Forms.Help.ShowHelp(this, "Asiakashallinta.chm", System.Windows.Forms.HelpNavigator.Topic, "aloitusopas.htm");
    }

    #endregion

    #region Windows Form Designer generated code

    /// <summary>
    /// Clean up any resources being used.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
        // Disposes the designer's component container only on an explicit Dispose, not when the
        // finalizer runs.
        if (disposing && components != null)
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    /// <summary>
    /// Required method for Designer support - do not modify
    /// the contents of this method with the code editor.
    /// </summary>
    private void InitializeComponent()
    {
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(StartupWizard));
        this.label_kuvaus = new System.Windows.Forms.Label();
        this.label_otsikko = new System.Windows.Forms.Label();
        this.textBox1 = new System.Windows.Forms.TextBox();
        this.button_seuraava = new System.Windows.Forms.Button();
        this.button_edellinen = new System.Windows.Forms.Button();
        this.comboBox1 = new System.Windows.Forms.ComboBox();
        this.textBox2 = new System.Windows.Forms.TextBox();
        this.pictureBox1 = new System.Windows.Forms.PictureBox();
        ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
        this.SuspendLayout();
        // 
        // label_kuvaus
        // 
        this.label_kuvaus.Location = new System.Drawing.Point(33, 22);
        this.label_kuvaus.Name = "label_kuvaus";
        this.label_kuvaus.Size = new System.Drawing.Size(336, 59);
        this.label_kuvaus.TabIndex = 0;
        this.label_kuvaus.Text = "kuvaus";
        // 
        // label_otsikko
        // 
        this.label_otsikko.Location = new System.Drawing.Point(33, 91);
        this.label_otsikko.Name = "label_otsikko";
        this.label_otsikko.Size = new System.Drawing.Size(336, 23);
        this.label_otsikko.TabIndex = 1;
        this.label_otsikko.Text = "otsikko";
        this.label_otsikko.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // textBox1
        // 
        this.textBox1.Location = new System.Drawing.Point(33, 117);
        this.textBox1.Name = "textBox1";
        this.textBox1.Size = new System.Drawing.Size(336, 20);
        this.textBox1.TabIndex = 2;
        // 
        // button_seuraava
        // 
        this.button_seuraava.BackColor = System.Drawing.Color.Lime;
        this.button_seuraava.Location = new System.Drawing.Point(294, 184);
        this.button_seuraava.Name = "button_seuraava";
        this.button_seuraava.Size = new System.Drawing.Size(75, 23);
        this.button_seuraava.TabIndex = 4;
        this.button_seuraava.Text = "seuraava";
        this.button_seuraava.UseVisualStyleBackColor = false;
        this.button_seuraava.Click += new System.EventHandler(this.Button_seuraavaClick);
        // 
        // button_edellinen
        // 
        this.button_edellinen.BackColor = System.Drawing.Color.DeepSkyBlue;
        this.button_edellinen.Location = new System.Drawing.Point(33, 184);
        this.button_edellinen.Name = "button_edellinen";
        this.button_edellinen.Size = new System.Drawing.Size(75, 23);
        this.button_edellinen.TabIndex = 6;
        this.button_edellinen.Text = "edellinen";
        this.button_edellinen.UseVisualStyleBackColor = false;
        this.button_edellinen.Click += new System.EventHandler(this.Button_edellinenClick);
        // 
        // comboBox1
        // 
        this.comboBox1.FormattingEnabled = true;
        this.comboBox1.Location = new System.Drawing.Point(33, 116);
        this.comboBox1.Name = "comboBox1";
        this.comboBox1.Size = new System.Drawing.Size(336, 21);
        this.comboBox1.TabIndex = 2;
        this.comboBox1.SelectedIndexChanged += new System.EventHandler(this.ComboBox1SelectedIndexChanged);
        // 
        // textBox2
        // 
        this.textBox2.Location = new System.Drawing.Point(33, 143);
        this.textBox2.Name = "textBox2";
        this.textBox2.Size = new System.Drawing.Size(336, 20);
        this.textBox2.TabIndex = 3;
        this.textBox2.UseSystemPasswordChar = true;
        // 
        // pictureBox1
        // 
        this.pictureBox1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
        this.pictureBox1.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox1.Image")));
        this.pictureBox1.InitialImage = ((System.Drawing.Image)(resources.GetObject("pictureBox1.InitialImage")));
        this.pictureBox1.Location = new System.Drawing.Point(372, 12);
        this.pictureBox1.Name = "pictureBox1";
        this.pictureBox1.Size = new System.Drawing.Size(20, 20);
        this.pictureBox1.TabIndex = 107;
        this.pictureBox1.TabStop = false;
        this.pictureBox1.Click += new System.EventHandler(this.PictureBox1Click);
        // 
        // StartupWizard
        // 
        this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.ClientSize = new System.Drawing.Size(404, 237);
        this.Controls.Add(this.pictureBox1);
        this.Controls.Add(this.textBox2);
        this.Controls.Add(this.comboBox1);
        this.Controls.Add(this.button_edellinen);
        this.Controls.Add(this.button_seuraava);
        this.Controls.Add(this.textBox1);
        this.Controls.Add(this.label_otsikko);
        this.Controls.Add(this.label_kuvaus);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
        this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.Name = "Aloituswizard";
        this.Text = "Aloituswizard";
        ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
        this.ResumeLayout(false);
        this.PerformLayout();

    }

    #endregion
}
