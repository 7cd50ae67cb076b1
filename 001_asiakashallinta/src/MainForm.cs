using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Windows.Forms;
using Utils.MessageBoxExLib;
using log4net;
using asiakashallinta;

/// <summary>
/// Pääikkuna. MDI-ikkuna, jonka sisällä ovat varausnäkymän välilehdet (TabsForm) ja
/// painikelomake sekä kaikki muut ohjelman ikkunat. Valikosta avataan lomakkeet, joita
/// painikelomake ei avaa; tilarivillä näkyvät valittu asiakas ja synkronoinnin eteneminen.
/// </summary>
public partial class MainForm : Form
{
    private static readonly ILog log = LogManager.GetLogger(typeof(MainForm));

    /// <summary>Ohjelman ainoa pääikkuna.</summary>
    public static MainForm Instance;

    /// <summary>Paikallinen tietokanta on avattu (TableGateway asettaa).</summary>
    public static bool DatabaseInitialized { get; set; }

    /// <summary>Puskurin synkronointisäie; null, kun ohjelma ei ole verkossa.</summary>
    public BufferFlushWorker Worker;

    /// <summary>Varausnäkymän välilehdet; Ctrl+D piilottaa ja näyttää muut ikkunat.</summary>
    public TabsForm DebugWindow;

    private Painikelomake painikkeet;
    private BrivavikMessageFilter ctrlD = new BrivavikMessageFilter();
    private bool suljetaan;

    public MainForm()
    {
        Instance = this;
        InitializeComponent();
        paivitaTekstit();
        PaivitaOtsikko(!LicenseForm.IsDemo);
    }

    private void paivitaTekstit()
    {
        menu_tiedosto.Text = Translator.Translate("MainForm", "menu_tiedosto");
        menu_asetukset.Text = Translator.Translate("MainForm", "menu_asetukset");
        menu_varmuuskopio.Text = Translator.Translate("MainForm", "menu_varmuuskopio");
        menu_lisenssi.Text = Translator.Translate("MainForm", "menu_lisenssi");
        menu_kirjaudu.Text = Translator.Translate("MainForm", "menu_kirjaudu");
        menu_paivitykset.Text = Translator.Translate("MainForm", "menu_paivitykset");
        menu_lopeta.Text = Translator.Translate("MainForm", "menu_lopeta");
        menu_nakyma.Text = Translator.Translate("MainForm", "menu_nakyma");
        menu_varausnakyma.Text = Translator.Translate("MainForm", "menu_varausnakyma");
        menu_painikkeet.Text = Translator.Translate("MainForm", "menu_painikkeet");
        menu_henkilosto.Text = Translator.Translate("MainForm", "menu_henkilosto");
        menu_tyontekijat.Text = Translator.Translate("MainForm", "menu_tyontekijat");
        menu_poissaolot.Text = Translator.Translate("MainForm", "menu_poissaolot");
        menu_tyovuorot.Text = Translator.Translate("MainForm", "menu_tyovuorot");
        menu_aukiolot.Text = Translator.Translate("MainForm", "menu_aukiolot");
        menu_rekisterit.Text = Translator.Translate("MainForm", "menu_rekisterit");
        menu_varaushaku.Text = Translator.Translate("MainForm", "menu_varaushaku");
        menu_asiakasryhmat.Text = Translator.Translate("MainForm", "menu_asiakasryhmat");
        menu_toimenpiteet.Text = Translator.Translate("MainForm", "menu_toimenpiteet");
        menu_fysioselvitys.Text = Translator.Translate("MainForm", "menu_fysioselvitys");
        menu_tuotteet.Text = Translator.Translate("MainForm", "menu_tuotteet");
        menu_suorakorvaus.Text = Translator.Translate("MainForm", "menu_suorakorvaus");
        status_asiakas.Text = "";
    }

    /// <summary>
    /// Otsikkorivi: ohjelman nimi ja versio, demoversiossa merkintä siitä.
    /// </summary>
    public void PaivitaOtsikko(bool lisensoitu)
    {
        Text = Translator.Translate("MainForm", "form_otsikko") + " " + AppConstants.Version;
        if (!lisensoitu)
            Text += " - " + Translator.Translate("MainForm", "demo");
    }

    /// <summary>
    /// Pääikkunan sulkeminen lopettaa ohjelman. Jos sen päällä on auki dialogi (kirjautuminen),
    /// dialogi suljetaan ensin ja pääikkuna sen jälkeen, kun dialogi on palannut.
    /// </summary>
    public new void Close()
    {
        suljetaan = true;
        bool dialogi = false;
        foreach (Form lomake in new List<Form>(Application.OpenForms.Cast<Form>()))
        {
            if (lomake.Modal)
            {
                lomake.Close();
                dialogi = true;
            }
        }
        if (!dialogi)
            base.Close();
    }

    /// <summary>Näyttää valitun asiakkaan nimen tilarivillä.</summary>
    public void asetaValitunAsiakkaanNimi(string nimi)
    {
        status_asiakas.Text = nimi;
    }

    /// <summary>Synkronoinnin edistyminen tilarivillä (kutsutaan synkronointisäikeestä).</summary>
    public static void EdistaProgress()
    {
        if (Instance == null || !Instance.IsHandleCreated)
            return;
        Instance.BeginInvoke(new MethodInvoker(delegate
        {
            Instance.progress_synkro.Visible = true;
            Instance.progress_synkro.Value = (Instance.progress_synkro.Value + 1) % (Instance.progress_synkro.Maximum + 1);
        }));
    }

    /// <summary>Odotuskursori pitkien toimintojen ajaksi.</summary>
    public void Suspend()
    {
        Cursor = Cursors.WaitCursor;
    }

    public void Resume()
    {
        Cursor = Cursors.Default;
    }

    /// <summary>
    /// Yhteys palvelimeen on katkennut: suljetaan ja avataan tietokantayhteys uudelleen.
    /// </summary>
    public void yhdistetaanUudelleen()
    {
        try
        {
            ServiceFactory.CloseConnection();
            ServiceFactory.OpenConnection();
        }
        catch (Exception e)
        {
            log.Error(e.ToString());
        }
    }

    /// <summary>Asetukset muuttuivat: varausnäkymät muistutuksineen piirretään uusin asetuksin.</summary>
    public void RefreshReminders()
    {
        paivitaTyovuoromaaritteet();
    }

    /// <summary>Työvuoro- ja aukiolomääritykset muuttuivat: varausnäkymät ladataan uudelleen.</summary>
    public void paivitaTyovuoromaaritteet()
    {
        if (AppContext.Instance != null)
            AppContext.Instance.Refresh();
    }

    /// <summary>Varastotilanne: varastoon vienti toimipisteittäin.</summary>
    public void lomakeVarastonhallinta()
    {
        StockEntryForm lomake = new StockEntryForm(ServiceFactory.GetBranches(true), ServiceFactory.GetTuoteDAO().annaKaikki());
        lomake.MdiParent = this;
        lomake.Show();
    }

    /// <summary>Tuotteiden myynti ilman käyntiä.</summary>
    public void lomakeMyyTuotteita()
    {
        SalesForm lomake = new SalesForm(ServiceFactory.GetBranches(true), null);
        lomake.MdiParent = this;
        lomake.Show();
    }

    /// <summary>
    /// Avataan varausnäkymä ja painikelomake, synkronointi (verkossa), etäyhteys ja Ctrl+D.
    /// </summary>
    private void MainFormLoad(object sender, EventArgs e)
    {
        // Verkkolisenssillä tiedot ovat palvelimella: yhteys avataan, ja jos palvelin ei vastaa,
        // jatketaan paikallisella tietokannalla.
        if (LicenseForm.AllowOnline)
            ServiceFactory.OpenConnection();

        painikkeet = new Painikelomake(this);
        BaseForm.Painikelomakeavattu = true;
        painikkeet.MdiParent = this;
        painikkeet.Show();

        Valilehdetlomake_avaa();

        // Online the worker sends the buffered rows, and the rows a failed save left behind.
        if (ServiceFactory.IsOnline)
        {
            Worker = new BufferFlushWorker();
            Worker.Start();
        }

        // Etäyhteys (muiden ohjelmien viestit), kun lisenssi sallii ja asetuksissa se on sallittu.
        if (LicenseForm.SalliEtayhteys && Settings.Etahallinta_yhteys)
            Etayhteys.KaynnistaEtayhteys();

        Application.AddMessageFilter(ctrlD);
    }

    private void Valilehdetlomake_avaa()
    {
        BaseForm.Valilehdetlomake_kutsuttu = true;
        DebugWindow = new TabsForm(this);
        DebugWindow.MdiParent = this;
        DebugWindow.Show();
    }

    /// <summary>
    /// Päivitysten tarkistus: uudemmat tiedostot näytetään muutoksineen, ja myönnettäessä
    /// käynnistetään AutoUpdate.exe ja suljetaan ohjelma.
    /// </summary>
    public void tarkistaPaivitykset(bool ilmoitaJosEiPaivityksia)
    {
        UpdateChecker tarkistaja = null;
        try
        {
            tarkistaja = new UpdateChecker();
            if (!tarkistaja.CheckForUpdates())
            {
                tarkistaja.Quit();
                if (ilmoitaJosEiPaivityksia)
                {
                    MessageBoxEx mb = ServiceFactory.CreateMessageBox();
                    mb.Caption = Translator.Translate("MainForm", "ei_paivityksia_otsikko");
                    mb.Text = Translator.Translate("MainForm", "ei_paivityksia");
                    mb.Show();
                }
                return;
            }
            tarkistaja.Quit();
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            if (ilmoitaJosEiPaivityksia)
            {
                MessageBoxEx mb = ServiceFactory.CreateMessageBox();
                mb.Caption = Translator.Translate("MainForm", "paivitysvirhe_otsikko");
                mb.Text = Translator.Translate("MainForm", "paivitysvirhe");
                mb.Show();
            }
            return;
        }

        PaivityksetLomake kysymys = new PaivityksetLomake(Translator.Translate("MainForm", "paivityksia_otsikko"),
            Translator.Translate("MainForm", "paivityksia"), tarkistaja.BuildUpdateNotes());
        DialogResult vastaus = kysymys.ShowDialog(this);
        if (kysymys.EiPaivityksiaJatkossa)
        {
            Settings.CheckUpdates = false;
            Settings.Save();
        }
        if (vastaus == DialogResult.Yes)
        {
            Process.Start("AutoUpdate.exe", Settings.Update_hae_beta_versiot ? "beta" : "");
            Close();
        }
    }

    /// <summary>
    /// Kirjautuminen, kun suojaustaso sitä vaatii: pääkäyttäjän tasolla 2 (ei demossa),
    /// työntekijän, kun sitä vaaditaan tason ollessa alempi. Sen jälkeen päivitysten tarkistus.
    /// </summary>
    private void MainFormShown(object sender, EventArgs e)
    {
        if (Settings.SecurityLevel == Settings.LicenseSeats.KORKEA && !LicenseForm.IsDemo
            || Settings.SecurityLevel < Settings.LicenseSeats.KORKEA && Settings.Turv_tyontekijan_kirjautuminen)
        {
            LoginForm kirjautuminen = new LoginForm();
            kirjautuminen.ParentForm = this;
            kirjautuminen.ShowDialog(this);
            if (suljetaan)
            {
                base.Close();
                return;
            }
        }
        if (Settings.CheckUpdates)
            tarkistaPaivitykset(false);
    }

    /// <summary>Suljetaan etäyhteys, synkronointi ja tietokantayhteydet.</summary>
    private void MainFormFormClosed(object sender, FormClosedEventArgs e)
    {
        Application.RemoveMessageFilter(ctrlD);
        Etayhteys.SuljeEtayhteys();
        if (Worker != null)
        {
            Worker.IsRunning = false;
            Worker.WorkerThread.Interrupt();
            Worker.WorkerThread.Join();
        }
        if (DatabaseInitialized)
            TableGateway.CloseConnection();
        // Salattu varmuuskopio tietokannasta: data1.var, vanhemmat siirtyvät data2-4.var.
        if (Settings.SecurityEncryptDatabase)
            new BackupManager(Settings.AltUserId + Settings.AltPassword).CreateBackup("database.db");
        ServiceFactory.CloseConnection();
    }

    // ---------------------------------------------------------------- valikko

    private void avaa(Form lomake)
    {
        lomake.MdiParent = this;
        lomake.Show();
    }

    private void eiOikeuksia()
    {
        MessageBoxEx ilmo = ServiceFactory.CreateMessageBox();
        ilmo.Caption = Translator.Translate("Yleiset", "ei_oikeuksia_otsikko");
        ilmo.Text = Translator.Translate("Yleiset", "ei_oikeuksia");
        ilmo.Show();
    }

    /// <summary>Varausnäkymän välilehdet eteen.</summary>
    private void Menu_varausnakymaClick(object sender, EventArgs e)
    {
        DebugWindow.WindowState = FormWindowState.Normal;
        DebugWindow.BringToFront();
    }

    /// <summary>Painikelomake eteen.</summary>
    private void Menu_painikkeetClick(object sender, EventArgs e)
    {
        painikkeet.BringToFront();
    }

    private void Menu_asetuksetClick(object sender, EventArgs e)
    {
        if (ServiceFactory.AllowExtras || Settings.SecurityChangeSettings)
            avaa(new SettingsForm(this));
        else
            eiOikeuksia();
    }

    private void Menu_varmuuskopioClick(object sender, EventArgs e)
    {
        avaa(new DatabaseBackupForm());
    }

    private void Menu_lisenssiClick(object sender, EventArgs e)
    {
        new LicenseForm().ShowDialog(this);
    }

    private void Menu_kirjauduClick(object sender, EventArgs e)
    {
        LoginForm kirjautuminen = new LoginForm();
        kirjautuminen.ParentForm = this;
        kirjautuminen.ShowDialog(this);
    }

    private void Menu_paivityksetClick(object sender, EventArgs e)
    {
        tarkistaPaivitykset(true);
    }

    private void Menu_lopetaClick(object sender, EventArgs e)
    {
        Close();
    }

    private void Menu_tyontekijatClick(object sender, EventArgs e)
    {
        avaa(new Tyontekijalomake());
    }

    private void Menu_poissaolotClick(object sender, EventArgs e)
    {
        avaa(new AbsenceForm());
    }

    private void Menu_tyovuorotClick(object sender, EventArgs e)
    {
        if (ServiceFactory.AllowExtras || Settings.Turv_tyovuorot_lom)
            avaa(new WorkGroupForm());
        else
            eiOikeuksia();
    }

    private void Menu_aukiolotClick(object sender, EventArgs e)
    {
        avaa(new Aukiolotlomake());
    }

    private void Menu_varaushakuClick(object sender, EventArgs e)
    {
        avaa(new OpenForms2());
    }

    private void Menu_asiakasryhmatClick(object sender, EventArgs e)
    {
        if (LicenseForm.AllowCustomerRegister)
            avaa(new AsiakasryhmaForm());
        else
            eiOikeuksia();
    }

    private void Menu_toimenpiteetClick(object sender, EventArgs e)
    {
        if (LicenseForm.AllowCustomerRegister)
            avaa(new Toimenpiteetlomake());
        else
            eiOikeuksia();
    }

    private void Menu_fysioselvitysClick(object sender, EventArgs e)
    {
        if (LicenseForm.Option2Enabled)
            avaa(new Fysioselvityslomake());
        else
            eiOikeuksia();
    }

    private void Menu_tuotteetClick(object sender, EventArgs e)
    {
        if (LicenseForm.AllowStockManagement)
            avaa(new ProductForm());
        else
            eiOikeuksia();
    }

    private void Menu_suorakorvausClick(object sender, EventArgs e)
    {
        if (LicenseForm.SalliKelaLaskutus)
            avaa(new Suorakorvauslomake(null));
        else
            eiOikeuksia();
    }
}
