using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Text;
using System.Windows.Forms;
using asiakashallinta;
using Xunit;

// Start, licence, login, settings, backup, error report, remote listener, update check and the
// staff forms, driven as a user drives them.

public class StartTests : IDisposable
{
    readonly LomakeApu apu = new LomakeApu();

    public StartTests()
    {
        Settings.CheckUpdates = false;
    }

    public void Dispose()
    {
        apu.Dispose();
    }

    [Fact]
    public void FirstStartRunsTheWizardAndTheNextStartLoadsWhatItSaved()
    {
        File.Delete("asetukset.cxml");
        // A code of the right form whose check part is zeros: the wizard takes it without a
        // check, asks the company's details, and the program stays a demo.
        string koodi = "01111111111-AAAA1BBBB-0000-0000";
        string yritys = "Klinikka " + Guid.NewGuid().ToString("N").Substring(0, 6);
        List<string> avatut = new List<string>();
        apu.Ikkuna = delegate(Form f)
        {
            avatut.Add(f.GetType().Name);
            if (f is StartupWizard)
            {
                string otsikko = LomakeApu.Kentta<Label>(f, "label_otsikko").Text;
                if (otsikko == Translator.Translate("Aloituswizard", "lisenssi_otsikko"))
                    LomakeApu.Kirjoita(f, "textBox1", koodi);
                if (otsikko == Translator.Translate("Aloituswizard", "ynimi_otsikko"))
                    LomakeApu.Kirjoita(f, "textBox1", yritys);
                LomakeApu.Paina(f, "button_seuraava");
                return true;
            }
            Assert.Contains(f.MdiChildren, c => c is Painikelomake);
            Assert.Contains(f.MdiChildren, c => c is TabsForm);
            return false;
        };
        Program.Main();
        Assert.Contains("StartupWizard", avatut);
        Assert.Equal("MainForm", avatut.Last());
        Assert.Equal(koodi, File.ReadAllLines("code.lf")[0]);

        // The next start finds what the wizard saved and goes straight to the main window.
        avatut.Clear();
        Settings.CompanyName = "";
        apu.Ikkuna = delegate(Form f)
        {
            avatut.Add(f.GetType().Name);
            return false;
        };
        Program.Main();
        Assert.Equal(new[] { "MainForm" }, avatut.Distinct());
        Assert.Equal(yritys, Settings.CompanyName);
        Assert.True(LicenseForm.IsDemo);
    }

    [Fact]
    public void AnInvalidLicenceCodeIsRefusedAndTheDemoLimitsStay()
    {
        using (LicenseForm lomake = new LicenseForm())
        {
            lomake.Show();
            LomakeApu.Kirjoita(lomake, "textBox_lisenssikoodi", "11311111111-ABCD1EFGH-1234-5678");
            LomakeApu.Paina(lomake, "button_lisenssilomake_vaihda");
            Assert.Contains(apu.Viestit, t => t.Contains(Translator.Translate("Lisenssinhallinta", "vaara_uusi_lisenssi")));
        }
        Assert.True(LicenseForm.IsDemo);
        Assert.False(LicenseForm.Brivavik2011);
        Assert.Equal(1, LicenseForm.BranchCount);
        Assert.Equal(50, LicenseForm.DemoCustomerLimit);
    }

    [Fact]
    public void TheMainUserLogsInWithTheSettingsCredentialsOnly()
    {
        int taso = Settings.SecurityLevel;
        try
        {
            Settings.SecurityLevel = Settings.LicenseSeats.RAJOITETTU;
            Settings.Turv_tyontekijan_kirjautuminen = false;
            ServiceFactory.KirjautunutTyontekija = null;
            ServiceFactory.asetaTyontekijaKirjautuneeksi();
            using (LoginForm lomake = new LoginForm())
            {
                lomake.Show();
                LomakeApu.Kirjoita(lomake, "boxi_kayttajatunnus", Settings.AltUserId);
                LomakeApu.Kirjoita(lomake, "boxi_salasana", Settings.AltPassword + "x");
                LomakeApu.Paina(lomake, "nappula_kirjaudu");
                Assert.Contains(apu.Viestit, t => t.Contains(Translator.Translate("Kirjautumislomake", "eitasmaa")));
                Assert.False(ServiceFactory.AllowExtras);
                Assert.False(lomake.IsDisposed);

                LomakeApu.Kirjoita(lomake, "boxi_kayttajatunnus", Settings.AltUserId);
                LomakeApu.Kirjoita(lomake, "boxi_salasana", Settings.AltPassword);
                LomakeApu.Paina(lomake, "nappula_kirjaudu");
                Assert.True(ServiceFactory.AllowExtras);
                Assert.True(lomake.IsDisposed);
            }
        }
        finally
        {
            Settings.SecurityLevel = taso;
        }
    }
}

public class StaffTests : IDisposable
{
    readonly LomakeApu apu = new LomakeApu();

    public void Dispose()
    {
        apu.Dispose();
    }

    [Fact]
    public void AGroupAShiftOptionAndAShiftListAreSavedAndAttached()
    {
        string nimi = Guid.NewGuid().ToString("N").Substring(0, 8);
        using (WorkGroupForm lomake = new WorkGroupForm())
        {
            lomake.Show();
            LomakeApu.Paina(lomake, "r_button_lisaa");
            LomakeApu.Kirjoita(lomake, "r_text_nimi", "Ryhma " + nimi);
            LomakeApu.Paina(lomake, "r_button_tallenna");

            TabControl valilehdet = LomakeApu.Kentta<TabControl>(lomake, "tabControl1");
            valilehdet.SelectedIndex = 2;
            LomakeApu.Kirjoita(lomake, "v_text_haku", "ei osu mihinkaan");
            LomakeApu.Paina(lomake, "v_button_lisaa");
            LomakeApu.Kirjoita(lomake, "v_text_nimi", "Vuoro " + nimi);
            foreach (string paiva in new[] { "ma", "ti", "ke", "to", "pe" })
            {
                ComboBox alkaa = LomakeApu.Kentta<ComboBox>(lomake, "v_combo_" + paiva + "_alkaa");
                ComboBox loppuu = LomakeApu.Kentta<ComboBox>(lomake, "v_combo_" + paiva + "_loppuu");
                alkaa.SelectedIndex = alkaa.Items.Cast<object>().ToList().FindIndex(i => i.ToString().StartsWith("08"));
                loppuu.SelectedIndex = loppuu.Items.Cast<object>().ToList().FindIndex(i => i.ToString().StartsWith("16"));
            }
            LomakeApu.Paina(lomake, "v_button_tallenna");

            valilehdet.SelectedIndex = 1;
            LomakeApu.Paina(lomake, "l_button_lisaa");
            LomakeApu.Kirjoita(lomake, "l_text_nimi", "Lista " + nimi);
            ListBox ryhmat = LomakeApu.Kentta<ListBox>(lomake, "l_list_ryhmat");
            ryhmat.SelectedIndex = ryhmat.Items.Cast<object>().ToList().FindIndex(i => i.ToString().Contains(nimi));
            ListBox vaihtoehdot = LomakeApu.Kentta<ListBox>(lomake, "l_list_vaihtoehdot");
            vaihtoehdot.SelectedIndex = vaihtoehdot.Items.Cast<object>().ToList().FindIndex(i => i.ToString().Contains(nimi));
            LomakeApu.Paina(lomake, "l_button_tallenna");
        }
        Tyoryhma ryhma = ServiceFactory.GetTyoryhmaDAO().annaKaikki().Single(r => r.Ryhma_nimi == "Ryhma " + nimi);
        Tyovuorovaihtoehto vaihtoehto = ServiceFactory.GetTyovuorovaihtoehtoDAO().annaKaikki().Single(v => v.Nimi == "Vuoro " + nimi);
        Tyovuorolista lista = ServiceFactory.GetTyovuorolistaDAO().annaKaikki().Single(l => l.Nimi == "Lista " + nimi);
        Assert.Equal(ryhma.Ryhma_id, lista.Ryhma_id);
        Assert.Equal(vaihtoehto.Vaihtoehto_id, lista.Vaihtoehto_id);
        Assert.Equal(new TimeSpan(8, 0, 0), vaihtoehto.Ma_alkaa.TimeOfDay);
        Assert.Equal(new TimeSpan(16, 0, 0), vaihtoehto.Pe_loppuu.TimeOfDay);
    }

    [Fact]
    public void AnEmployeeIsAddedGivenAPasswordAndLogsIn()
    {
        Toimipiste paikka = LomakeApu.UusiToimipiste();
        string tunnus = "t" + Guid.NewGuid().ToString("N").Substring(0, 8);
        using (Tyontekijalomake lomake = new Tyontekijalomake())
        {
            lomake.Show();
            LomakeApu.Paina(lomake, "button_uusi");
            LomakeApu.Kirjoita(lomake, "text_etunimi", "Tiina");
            LomakeApu.Kirjoita(lomake, "text_sukunimi", "Testaaja");
            ComboBox toimipisteet = LomakeApu.Kentta<ComboBox>(lomake, "combo_toimipiste");
            toimipisteet.SelectedIndex = toimipisteet.Items.IndexOf(toimipisteet.Items.Cast<Toimipiste>().Single(t => t.Nimi == paikka.Nimi));
            LomakeApu.Kirjoita(lomake, "text_kayttajatunnus", tunnus);
            LomakeApu.Kirjoita(lomake, "text_salasana", "kissa123");
            LomakeApu.Paina(lomake, "button_tallenna");
            Assert.Contains(LomakeApu.Kentta<ListBox>(lomake, "list_tyontekijat").Items.Cast<Tyontekija>(), t => t.Kayttajatunnus == tunnus);
        }
        Tyontekija tallennettu = ServiceFactory.GetEmployeeRepository().annaKaikki().Single(t => t.Kayttajatunnus == tunnus);
        Assert.Equal(AppUtilities.kryptaaSalasana("kissa123"), tallennettu.Salasana);

        int taso = Settings.SecurityLevel;
        bool vaaditaan = Settings.Turv_tyontekijan_kirjautuminen;
        try
        {
            Settings.SecurityLevel = 0;
            Settings.Turv_tyontekijan_kirjautuminen = true;
            ServiceFactory.KirjautunutTyontekija = null;
            using (LoginForm kirjautuminen = new LoginForm())
            {
                kirjautuminen.Show();
                LomakeApu.Kirjoita(kirjautuminen, "boxi_kayttajatunnus", tunnus);
                LomakeApu.Kirjoita(kirjautuminen, "boxi_salasana", "vaara");
                LomakeApu.Paina(kirjautuminen, "nappula_kirjaudu");
                Assert.Null(ServiceFactory.KirjautunutTyontekija);

                LomakeApu.Kirjoita(kirjautuminen, "boxi_kayttajatunnus", tunnus);
                LomakeApu.Kirjoita(kirjautuminen, "boxi_salasana", "kissa123");
                LomakeApu.Paina(kirjautuminen, "nappula_kirjaudu");
                Assert.Equal(tallennettu.Tyontekija_id, ServiceFactory.KirjautunutTyontekija.Tyontekija_id);
            }
        }
        finally
        {
            Settings.SecurityLevel = taso;
            Settings.Turv_tyontekijan_kirjautuminen = vaaditaan;
            ServiceFactory.KirjautunutTyontekija = null;
        }
    }

    [Fact]
    public void AnAbsenceIsSavedAndTheBookingItClashesWithIsReported()
    {
        Toimipiste paikka = LomakeApu.UusiToimipiste();
        Tyontekija tekija = new Tyontekija();
        tekija.Etunimi = "Pekka"; tekija.Sukunimi = "P" + Guid.NewGuid().ToString("N").Substring(0, 6);
        tekija.Toimipiste_id = paikka.Toimipiste_id; tekija.Kayttajatunnus = ""; tekija.Salasana = "";
        tekija.Tyosuhde_alku = DateTime.Today; tekija.Tyosuhde_loppu = DateTime.Today.AddYears(1);
        ServiceFactory.GetEmployeeRepository().tallenna(tekija);
        Varaus varaus = new Varaus();
        varaus.Tyontekija_id = tekija.Tyontekija_id; varaus.Toimipiste_id = paikka.Toimipiste_id;
        varaus.Aika_alkaa = DateTime.Today.AddDays(2).AddHours(10); varaus.Aika_paattyy = varaus.Aika_alkaa.AddHours(1);
        ServiceFactory.GetReservationRepository().tallenna(varaus);

        using (AbsenceForm lomake = new AbsenceForm(tekija))
        {
            lomake.Show();
            LomakeApu.Kentta<DateTimePicker>(lomake, "date_alkaa").Value = DateTime.Today.AddDays(1);
            LomakeApu.Kentta<DateTimePicker>(lomake, "date_paattyy").Value = DateTime.Today.AddDays(3);
            LomakeApu.Kirjoita(lomake, "text_lisatietoja", "Koulutus");
            LomakeApu.Paina(lomake, "button_lisaa");
            Assert.Equal(3, LomakeApu.Kentta<ListBox>(lomake, "list_poissaolot").Items.Count);
            Assert.Contains(apu.Viestit, t => t.Contains(varaus.Aika_alkaa.ToString("d.M.yyyy HH:mm")));
        }
        List<Poissaolo> poissaolot = ServiceFactory.annaPoissaoloDAO().haeTekijalla(tekija.Tyontekija_id);
        Assert.Equal(new[] { 1, 2, 3 }, poissaolot.Select(p => (p.Alkaa - DateTime.Today).Days).OrderBy(d => d));
    }

    [Fact]
    public void OpeningHoursAreSavedForASiteWithAClosedDayAndShownAgain()
    {
        Toimipiste paikka = LomakeApu.UusiToimipiste();
        using (Aukiolotlomake lomake = new Aukiolotlomake())
        {
            lomake.Show();
            TabControl valilehdet = LomakeApu.Kentta<TabControl>(lomake, "tabControl1");
            TabPage sivu = valilehdet.TabPages.Cast<TabPage>().Single(p => p.Text == paikka.Nimi);
            LomakeApu.Paina(lomake, "button_muokkaa");
            // Every site's hours must be valid for the save; the new site is open Mon-Sat.
            foreach (TabPage valilehti in valilehdet.TabPages)
            {
                valilehdet.SelectedTab = valilehti;
                foreach (string paiva in new[] { "ma", "ti", "ke", "to", "pe", "la" })
                {
                    ComboBox alkaa = (ComboBox)valilehti.Controls.Find("boxi_" + paiva + "_alkaa", true).Single();
                    ComboBox loppuu = (ComboBox)valilehti.Controls.Find("boxi_" + paiva + "_loppuu", true).Single();
                    if (valilehti == sivu || alkaa.SelectedIndex < 0 && alkaa.Enabled)
                    {
                        alkaa.SelectedIndex = alkaa.Items.Cast<object>().ToList().FindIndex(i => i.ToString().StartsWith("08"));
                        loppuu.SelectedIndex = loppuu.Items.Cast<object>().ToList().FindIndex(i => i.ToString().StartsWith("16"));
                    }
                }
                ((CheckBox)valilehti.Controls.Find("check_su", true).Single()).Checked = true;
            }
            valilehdet.SelectedTab = sivu;
            apu.Vastaa("kylla");
            LomakeApu.Paina(lomake, "button_tallenna");
            Assert.Contains(apu.Viestit, t => t.Contains(Translator.Translate("Aukiolotlomake", "ok_teksti")));

            // The tab is read again from what was saved.
            ComboBox ma = (ComboBox)sivu.Controls.Find("boxi_ma_alkaa", true).Single();
            Assert.StartsWith("08", ma.Text);
            Assert.Equal(ma.Items.Cast<object>().Distinct().Count(), ma.Items.Count);
            Assert.True(((CheckBox)sivu.Controls.Find("check_su", true).Single()).Checked);
        }
        Aukiolo aukiolo = ServiceFactory.Aukiolot().annaKaikki().Single(a => a.Toimipiste_id == paikka.Toimipiste_id && a.Poistettu == 0);
        Assert.Equal(new TimeSpan(8, 0, 0), aukiolo.Ma_alkaa.TimeOfDay);
        Assert.Equal(new TimeSpan(16, 0, 0), aukiolo.La_loppuu.TimeOfDay);
        Assert.Equal(AppConstants.FarFutureStartDate, aukiolo.Su_alkaa.Date);
    }
}

public class SettingsAndServiceTests : IDisposable
{
    readonly LomakeApu apu = new LomakeApu();

    public void Dispose()
    {
        apu.Dispose();
    }

    [Fact]
    public void SettingsChangedOnTheTabsAreSavedAndReadBackAfterAReload()
    {
        using (MainForm paaikkuna = new MainForm())
        using (SettingsForm lomake = new SettingsForm(paaikkuna))
        {
            lomake.Show();
            LomakeApu.Kentta<CheckBox>(lomake, "checkBox1").Checked = true;
            LomakeApu.Kirjoita(lomake, "text_ynimi", "Asetusklinikka");
            LomakeApu.Kirjoita(lomake, "text_tili1_numero", "FI21 1234 5600 0007 85");
            LomakeApu.Kentta<TextBox>(lomake, "text_varaus").BackColor = System.Drawing.Color.FromArgb(255, 10, 20, 30);
            LomakeApu.Kentta<RadioButton>(lomake, "radiobutton_viikko").Checked = true;
            LomakeApu.Kentta<NumericUpDown>(lomake, "numericMaksuaika").Value = 21;
            LomakeApu.Kirjoita(lomake, "text_mail_palvelin", "smtp.localhost");
            LomakeApu.Kirjoita(lomake, "text_etayhteys_portti", "4141");
            LomakeApu.Kentta<NumericUpDown>(lomake, "numericUpDown_voimassaolo").Value = 6;
            LomakeApu.Kentta<RadioButton>(lomake, "checkbox_ei_kirjautumista").Checked = true;
            LomakeApu.Kirjoita(lomake, "boxi_vanha_kayttajatunnus", Settings.AltUserId);
            LomakeApu.Kirjoita(lomake, "boxi_vanha_salasana", Settings.AltPassword);
            LomakeApu.Kirjoita(lomake, "boxi_uusi_kayttajatunnus", "paakayttaja");
            LomakeApu.Kirjoita(lomake, "boxi_uusi_salasana", "uusi1234");
            LomakeApu.Kirjoita(lomake, "boxi_uusi_salasana_uudelleen", "uusi1234");
            apu.Vastaa("kylla");
            LomakeApu.Paina(lomake, "nappula_tallenna");
            Assert.Contains(apu.Viestit, t => t.Contains(Translator.Translate("Asetuksetlomake", "varmistus_suojaustaso")));
        }
        Settings.CompanyName = "";
        Settings.Laskun_maksuaika = 0;
        Assert.True(Settings.Load());
        Assert.Equal("Asetusklinikka", Settings.CompanyName);
        Assert.Equal("FI21 1234 5600 0007 85", Settings.Account1Number);
        Assert.Equal(System.Drawing.Color.FromArgb(255, 10, 20, 30).ToArgb(), Settings.BookingBackColor.ToArgb());
        Assert.Equal(21, Settings.Laskun_maksuaika);
        Assert.Equal("smtp.localhost", Settings.Mail_palvelin);
        Assert.Equal(4141, Settings.Etahallinta_portti);
        Assert.Equal(6, Settings.Voimassaolo);
        Assert.Equal(Settings.LicenseSeats.RAJOITETTU, Settings.SecurityLevel);
        Assert.Equal("paakayttaja", Settings.AltUserId);
        Assert.Equal("uusi1234", Settings.AltPassword);
        Settings.SecurityLevel = 0;
        Settings.Save();
    }

    [Fact]
    public void TheKelaValuesAreShownOnTheirTabAndKeptByASaveOfAnotherTab()
    {
        Settings.Omavastuu = 12.5m;
        Settings.Voimassaolo = 7;
        using (MainForm paaikkuna = new MainForm())
        using (SettingsForm lomake = new SettingsForm(paaikkuna))
        {
            lomake.Show();
            Assert.Equal(12.5m, LomakeApu.Kentta<NumericUpDown>(lomake, "numericUpDown_omavastuu").Value);
            LomakeApu.Kirjoita(lomake, "text_ynimi", "Kelaklinikka");
            apu.Vastaa("kylla");
            LomakeApu.Paina(lomake, "nappula_tallenna");
        }
        Assert.Equal(12.5m, Settings.Omavastuu);
        Assert.Equal(7, Settings.Voimassaolo);
    }

    [Fact]
    public void ABackupIsWrittenPlainAndEncryptedAndTheEncryptedOneDecryptsToTheSameBytes()
    {
        ServiceFactory.GetToimipisteDAO().annaKaikki();
        int taso = Settings.SecurityLevel;
        string kansio = Path.Combine(Path.GetTempPath(), "varmistus_" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(kansio);
        try
        {
            foreach (int suojaus in new[] { 0, 1 })
            {
                Settings.SecurityLevel = suojaus;
                using (DatabaseBackupForm lomake = new DatabaseBackupForm())
                {
                    lomake.Show();
                    LomakeApu.Kirjoita(lomake, "boxi_tiedostonimi_talletettava", Path.Combine(kansio, "kopio" + suojaus));
                    LomakeApu.Paina(lomake, "nappula_talleta");
                }
            }
            File.Copy("database.db", Path.Combine(kansio, "nyt.db"));
            Assert.Equal(File.ReadAllBytes(Path.Combine(kansio, "nyt.db")), File.ReadAllBytes(Path.Combine(kansio, "kopio0")));
            Assert.NotEqual(File.ReadAllBytes(Path.Combine(kansio, "nyt.db")), File.ReadAllBytes(Path.Combine(kansio, "kopio1")));
            new BackupManager(Settings.AltUserId + Settings.AltPassword).DecryptFile(Path.Combine(kansio, "kopio1"), Path.Combine(kansio, "purettu.db"));
            Assert.Equal(File.ReadAllBytes(Path.Combine(kansio, "nyt.db")), File.ReadAllBytes(Path.Combine(kansio, "purettu.db")));
        }
        finally
        {
            Settings.SecurityLevel = taso;
            Directory.Delete(kansio, true);
        }
    }

    [Fact]
    public void ClosingTheMainWindowRotatesTheEncryptedBackupsWhenTheSettingsAskForIt()
    {
        Settings.CheckUpdates = false;
        Settings.SecurityEncryptDatabase = true;
        try
        {
            foreach (string vanha in Directory.GetFiles(".", "data?.var"))
                File.Delete(vanha);
            for (int kerta = 1; kerta <= 2; kerta++)
            {
                using (MainForm paaikkuna = new MainForm())
                {
                    paaikkuna.Show();
                    paaikkuna.Close();
                }
            }
            Assert.True(File.Exists("data2.var"));
            new BackupManager(Settings.AltUserId + Settings.AltPassword).DecryptFile("data1.var", "data1_purettu.db");
            Assert.Equal(File.ReadAllBytes("database.db"), File.ReadAllBytes("data1_purettu.db"));
        }
        finally
        {
            Settings.SecurityEncryptDatabase = false;
            File.Delete("data1_purettu.db");
        }
    }

    [Fact]
    public void AMessageOnTheRemotePortOpensTheCustomerByPersonalIdOrSavesANewOne()
    {
        Settings.CheckUpdates = false;
        Settings.Etahallinta_yhteys = true;
        string htunnus = "0101" + new Random().Next(10, 99) + "-" + new Random().Next(100, 999) + "A";
        using (MainForm paaikkuna = new MainForm())
        {
            // The demo licence shows one site; with more sites in the database the main window
            // says so when it opens.
            paaikkuna.Show();
            try
            {
                Assert.True(LomakeApu.Pumppaa(() => { try { new TcpClient("127.0.0.1", Settings.Etahallinta_portti).Close(); return true; } catch (SocketException) { return false; } }));
                foreach (string etunimi in new[] { "Eka", "Toka" })
                {
                    using (TcpClient yhteys = new TcpClient("127.0.0.1", Settings.Etahallinta_portti))
                    {
                        byte[] viesti = Encoding.UTF8.GetBytes("<Viesti><Komento>0</Komento><Henkilotunnus>" + htunnus
                            + "</Henkilotunnus><Etunimi>" + etunimi + "</Etunimi><Sukunimi>Etäinen</Sukunimi></Viesti>");
                        yhteys.GetStream().Write(viesti, 0, viesti.Length);
                    }
                    Assert.True(LomakeApu.Pumppaa(() => paaikkuna.MdiChildren.OfType<CustomerForm>().Count() == (etunimi == "Eka" ? 1 : 2)));
                }
                // The second message found the customer the first one saved: one customer, "Eka".
                List<Asiakas> loydetyt = ServiceFactory.GetCustomerRepository().haeHenkilotunnuksella(htunnus, 0, 7);
                Assert.Equal("Eka", loydetyt.Single().Etunimi);
            }
            finally
            {
                paaikkuna.Close();
            }
        }
    }

    [Fact]
    public void TheUpdateListIsReadAndOnlyNewerFilesAreChosen()
    {
        string palvelin = Path.Combine(Path.GetTempPath(), "paivitys_" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(palvelin);
        File.WriteAllText(Path.Combine(palvelin, "files.txt"), string.Join("\n", new[] {
            "3",
            "2000-01-01 12:00:00", "asiakashallinta.exe", "100",
            "2030-01-01 12:00:00", "uusi.dll", "10",
            "2030-01-01 12:00:00", "fi.xml", "10",
            "2", "2030-01-01 12:00:00", "Uusi toiminto", "2030-01-02 12:00:00", "Korjaus", "" }));
        string juuri = AppDomain.CurrentDomain.BaseDirectory;
        while (!Directory.Exists(Path.Combine(juuri, "stubs")))
            juuri = Path.GetDirectoryName(juuri.TrimEnd('/'));
        var palvelu = System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo("/usr/bin/python3",
            "\"" + Path.Combine(juuri, "stubs", "ftp_update_server.py") + "\" \"" + palvelin + "\"") { UseShellExecute = false });
        try
        {
            Assert.True(LomakeApu.Pumppaa(() => { try { new TcpClient("127.0.0.1", 21).Close(); return true; } catch (SocketException) { return false; } }));
            Directory.CreateDirectory("lang");
            File.WriteAllText(Path.Combine("lang", "noupdate"), "");
            UpdateChecker tarkistaja = new UpdateChecker();
            Assert.True(tarkistaja.CheckForUpdates());
            tarkistaja.Quit();
            Assert.Equal(1, tarkistaja.GetFileCount());
            Assert.Equal("uusi.dll", tarkistaja.GetCurrentFileName());
            Assert.Contains("Uusi toiminto", tarkistaja.BuildUpdateNotes());
        }
        finally
        {
            File.Delete(Path.Combine("lang", "noupdate"));
            palvelu.Kill();
            palvelu.WaitForExit();
        }
    }

    [Fact]
    public void AnErrorReportIsStoredInTheErrorReportDatabase()
    {
        string virhe = "Testivirhe " + Guid.NewGuid().ToString("N");
        using (ErrorDialog lomake = new ErrorDialog(new InvalidOperationException(virhe)))
        {
            lomake.Show();
            LomakeApu.Paina(lomake, "button_laheta");
            Assert.Contains(apu.Viestit, t => t.Contains(Translator.Translate("Virhelomake", "lahetetty")));
        }
        using (var yhteys = new MySql.Data.MySqlClient.MySqlConnection("SERVER=errors.reports.example;DATABASE=nettivar_bugs;UID=nettivar_bugs;PASSWORD=DB_PASSWORD_PLACEHOLDER;"))
        {
            yhteys.Open();
            var kysely = yhteys.CreateCommand();
            kysely.CommandText = "SELECT versio FROM reports WHERE lyhyt_virhe = @virhe";
            kysely.Parameters.AddWithValue("@virhe", virhe);
            Assert.Contains("1.0.19.10", (string)kysely.ExecuteScalar());
        }
    }
}
