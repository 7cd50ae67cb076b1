using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using asiakashallinta;
using Xunit;
using static LomakeApu;

// The booking calendar of one site, driven through its own menus, the booking form and
// the booking search, against the local database. A site, two employees and a service are put
// into the database as input.
public class VarauksetTests : IDisposable
{
    private static Toimipiste paikka;
    private static Tyontekija tekija1, tekija2;
    private static Palvelu palvelu;
    // Monday of next week: the bookings are in the future, and the site is open 08-16.
    private static readonly DateTime maanantai = ReservationView.GetWeekStart(DateTime.Today).AddDays(7);

    private Form ikkuna;
    private ReservationView nakyma;
    private readonly LomakeApu apu = new LomakeApu();

    public VarauksetTests()
    {
        if (paikka == null)
        {
            paikka = new Toimipiste { Nimi = "Keskusta" };
            ServiceFactory.GetToimipisteDAO().tallenna(paikka);
            ServiceFactory.Aukiolot().tallenna(new Aukiolo { Toimipiste_id = paikka.Toimipiste_id });
            tekija1 = new Tyontekija { Etunimi = "Tiina", Sukunimi = "Terapeutti", Toimipiste_id = paikka.Toimipiste_id };
            // A name longer than its column is wide (100 pixels).
            tekija2 = new Tyontekija { Etunimi = "Pekka", Sukunimi = "Hierojamestari", Toimipiste_id = paikka.Toimipiste_id };
            ServiceFactory.GetEmployeeRepository().tallenna(tekija1);
            ServiceFactory.GetEmployeeRepository().tallenna(tekija2);
            palvelu = new Palvelu { Nimi = "Hieronta 60 min", Kesto = 60, Hinta = 50, Toimipiste_id = paikka.Toimipiste_id };
            ServiceFactory.annaPalveluDAO().tallenna(palvelu);
        }
        // A main window closed by an earlier test is no parent for the booking windows.
        if (MainForm.Instance != null && MainForm.Instance.IsDisposed)
            MainForm.Instance = null;
        Settings.WeekView = false;
        Settings.LandscapeView = false;
        nakyma = new ReservationView(paikka.Toimipiste_id, new AppContext(null, null));
        ikkuna = new Form { Size = new Size(900, 700) };
        ikkuna.Controls.Add(nakyma);
        ikkuna.Show();
        AppContext.Instance.ChangeDate(maanantai);
        Application.DoEvents();
    }

    public void Dispose()
    {
        foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f is ReservationForm || f is LeikePoyta).ToList())
            f.Close();
        ikkuna.Close();
        ikkuna.Dispose();
        apu.Dispose();
    }

    private DataGridView Ruudukko
    {
        get { return nakyma.ReservationGrid; }
    }

    /// <summary>Portrait view: one column per employee, one row per slot "HH:mm".</summary>
    private int Sarake(Tyontekija t)
    {
        DataGridView tekijat = Kentta<DataGridView>(nakyma, "dataGridView_Tekijat");
        for (int c = 0; c < tekijat.Columns.Count; c++)
            if ((tekijat.Rows[0].Cells[c].Value as Tyontekija).Tyontekija_id == t.Tyontekija_id)
                return c;
        throw new InvalidOperationException("employee not shown");
    }

    /// <summary>The slot headers are "HH:mm" in the culture's time format (fi-FI: 09.00).</summary>
    private static string Klo(string aika)
    {
        return DateTime.Today.Add(TimeSpan.Parse(aika, System.Globalization.CultureInfo.InvariantCulture)).ToString("HH:mm");
    }

    private int Rivi(string aika)
    {
        return Ruudukko.Rows.Cast<DataGridViewRow>().Single(r => r.HeaderCell.Value.ToString() == Klo(aika)).Index;
    }

    private Varaus Solu(Tyontekija t, string aika)
    {
        return Ruudukko.Rows[Rivi(aika)].Cells[Sarake(t)].Value as Varaus;
    }

    private void Valitse(Tyontekija t, params string[] ajat)
    {
        Ruudukko.ClearSelection();
        foreach (string aika in ajat)
            Ruudukko.Rows[Rivi(aika)].Cells[Sarake(t)].Selected = true;
    }

    private void Valikosta(string kohta)
    {
        ContextMenuStrip valikko = Kentta<ContextMenuStrip>(nakyma, "Varausvalikko");
        Kutsu(nakyma, "VarausvalikkoOpening", valikko, new System.ComponentModel.CancelEventArgs());
        ToolStripItem item = Kentta<ToolStripItem>(nakyma, kohta);
        Assert.True(item.Enabled, kohta + " is disabled");
        item.PerformClick();
        Application.DoEvents();
    }

    private static Varaus Tallenna(Tyontekija t, string alkaa, string loppuu, Action<Varaus> muuta = null)
    {
        Varaus v = new Varaus
        {
            Tyontekija_id = t.Tyontekija_id,
            Toimipiste_id = paikka.Toimipiste_id,
            Aika_alkaa = maanantai.Add(TimeSpan.Parse(alkaa, System.Globalization.CultureInfo.InvariantCulture)),
            Aika_paattyy = maanantai.Add(TimeSpan.Parse(loppuu, System.Globalization.CultureInfo.InvariantCulture)),
            Teksti1 = "",
            Teksti2 = "",
        };
        if (muuta != null)
            muuta(v);
        ServiceFactory.GetReservationRepository().tallenna(v);
        return v;
    }

    private static Varaus Lue(int id)
    {
        return ServiceFactory.GetReservationRepository().anna(id);
    }

    private ReservationForm AvoinLomake()
    {
        return Application.OpenForms.OfType<ReservationForm>().Single();
    }

    [Fact]
    public void PaivanJaViikonRuudukkoRakentuuAukioloistaTyontekijoistaJaVarauksista()
    {
        Varaus v = Tallenna(tekija1, "09:00", "10:00");
        Poissaolo poissa = new Poissaolo { Tyontekija_id = tekija2.Tyontekija_id, Alkaa = maanantai, Paattyy = new DateTime(2000, 1, 1), Lisatietoja = "" };
        ServiceFactory.annaPoissaoloDAO().tallenna(poissa);
        AppContext.Instance.Refresh();

        // Day view: 08:00-16:00 in 15-minute slots, the closing time as a hidden last row.
        Assert.Equal(Klo("08:00"), Ruudukko.Rows[0].HeaderCell.Value);
        Assert.Equal(Klo("16:00"), Ruudukko.Rows[Ruudukko.Rows.Count - 1].HeaderCell.Value);
        Assert.Equal(v.Varaus_id, Solu(tekija1, "09:00").Varaus_id);
        Assert.Equal(v.Varaus_id, Solu(tekija1, "09:45").Varaus_id);
        Assert.Null(Solu(tekija1, "10:00"));
        // The absent employee's column is shaded.
        Assert.Equal(Settings.BackColorAbsence.ToArgb(), Ruudukko.Columns[Sarake(tekija2)].DefaultCellStyle.BackColor.ToArgb());

        // Week view: one column per weekday for the chosen employee; Saturday and Sunday are closed.
        // The view is rebuilt and keeps the colours of the settings.
        Color tyhja = Settings.BackColorEmpty;
        Settings.BackColorEmpty = Color.Honeydew;
        Settings.WeekView = true;
        AppContext.Instance.Refresh();
        Assert.Equal(Color.Honeydew.ToArgb(), Ruudukko.DefaultCellStyle.BackColor.ToArgb());
        Settings.BackColorEmpty = tyhja;
        Kentta<ComboBox>(nakyma, "comboBox_Asiakaspalvelija").SelectedItem = Kentta<ComboBox>(nakyma, "comboBox_Asiakaspalvelija").Items.Cast<Tyontekija>().Single(t => t.Tyontekija_id == tekija1.Tyontekija_id);
        Application.DoEvents();
        Assert.Equal(7, Ruudukko.Columns.Count);
        Assert.Equal(v.Varaus_id, (Ruudukko.Rows[Rivi("09:00")].Cells[0].Value as Varaus).Varaus_id);
        Assert.Equal(Settings.BackColorClosed.ToArgb(), Ruudukko.Rows[Rivi("09:00")].Cells[5].Style.BackColor.ToArgb());
        Settings.WeekView = false;
        poissa.Poistettu = 1;
        ServiceFactory.annaPoissaoloDAO().paivita(poissa);
    }

    [Fact]
    public void UusiVarausTallentuuJaNakyyRuudukossa()
    {
        Valitse(tekija1, "11:00", "11:15", "11:30", "11:45");
        Valikosta("Varausvalikko_varaa_valittuihin");
        ReservationForm lomake = AvoinLomake();
        Assert.Equal(Klo("12:00"), Kentta<ComboBox>(lomake, "comboBox_loppuu").Text);
        Kentta<TextBox>(lomake, "textBox_etunimi").Text = "Maija";
        Kentta<TextBox>(lomake, "textBox_sukunimi").Text = "Meikäläinen";
        Kentta<ComboBox>(lomake, "comboBox_palvelu").SelectedItem = Kentta<ComboBox>(lomake, "comboBox_palvelu").Items.Cast<Palvelu>().Single(p => p.Palvelu_id == palvelu.Palvelu_id);
        Kentta<Button>(lomake, "button_tallenna").PerformClick();
        Application.DoEvents();

        Assert.True(lomake.IsDisposed);
        Varaus tallennettu = Solu(tekija1, "11:30");
        Assert.NotNull(tallennettu);
        Assert.Equal(maanantai.AddHours(12), tallennettu.Aika_paattyy);
        Assert.Equal(palvelu.Palvelu_id, tallennettu.Palvelu_id);
        Assert.Equal("Maija", ServiceFactory.annaAsiakas(tallennettu.Asiakas_id).Etunimi);
        Assert.StartsWith("Varaus tallennettu:", apu.Viestit.Single());
    }

    [Fact]
    public void KaksoisklikkausVapaaseenAikaanAvaaLomakkeenEikaMuokkaaSolua()
    {
        // A double-click as the grid gets it: two presses on the slot, the second one of two clicks.
        int sarake = Sarake(tekija1), rivi = Rivi("08:30");
        Rectangle solu = Ruudukko.GetCellDisplayRectangle(sarake, rivi, false);
        foreach (int klikkeja in new[] { 1, 2 })
            Kutsu(Ruudukko, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, klikkeja, solu.X + 5, solu.Y + 5, 0));
        Kutsu(Ruudukko, "OnCellDoubleClick", new DataGridViewCellEventArgs(sarake, rivi));
        ReservationForm lomake = AvoinLomake();
        Assert.False(Ruudukko.IsCurrentCellInEditMode);
        Kentta<TextBox>(lomake, "textBox_etunimi").Text = "Kalle";
        Kentta<TextBox>(lomake, "textBox_sukunimi").Text = "Klikkaaja";
        Kentta<Button>(lomake, "button_tallenna").PerformClick();
        Application.DoEvents();
        Assert.Equal(maanantai.AddHours(9), Solu(tekija1, "08:45").Aika_paattyy);
    }

    [Fact]
    public void PaallekkainenVarausHylataanJaDemorajaPitaa()
    {
        Varaus olemassa = Tallenna(tekija2, "13:00", "14:00");
        ReservationForm lomake = new ReservationForm();
        lomake.alustaUusi(Klo("13:30"), Klo("14:30"), maanantai, tekija2.Tyontekija_id, paikka.Toimipiste_id);
        Kentta<Button>(lomake, "button_tallenna").PerformClick();
        Application.DoEvents();
        Assert.Equal("Työntekijällä on jo varaus tälle ajalle.", apu.Viestit.Single());
        Assert.False(lomake.IsDisposed);
        lomake.Close();

        // In demo mode the booking table may hold at most DemoAppointmentLimit rows.
        Assert.True(LicenseForm.IsDemo);
        TableGateway taulu = new TableGateway("varaukset");
        List<Varaus> lisatyt = new List<Varaus>();
        while (taulu.CountRows() < LicenseForm.DemoAppointmentLimit)
            lisatyt.Add(Tallenna(tekija2, "15:00", "15:15", x => x.Poistettu = 1));
        apu.Viestit.Clear();
        Assert.False(new ReservationController().SaveReservation(new Varaus { Tyontekija_id = tekija2.Tyontekija_id, Aika_alkaa = maanantai.AddHours(8), Aika_paattyy = maanantai.AddHours(9) }, null, null, null, false));
        Assert.Contains("100", apu.Viestit.Single());
        foreach (Varaus v in lisatyt)
            taulu.Delete("varaus_id=" + v.Varaus_id);
    }

    [Fact]
    public void VarauksenMuokkausTallentaaMuutoksen()
    {
        Varaus v = Tallenna(tekija1, "14:00", "14:30", x => x.Teksti2 = "vanha");
        AppContext.Instance.Refresh();
        Valitse(tekija1, "14:00");
        Valikosta("Varausvalikko_avaa");
        ReservationForm lomake = AvoinLomake();
        Assert.Equal(Klo("14:30"), Kentta<ComboBox>(lomake, "comboBox_loppuu").Text);
        Kentta<ComboBox>(lomake, "comboBox_loppuu").Text = "15:00";
        Kentta<TextBox>(lomake, "textBox_teksti2").Text = "uusi";
        Kentta<Button>(lomake, "button_tallenna").PerformClick();
        Application.DoEvents();

        Varaus luettu = Lue(v.Varaus_id);
        Assert.Equal(maanantai.AddHours(15), luettu.Aika_paattyy);
        Assert.Equal("uusi", luettu.Teksti2);
        Assert.StartsWith("Varaus päivitetty:", apu.Viestit.Single());
        Assert.Equal(v.Varaus_id, Solu(tekija1, "14:45").Varaus_id);
    }

    [Fact]
    public void ToistuvanVarauksenPeruutusPoistaaTulevatToistot()
    {
        ReservationForm lomake = new ReservationForm();
        lomake.alustaUusi(Klo("10:00"), Klo("10:30"), maanantai, tekija2.Tyontekija_id, paikka.Toimipiste_id);
        Kentta<CheckBox>(lomake, "checkBox_toistuva").Checked = true;
        Kentta<NumericUpDown>(lomake, "numericUpDown_kerrat").Value = 3;
        Kentta<Button>(lomake, "button_tallenna").PerformClick();
        Application.DoEvents();
        Varaus ensimmainen = Solu(tekija2, "10:00");
        List<Varaus> sarja = ServiceFactory.GetReservationRepository().haeToistuvat(ensimmainen.Varaus_id);
        Assert.Equal(new[] { 0, 7, 14 }, sarja.Select(x => (x.Aika_alkaa - maanantai.AddHours(10)).Days).OrderBy(x => x));

        Valitse(tekija2, "10:00");
        apu.Viestit.Clear();
        apu.Vastaa("kylla", "kylla");
        Valikosta("Varausvalikko_poista");
        Assert.Equal(3, apu.Viestit.Count);
        Assert.All(ServiceFactory.GetReservationRepository().haeToistuvat(ensimmainen.Varaus_id), x => Assert.Equal(1, x.Poistettu));
        Assert.Null(Solu(tekija2, "10:00"));
    }

    [Fact]
    public void LeikattuVarausLiitetaanToiseenAikaanJaTyontekijalle()
    {
        Varaus v = Tallenna(tekija1, "08:00", "08:30");
        AppContext.Instance.Refresh();
        Valitse(tekija1, "08:00", "08:15");
        Valikosta("Varausvalikko_leikkaa");
        Assert.NotNull(ReservationView.CutReservation);
        Assert.Null(Solu(tekija1, "08:00"));

        Valitse(tekija2, "12:00");
        Valikosta("Varausvalikko_liimaa");
        Varaus siirretty = Lue(v.Varaus_id);
        Assert.Equal(tekija2.Tyontekija_id, siirretty.Tyontekija_id);
        Assert.Equal(maanantai.AddHours(12), siirretty.Aika_alkaa);
        Assert.Equal(maanantai.AddHours(12.5), siirretty.Aika_paattyy);
        Assert.Null(ReservationView.CutReservation);
        Assert.Equal(v.Varaus_id, Solu(tekija2, "12:15").Varaus_id);
    }

    [Fact]
    public void TaukoJaRuokataukoVarataanValittuihin()
    {
        Valitse(tekija1, "15:30", "15:45");
        Valikosta("Varausvalikko_varaa_tauko");
        Varaus tauko = Solu(tekija1, "15:45");
        Assert.Equal(2, tauko.Tauko);
        Assert.Equal(maanantai.AddHours(16), tauko.Aika_paattyy);

        Valitse(tekija1, "12:30");
        Valikosta("varausvalikko_varaa_ruokatauko");
        Assert.Equal(1, Solu(tekija1, "12:30").Tauko);
        Assert.Equal(Settings.BackColorLunchBreak.ToArgb(), Ruudukko.Rows[Rivi("12:30")].Cells[Sarake(tekija1)].Style.BackColor.ToArgb());
    }

    [Fact]
    public void VarauksenMerkinnatTallentuvat()
    {
        Varaus v = Tallenna(tekija2, "09:00", "09:30", x => x.Poistettu = 2);
        AppContext.Instance.Refresh();

        Valitse(tekija2, "09:00");
        Valikosta("varausvalikko_eisaapunut");
        Assert.Equal(1, Lue(v.Varaus_id).Eisaapunut);

        Valitse(tekija2, "09:00");
        Valikosta("varausvalikko_vahvistaNettivaraus");
        Assert.Equal(0, Lue(v.Varaus_id).Poistettu);

        // Vapaa 1-3 and the extra-info box need the licence's extended access: the view's
        // controller does what their menu items do.
        ReservationViewController kontrolleri = AppContext.Instance.Views.Single();
        kontrolleri.vapaastiValittava(1, Solu(tekija2, "09:00"));
        Assert.True(Lue(v.Varaus_id).VapaaValintainen(1));
        kontrolleri.tallennaLisatiedot("soita ennen", Solu(tekija2, "09:00"));
        Assert.Equal("soita ennen", Lue(v.Varaus_id).Teksti2);
        Assert.Equal(Settings.BackColorNotArrived.ToArgb(), Ruudukko.Rows[Rivi("09:00")].Cells[Sarake(tekija2)].Style.BackColor.ToArgb());
    }

    [Fact]
    public void PoissaoloMerkitaanJaPoistetaanOtsikonValikosta()
    {
        DateTime tiistai = maanantai.AddDays(1);
        AppContext.Instance.ChangeDate(tiistai);
        DataGridView tekijat = Kentta<DataGridView>(nakyma, "dataGridView_Tekijat");
        ContextMenuStrip valikko = Kentta<ContextMenuStrip>(nakyma, "tekijaValikko");
        ToolStripItem kohta = Kentta<ToolStripItem>(nakyma, "merkitsePoissaolevaksiToolStripMenuItem");
        Func<List<Poissaolo>> poissaolot = () => ServiceFactory.annaPoissaoloDAO().annaKaikki().Where(p => p.Tyontekija_id == tekija1.Tyontekija_id && p.Alkaa.Date == tiistai && p.Poistettu == 0).ToList();

        Kutsu(nakyma, "DataGridView_TekijatCellMouseEnter", tekijat, new DataGridViewCellEventArgs(Sarake(tekija1), 0));
        Kutsu(nakyma, "TekijaValikkoOpening", valikko, new System.ComponentModel.CancelEventArgs());
        kohta.PerformClick();
        Assert.Single(poissaolot());
        Assert.Equal(Settings.BackColorAbsence.ToArgb(), Ruudukko.Columns[Sarake(tekija1)].DefaultCellStyle.BackColor.ToArgb());

        Kutsu(nakyma, "DataGridView_TekijatCellMouseEnter", tekijat, new DataGridViewCellEventArgs(Sarake(tekija1), 0));
        Kutsu(nakyma, "TekijaValikkoOpening", valikko, new System.ComponentModel.CancelEventArgs());
        Assert.Equal("Poista poissaolo", kohta.Text);
        kohta.PerformClick();
        Assert.Empty(poissaolot());
    }

    [Fact]
    public void PikavuoroLuoTyoryhmanListanJaVaihtoehdon()
    {
        DateTime keskiviikko = maanantai.AddDays(2);
        AppContext.Instance.ChangeDate(keskiviikko);
        Valitse(tekija2, "08:00", "11:45");
        // The employee gets a work group of their own with a shift list for the week. The menu
        // item needs the licence's feature access, so the test calls what it calls.
        apu.Vastaa("kylla");
        Kutsu(nakyma, "asetaPikavuoroTekijalle", null, false);
        Assert.Single(apu.Viestit);
        Tyontekija luettu = ServiceFactory.GetEmployeeRepository().annaKaikki().Single(t => t.Tyontekija_id == tekija2.Tyontekija_id);
        Assert.True(luettu.Tyovuororyhma_id != 0 && luettu.Tyovuororyhma_id != -1);
        List<Tyovuorovaihtoehto> vuorot = ReservationView.annaTyontekijanTyoajat(luettu, keskiviikko);
        Assert.Equal(new DateTime(2000, 1, 1, 8, 0, 0), vuorot.Single().Ke_alkaa);
        Assert.Equal(new DateTime(2000, 1, 1, 12, 0, 0), vuorot.Single().Ke_loppuu);
        tekija2.Tyovuororyhma_id = luettu.Tyovuororyhma_id;

        // Thursday of the same week: the list of the week is picked from the dialog and its
        // shift option gets Thursday's hours.
        DateTime torstai = maanantai.AddDays(3);
        AppContext.Instance.ChangeDate(torstai);
        Valitse(tekija2, "10:00", "11:45");
        apu.Ikkuna = delegate(Form d)
        {
            if (d is ShiftListPickerDialog)
                Kentta<Button>(d, "button_kayta").PerformClick();
            return true;
        };
        apu.Viestit.Clear();
        apu.Vastaa("kylla");
        Kutsu(nakyma, "asetaPikavuoroTekijalle", null, true);
        Assert.Single(apu.Viestit);
        Tyovuorovaihtoehto vuoro = ReservationView.annaTyontekijanTyoajat(luettu, torstai).Single();
        Assert.Equal(new DateTime(2000, 1, 1, 10, 0, 0), vuoro.To_alkaa);
        Assert.Equal(new DateTime(2000, 1, 1, 8, 0, 0), vuoro.Ke_alkaa);
    }

    [Fact]
    public void VaraushakuLoytaaNimellaJaAikavalilla()
    {
        Asiakas asiakas = new Asiakas { Etunimi = "Hakija", Sukunimi = "Hakuniemi" };
        ServiceFactory.GetCustomerRepository().tallenna(asiakas);
        Varaus v = Tallenna(tekija1, "15:00", "15:30", x => { x.Asiakas_id = asiakas.Asiakas_id; x.Palvelu_id = palvelu.Palvelu_id; });
        OpenForms2 haku = new OpenForms2();
        haku.Show();
        Kentta<TextBox>(haku, "boxi_hakuteksti").Text = "hakunie";
        Kentta<CheckBox>(haku, "check_aikavali").Checked = true;
        Kentta<DateTimePicker>(haku, "date_alku").Value = maanantai;
        Kentta<DateTimePicker>(haku, "date_loppu").Value = maanantai;
        Kentta<Button>(haku, "nappula_hae").PerformClick();
        DataGridView tulos = Kentta<DataGridView>(haku, "dataGrid_varaus");
        Assert.Equal(v.Varaus_id, (int)tulos.Rows.Cast<DataGridViewRow>().Single().Cells["varaus_id"].Value);
        Assert.Equal("Tiina Terapeutti", tulos.Rows[0].Cells["tyontekijan_nimi"].Value);

        // The licensed prints of the results and of the customer's bookings, on the printer's page:
        // the page number at the right above the divider (y 40), the booking's first row below it.
        asiakas.TulostaVaraukset();
        foreach (string ps in new[] { tulostimelle(e => Kutsu(haku, "printDoc_PrintPage", null, e)), tulostimelle(e => asiakas.printDoc_PrintPage(null, e)) })
        {
            PointF sivu = tekstinPaikka(ps, Translator.Translate("Hakulomake", "tulostus_sivu").Trim());
            Assert.Equal(0.72 * (827 - 80), sivu.X, 0);
            Assert.InRange(sivu.Y, 0.72 * 20, 0.72 * 40);
            Assert.InRange(tekstinPaikka(ps, Translator.Translate("Hakulomake", "tulostus_paiva")).Y, 0.72 * 80, 0.72 * 100);
        }

        // The next day's range finds nothing.
        Kentta<DateTimePicker>(haku, "date_alku").Value = maanantai.AddDays(1);
        Kentta<DateTimePicker>(haku, "date_loppu").Value = maanantai.AddDays(1);
        Kentta<Button>(haku, "nappula_hae").PerformClick();
        Assert.Empty(tulos.Rows.Cast<DataGridViewRow>());

        // A booking without a customer is found by its day and printed like the others.
        Varaus ilman = Tallenna(tekija1, "16:00", "16:30", x => { x.Aika_alkaa = x.Aika_alkaa.AddDays(21); x.Aika_paattyy = x.Aika_paattyy.AddDays(21); x.Palvelu_id = palvelu.Palvelu_id; });
        Kentta<TextBox>(haku, "boxi_hakuteksti").Text = "";
        Kentta<DateTimePicker>(haku, "date_alku").Value = maanantai.AddDays(21);
        Kentta<DateTimePicker>(haku, "date_loppu").Value = maanantai.AddDays(21);
        Kentta<Button>(haku, "nappula_hae").PerformClick();
        Assert.Equal(ilman.Varaus_id, (int)tulos.Rows.Cast<DataGridViewRow>().Single().Cells["varaus_id"].Value);
        typeof(OpenForms2).GetField("tulostettujaYhteensa", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(haku, 0);
        Assert.Contains(sivunTekstit(tulostimelle(e => Kutsu(haku, "printDoc_PrintPage", null, e))), s => s.EndsWith(Klo("16:30")));

        // Deleting in the calendar a booking that the search does not list leaves the list as it is.
        AppContext.Instance.Refresh();
        Valitse(tekija1, "15:00");
        apu.Vastaa("kylla");
        Valikosta("Varausvalikko_poista");
        Assert.Equal(1, Lue(v.Varaus_id).Poistettu);
        Assert.Single(tulos.Rows.Cast<DataGridViewRow>());
        haku.Close();
    }

    [Fact]
    public void PaivanakymaTulostuuSivunReunustenSisaanJaTulostusPaattyy()
    {
        Tallenna(tekija1, "10:00", "10:30");
        AppContext.Instance.Refresh();
        typeof(ReservationView).GetField("MyDataGridViewPrinter", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(nakyma,
            new DataGridViewPrinter(Ruudukko, new PrintDocument(), true, true, "Keskusta", new Font("Arial", 12), Color.Black, false));
        using (Bitmap kuva = new Bitmap(827, 1169))
        {
            // The view's PrintPage handler draws the pages as the print job hands them out (at most 50).
            Func<Rectangle, int> tulosta = reunat =>
            {
                PrintPageEventArgs e;
                int sivuja = 0;
                do
                {
                    using (Graphics g = Graphics.FromImage(kuva))
                    {
                        g.Clear(Color.White);
                        e = new PrintPageEventArgs(g, reunat, new Rectangle(0, 0, 827, 1169), new PageSettings());
                        Kutsu(nakyma, "MyPrintDocument_PrintPage", null, e);
                    }
                } while (e.HasMorePages && ++sivuja < 50);
                return sivuja + 1;
            };
            Func<Rectangle, Func<Color, bool>, bool> kuvassa = (alue, ehto) => Enumerable.Range(0, alue.Width / 2)
                .Any(x => Enumerable.Range(0, alue.Height / 2).Any(y => ehto(kuva.GetPixel(alue.X + 2 * x, alue.Y + 2 * y))));

            // A4 with the view's margins (0, 0, 50, 50): the day on one page, nothing in the top margin.
            Assert.Equal(1, tulosta(new Rectangle(0, 50, 827, 1069)));
            Assert.False(kuvassa(new Rectangle(0, 0, 827, 50), c => c.ToArgb() != Color.White.ToArgb()));
            Assert.True(kuvassa(new Rectangle(0, 50, 827, 1069), c => c.ToArgb() == Settings.BookingBackColor.ToArgb()));
            // Margins that hold not even the title: each page still takes a row, and the print ends.
            Assert.InRange(tulosta(new Rectangle(0, 50, 827, 10)), 2, 49);
        }
        // On the printer's own page the texts print too: the title, the slots, and over each column its
        // employee, named by the print button (its dialog cancelled here); a name too long for its cell on one line.
        Kutsu(nakyma, "Button_tulostaClick", null, EventArgs.Empty);
        List<string> tekstit = sivunTekstit(tulostimelle(e => Kutsu(nakyma, "MyPrintDocument_PrintPage", null, e)));
        Assert.Contains(Klo("10:00"), tekstit);
        Assert.Contains("Tiina Terapeutti", tekstit);
        Assert.Contains(tekstit, t => t.StartsWith("Pekka Hierojam"));
    }

    [Fact]
    public void ValilehtiJokaiselleToimipisteelleLisenssinRajoissa()
    {
        // Demo mode allows LicenseForm.BranchCount sites; a notice tells of the rest.
        int paikkoja = ServiceFactory.GetBranches(true).Count(t => t.Poistettu != 1);
        // A limit of 9 or more means no limit.
        int naytetaan = LicenseForm.BranchCount < 9 ? Math.Min(paikkoja, LicenseForm.BranchCount) : paikkoja;
        TabsForm valilehdet = new TabsForm(null);
        TabControl tabit = Kentta<TabControl>(valilehdet, "tabControl1");
        Assert.Equal(naytetaan < paikkoja ? 1 : 0, apu.Viestit.Count);
        Assert.Equal(naytetaan, tabit.TabPages.Count);
        Assert.Equal(tabit.TabPages.Count, AppContext.Instance.Views.Count);
        Assert.IsType<ReservationView>(tabit.TabPages[0].Controls[0]);
        valilehdet.Dispose();
    }

    [Fact]
    public void PikavarausKirjoitetaanRuudukkoon()
    {
        Valitse(tekija1, "13:00", "13:15");
        ToolStripTextBox teksti = Kentta<ToolStripTextBox>(nakyma, "pikaVaraus");
        ToolStripItem varaa = Kentta<ToolStripItem>(nakyma, "varaaPikavarausToolStripMenuItem");
        Assert.False(varaa.Enabled);
        teksti.Text = "Ville Virtanen niska jumissa";
        Assert.True(varaa.Enabled);
        Kentta<ToolStripComboBox>(nakyma, "boxi_liitetaanko_korttiin").SelectedIndex = 0;
        varaa.PerformClick();
        Application.DoEvents();

        Varaus pika = Solu(tekija1, "13:15");
        Assert.Equal(maanantai.AddHours(13.5), pika.Aika_paattyy);
        Assert.Equal("niska jumissa", pika.Teksti1);
        Asiakas asiakas = ServiceFactory.annaAsiakas(pika.Asiakas_id);
        Assert.Equal("Virtanen", asiakas.Sukunimi);

        // Typing the name again offers the customer, and booking for them opens the booking form.
        Valitse(tekija1, "14:00");
        teksti.Text = "Ville Virt";
        ToolStripComboBox ennusteet = Kentta<ToolStripComboBox>(nakyma, "ennusteBoxi");
        ennusteet.SelectedItem = ennusteet.Items.Cast<Asiakas>().Single(a => a.Asiakas_id == asiakas.Asiakas_id);
        Kentta<ToolStripItem>(nakyma, "nappula_pikavaraus_vanha").PerformClick();
        Assert.Equal("Virtanen", Kentta<TextBox>(AvoinLomake(), "textBox_sukunimi").Text);
    }

    [Fact]
    public void PikavarauksetKirjoitetaanPerakkainEriAikoihin()
    {
        // Typed on the keyboard on one selected slot after another: two are booked from the menu,
        // the next two closed as Escape closes it.
        ContextMenuStrip valikko = Kentta<ContextMenuStrip>(nakyma, "pikaVarausValikko");
        Kentta<ToolStripComboBox>(nakyma, "boxi_liitetaanko_korttiin").SelectedIndex = 0;
        Ruudukko.Focus();
        foreach (string aika in new[] { "08:00", "08:30", "09:30", "09:45" })
        {
            Valitse(tekija2, aika);
            Nappaile("liisa laine");
            Assert.True(valikko.Visible, aika);
            Assert.Equal("Liisa laine", Kentta<ToolStripTextBox>(nakyma, "pikaVaraus").Text);
            if (aika.StartsWith("09"))
                valikko.Close(ToolStripDropDownCloseReason.Keyboard);
            else
            {
                // A click on the item as the menu gets it.
                Rectangle kohta = Kentta<ToolStripItem>(nakyma, "varaaPikavarausToolStripMenuItem").Bounds;
                foreach (string tapahtuma in new[] { "OnMouseMove", "OnMouseDown", "OnMouseUp" })
                    Kutsu(valikko, tapahtuma, new MouseEventArgs(MouseButtons.Left, 1, kohta.X + 5, kohta.Y + 5, 0));
            }
            Pumppaa();
        }
        Assert.Equal("laine", ServiceFactory.annaAsiakas(Solu(tekija2, "08:00").Asiakas_id).Sukunimi);
        Assert.Equal("laine", ServiceFactory.annaAsiakas(Solu(tekija2, "08:30").Asiakas_id).Sukunimi);
    }

    [Fact]
    public void OikeaPainikeJattaaValitutAjatValikolle()
    {
        // A right-click as the grid gets it, inside the selected slots.
        Action<string> oikea = aika =>
        {
            Rectangle solu = Ruudukko.GetCellDisplayRectangle(Sarake(tekija2), Rivi(aika), false);
            Kutsu(Ruudukko, "OnMouseDown", new MouseEventArgs(MouseButtons.Right, 1, solu.X + 5, solu.Y + 5, 0));
        };
        Valitse(tekija2, "11:00", "11:15", "11:30", "11:45");
        oikea("11:30");
        Valikosta("varausvalikko_varaa_ruokatauko");
        Varaus tauko = Solu(tekija2, "11:30");
        Assert.Equal(maanantai.AddHours(11), tauko.Aika_alkaa);
        Assert.Equal(maanantai.AddHours(12), tauko.Aika_paattyy);

        Valitse(tekija2, "14:00", "14:15");
        oikea("14:00");
        Valikosta("Varausvalikko_varaa_valittuihin");
        Assert.Equal(Klo("14:00"), Kentta<ComboBox>(AvoinLomake(), "comboBox_alkaa").Text);
        Assert.Equal(Klo("14:30"), Kentta<ComboBox>(AvoinLomake(), "comboBox_loppuu").Text);
    }

    [Fact]
    public void TaukoKaikilleAjoilleKestaaAukiolonLoppuun()
    {
        // Every slot selected (Ctrl+A, which on Mono takes the hidden closing-time row or column
        // too): one break for each employee, from opening to closing, in either layout.
        foreach (bool vaaka in new[] { false, true })
        {
            DateTime perjantai = maanantai.AddDays(vaaka ? 11 : 4);
            Settings.LandscapeView = vaaka;
            AppContext.Instance.ChangeDate(perjantai);
            Application.DoEvents();
            Ruudukko.SelectAll();
            Valikosta("Varausvalikko_varaa_tauko");
            List<Varaus> tauot = Ruudukko.Rows.Cast<DataGridViewRow>().SelectMany(r => r.Cells.Cast<DataGridViewCell>())
                .Select(c => c.Value as Varaus).Where(v => v != null).GroupBy(v => v.Varaus_id).Select(g => g.First()).ToList();
            Assert.Equal(new[] { tekija1.Tyontekija_id, tekija2.Tyontekija_id }.OrderBy(i => i), tauot.Select(v => v.Tyontekija_id).OrderBy(i => i));
            Assert.All(tauot, v => Assert.Equal(perjantai.AddHours(8), v.Aika_alkaa));
            Assert.All(tauot, v => Assert.Equal(perjantai.AddHours(16), v.Aika_paattyy));
        }
    }

    [Fact]
    public void ViikkonakymanTaukoKeskiyohonPaattyySamanaYona()
    {
        // A site open until midnight on Mondays; its week view, with the picker on Sunday.
        Toimipiste ilta = UusiToimipiste();
        ServiceFactory.Aukiolot().tallenna(new Aukiolo { Toimipiste_id = ilta.Toimipiste_id, Ma_loppuu = new DateTime(2000, 1, 1, 23, 59, 59) });
        Tyontekija yo = new Tyontekija { Etunimi = "Yrjö", Sukunimi = "Iltavuoro", Toimipiste_id = ilta.Toimipiste_id };
        ServiceFactory.GetEmployeeRepository().tallenna(yo);
        BranchHours.muodostaTiedot(true);
        Settings.WeekView = true;
        nakyma = new ReservationView(ilta.Toimipiste_id, AppContext.Instance);
        ikkuna.Controls.Add(nakyma);
        nakyma.BringToFront();
        AppContext.Instance.ChangeDate(maanantai.AddDays(6));
        Application.DoEvents();

        // A quick break on Monday's last slot, 23:45, runs until the midnight that ends Monday.
        Ruudukko.ClearSelection();
        Ruudukko.Rows[Rivi("23:45")].Cells[0].Selected = true;
        Valikosta("Varausvalikko_varaa_tauko");
        Varaus tauko = Ruudukko.Rows[Rivi("23:45")].Cells[0].Value as Varaus;
        Assert.Equal(maanantai.AddHours(23).AddMinutes(45), tauko.Aika_alkaa);
        Assert.Equal(maanantai.AddDays(1), tauko.Aika_paattyy);
    }

    [Fact]
    public void MaksetuksiMerkittyVarausVaritetaanMaksetuksi()
    {
        DateTime torstai = maanantai.AddDays(3);
        AppContext.Instance.ChangeDate(torstai);
        Action<Varaus> torstainaHieronta = x =>
        {
            x.Aika_alkaa = x.Aika_alkaa.AddDays(3);
            x.Aika_paattyy = x.Aika_paattyy.AddDays(3);
            x.Palvelu_id = palvelu.Palvelu_id;
        };
        Varaus v = Tallenna(tekija2, "09:00", "10:00", torstainaHieronta);
        AppContext.Instance.Refresh();
        Valitse(tekija2, "09:00");
        Valikosta("merkitseMaksetuksiToolStripMenuItem");

        Laskutapahtuma rivi = ServiceFactory.GetBillingTransactionService().annaKaikki().Single(t => t.Tyyppi == 3 && t.Tapahtuma_id == v.Varaus_id);
        Assert.Equal(palvelu.Hinta, ServiceFactory.annaMaksusuoritusDAO().haeLaskulla(rivi.Lasku_id).Sum(m => m.Summa));
        Assert.Equal(Settings.BackColorPaid.ToArgb(), Ruudukko.Rows[Rivi("09:00")].Cells[Sarake(tekija2)].Style.BackColor.ToArgb());

        // Billed first, the invoice window closed unsaved, then marked paid: the booking's
        // transaction goes onto the new invoice with the payment.
        Varaus laskutettu = Tallenna(tekija2, "11:00", "12:00", torstainaHieronta);
        AppContext.Instance.Refresh();
        Valitse(tekija2, "11:00");
        Valikosta("laskutaVarausToolStripMenuItem");
        Application.OpenForms.OfType<InvoiceForm>().Single().Close();
        Valikosta("merkitseMaksetuksiToolStripMenuItem");

        rivi = ServiceFactory.GetBillingTransactionService().annaKaikki().Single(t => t.Tyyppi == 3 && t.Tapahtuma_id == laskutettu.Varaus_id);
        Assert.NotEqual(0, rivi.Lasku_id);
        Assert.Equal(palvelu.Hinta, ServiceFactory.annaMaksusuoritusDAO().haeLaskulla(rivi.Lasku_id).Sum(m => m.Summa));
    }
}
