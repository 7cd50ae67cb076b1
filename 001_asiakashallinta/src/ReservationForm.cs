using System;
using System.Collections.Generic;
using System.Windows.Forms;
using log4net;
using Utils.MessageBoxExLib;
using asiakashallinta;

/// <summary>
/// Varauslomake: uuden varauksen teko ja vanhan muokkaus. Asiakas haetaan nimellä tai
/// annetaan uutena; tallennus ja poisto tehdään ReservationControllerin kautta.
/// </summary>
public partial class ReservationForm : BrivavikForm
{
    private static readonly ILog log = LogManager.GetLogger(typeof(ReservationForm));

    private ReservationController kontrolleri;
    // Muokattava varaus; null, kun tehdään uutta varausta.
    private Varaus vanha = null;
    // Varauksen asiakas: haettu, uusi (Asiakas_id -1) tai null, jos varaus tehdään ilman asiakasta.
    private Asiakas asiakas = null;
    private int toimipiste_id = -1;

    public ReservationForm()
    {
        InitializeComponent();
        paivitaTekstit();
        kontrolleri = new ReservationController(this);
        LicenseChecker2.RegisterForm(this);

        // Kellonajat varausyksikön välein 00:00 - 24:00.
        TimeSpan yksikko = BranchHours.GetSlotLength();
        if (yksikko.TotalMinutes > 0)
        {
            for (TimeSpan t = TimeSpan.Zero; t <= new TimeSpan(1, 0, 0, 0); t = t.Add(yksikko))
            {
                string aika = t.Days == 1 ? "24:00" : new DateTime(t.Ticks).ToString("HH:mm");
                comboBox_alkaa.Items.Add(aika);
                comboBox_loppuu.Items.Add(aika);
            }
        }

        Palvelu eiPalvelua = new Palvelu();
        eiPalvelua.Nimi = Translator.Translate("Varauslomake", "ei_palvelua");
        comboBox_palvelu.Items.Add(eiPalvelua);
        foreach (Palvelu p in ServiceFactory.GetServices(false))
        {
            if (p.Poistettu == 0)
            {
                comboBox_palvelu.Items.Add(p);
            }
        }
        comboBox_palvelu.SelectedIndex = 0;
        comboBox_jakso.SelectedIndex = 1;
    }

    /// <summary>
    /// Asettaa lomakkeen tekstit valitulla kielellä.
    /// </summary>
    private void paivitaTekstit()
    {
        this.Text = Translator.Translate("Varauslomake", "otsikko");
        groupBox_asiakas.Text = Translator.Translate("Varauslomake", "group_asiakas");
        label_etunimi.Text = Translator.Translate("Varauslomake", "label_etunimi");
        label_sukunimi.Text = Translator.Translate("Varauslomake", "label_sukunimi");
        label_puhelin.Text = Translator.Translate("Varauslomake", "label_puhelin");
        button_hae.Text = Translator.Translate("Varauslomake", "button_hae");
        button_uusi_asiakas.Text = Translator.Translate("Varauslomake", "button_uusi_asiakas");
        label_asiakas.Text = Translator.Translate("Varauslomake", "ei_asiakasta");
        label_saapumatta.Text = "";
        label_palvelu.Text = Translator.Translate("Varauslomake", "label_palvelu");
        label_tyontekija.Text = Translator.Translate("Varauslomake", "label_tyontekija");
        label_paiva.Text = Translator.Translate("Varauslomake", "label_paiva");
        label_alkaa.Text = Translator.Translate("Varauslomake", "label_alkaa");
        label_loppuu.Text = Translator.Translate("Varauslomake", "label_loppuu");
        label_teksti1.Text = Translator.Translate("Varauslomake", "label_teksti1");
        label_teksti2.Text = Translator.Translate("Varauslomake", "label_teksti2");
        checkBox_toistuva.Text = Translator.Translate("Varauslomake", "check_toistuva");
        label_vali.Text = Translator.Translate("Varauslomake", "label_vali");
        label_kerrat.Text = Translator.Translate("Varauslomake", "label_kerrat");
        comboBox_jakso.Items.Clear();
        comboBox_jakso.Items.Add(Translator.Translate("Varauslomake", "jakso_paiva"));
        comboBox_jakso.Items.Add(Translator.Translate("Varauslomake", "jakso_viikko"));
        comboBox_jakso.Items.Add(Translator.Translate("Varauslomake", "jakso_kuukausi"));
        button_tallenna.Text = Translator.Translate("Varauslomake", "button_tallenna");
        button_poista.Text = Translator.Translate("Varauslomake", "button_poista");
        button_peruuta.Text = Translator.Translate("Varauslomake", "button_peruuta");
    }

    /// <summary>
    /// Avaa lomakkeen uudelle varaukselle valittuun kohtaan.
    /// </summary>
    /// <param name="alkaa">Alkamisaika muodossa HH:mm.</param>
    /// <param name="loppuu">Päättymisaika muodossa HH:mm ("24:00" = päivän loppu).</param>
    /// <param name="pvm">Varauksen päivä.</param>
    /// <param name="tyontekija">Työntekijän id.</param>
    /// <param name="toimipiste">Toimipisteen id.</param>
    /// <param name="valittuAsiakas">Asiakas, jolle varataan, tai null.</param>
    public void alustaUusi(string alkaa, string loppuu, DateTime pvm, int tyontekija, int toimipiste, Asiakas valittuAsiakas = null)
    {
        vanha = null;
        toimipiste_id = toimipiste;
        taytaTyontekijat(tyontekija);
        dateTimePicker_paiva.Value = pvm.Date;
        comboBox_alkaa.Text = alkaa;
        comboBox_loppuu.Text = loppuu;
        button_poista.Visible = false;
        if (valittuAsiakas != null)
        {
            kontrolleri.ShowCustomer(valittuAsiakas.Asiakas_id);
        }
        Show();
    }

    /// <summary>
    /// Avaa lomakkeen uudelle varaukselle etäyhteydellä tulleelle asiakkaalle: loytyi kertoo,
    /// onko asiakas jo tallennettu, muuten asiakas tallennetaan varauksen mukana.
    /// </summary>
    public void alustaUusi(bool loytyi, Asiakas uusiAsiakas)
    {
        vanha = null;
        taytaTyontekijat(-1);
        dateTimePicker_paiva.Value = DateTime.Today;
        button_poista.Visible = false;
        if (loytyi)
        {
            kontrolleri.ShowCustomer(uusiAsiakas.Asiakas_id);
        }
        else
        {
            uusiAsiakas.Asiakas_id = -1;
            lueAsiakastiedot(uusiAsiakas, null);
        }
        Show();
    }

    /// <summary>
    /// Avaa olemassa olevan varauksen muokattavaksi.
    /// </summary>
    public void alustaVanha(Varaus varaus)
    {
        vanha = varaus;
        toimipiste_id = varaus.Toimipiste_id;
        taytaTyontekijat(varaus.Tyontekija_id);
        dateTimePicker_paiva.Value = varaus.Aika_alkaa.Date;
        comboBox_alkaa.Text = varaus.Aika_alkaa.ToString("HH:mm");
        // Keskiyöhön päättyvä varaus näytetään päättyväksi 24:00.
        if (varaus.Aika_paattyy.Date > varaus.Aika_alkaa.Date && varaus.Aika_paattyy.TimeOfDay == TimeSpan.Zero)
        {
            comboBox_loppuu.Text = "24:00";
        }
        else
        {
            comboBox_loppuu.Text = varaus.Aika_paattyy.ToString("HH:mm");
        }
        foreach (object o in comboBox_palvelu.Items)
        {
            if ((o as Palvelu).Palvelu_id == varaus.Palvelu_id)
            {
                comboBox_palvelu.SelectedItem = o;
            }
        }
        textBox_teksti1.Text = varaus.Teksti1;
        textBox_teksti2.Text = varaus.Teksti2;
        // Toistot luodaan vain uudelle varaukselle.
        checkBox_toistuva.Enabled = false;
        button_poista.Visible = true;
        if (varaus.Asiakas_id != 0 && varaus.Asiakas_id != -1)
        {
            kontrolleri.ShowCustomer(varaus.Asiakas_id);
        }
        Show();
    }

    /// <summary>
    /// Täyttää työntekijälistan (toimipisteen työntekijät, jos toimipiste tiedetään) ja valitsee annetun.
    /// </summary>
    private void taytaTyontekijat(int valittava)
    {
        comboBox_tyontekija.Items.Clear();
        foreach (Tyontekija t in ServiceFactory.GetEmployees())
        {
            if (t.Poistettu == 1 || (toimipiste_id != -1 && t.Toimipiste_id != toimipiste_id && t.Tyontekija_id != valittava))
            {
                continue;
            }
            comboBox_tyontekija.Items.Add(t);
            if (t.Tyontekija_id == valittava)
            {
                comboBox_tyontekija.SelectedItem = t;
            }
        }
    }

    /// <summary>
    /// Näyttää asiakkaan tiedot (ReservationController.ShowCustomer kutsuu).
    /// </summary>
    /// <param name="a">Asiakas.</param>
    /// <param name="peruuttamattomatKerrat">Teksti peruuttamattomista käynneistä tai null.</param>
    public void lueAsiakastiedot(Asiakas a, string peruuttamattomatKerrat)
    {
        asiakas = a;
        textBox_etunimi.Text = a.Etunimi;
        textBox_sukunimi.Text = a.Sukunimi;
        textBox_puhelin.Text = a.Puhelinnumero;
        if (a.Asiakas_id == -1)
        {
            label_asiakas.Text = Translator.Translate("Varauslomake", "uusi_asiakas");
        }
        else
        {
            label_asiakas.Text = Translator.Translate("Yleiset", "asiakas") + ": " + a.Etunimi + " " + a.Sukunimi;
        }
        label_saapumatta.Text = peruuttamattomatKerrat == null ? "" : peruuttamattomatKerrat;
    }

    /// <summary>
    /// Tietokantahaku alkaa: odotuskursori ja painikkeet pois käytöstä.
    /// </summary>
    public void tietoaHaetaan()
    {
        Cursor = Cursors.WaitCursor;
        button_tallenna.Enabled = false;
        button_poista.Enabled = false;
        button_hae.Enabled = false;
    }

    /// <summary>
    /// Tietokantahaku päättyi.
    /// </summary>
    public void tietoaEiHaeta()
    {
        Cursor = Cursors.Default;
        button_tallenna.Enabled = true;
        button_poista.Enabled = true;
        button_hae.Enabled = true;
    }

    void Button_haeClick(object sender, EventArgs e)
    {
        listBox_asiakkaat.Items.Clear();
        List<Asiakas> loydetyt = kontrolleri.SearchCustomers(textBox_etunimi.Text.Trim(), textBox_sukunimi.Text.Trim(), 0);
        foreach (Asiakas a in loydetyt)
        {
            listBox_asiakkaat.Items.Add(a);
        }
    }

    void ListBox_asiakkaatSelectedIndexChanged(object sender, EventArgs e)
    {
        Asiakas valittu = listBox_asiakkaat.SelectedItem as Asiakas;
        if (valittu != null)
        {
            kontrolleri.ShowCustomer(valittu.Asiakas_id);
        }
    }

    void Button_uusi_asiakasClick(object sender, EventArgs e)
    {
        Asiakas uusi = new Asiakas();
        uusi.Etunimi = textBox_etunimi.Text.Trim();
        uusi.Sukunimi = textBox_sukunimi.Text.Trim();
        uusi.Puhelinnumero = textBox_puhelin.Text.Trim();
        listBox_asiakkaat.ClearSelected();
        lueAsiakastiedot(uusi, null);
    }

    void ComboBox_palveluSelectedIndexChanged(object sender, EventArgs e)
    {
        // Uudelle varaukselle palvelun kesto antaa päättymisajan.
        Palvelu palvelu = comboBox_palvelu.SelectedItem as Palvelu;
        DateTime alku;
        if (vanha == null && palvelu != null && palvelu.Palvelu_id != 0 && palvelu.Palvelu_id != -1 && palvelu.Kesto > 0 && lueAika(comboBox_alkaa.Text, out alku))
        {
            DateTime loppu = alku.AddMinutes(palvelu.Kesto);
            comboBox_loppuu.Text = loppu.Date > alku.Date ? "24:00" : loppu.ToString("HH:mm");
        }
    }

    /// <summary>
    /// Lukee kellonajan "HH:mm" valitulle päivälle; "24:00" on seuraavan päivän alku.
    /// </summary>
    private bool lueAika(string teksti, out DateTime aika)
    {
        aika = dateTimePicker_paiva.Value.Date;
        string[] osat = teksti.Trim().Split(':', '.');
        int tunnit, minuutit;
        if (osat.Length != 2 || !int.TryParse(osat[0], out tunnit) || !int.TryParse(osat[1], out minuutit)
            || tunnit < 0 || minuutit < 0 || minuutit > 59 || tunnit > 24 || (tunnit == 24 && minuutit > 0))
        {
            return false;
        }
        aika = aika.AddHours(tunnit).AddMinutes(minuutit);
        return true;
    }

    void Button_tallennaClick(object sender, EventArgs e)
    {
        DateTime alku, loppu;
        if (!lueAika(comboBox_alkaa.Text, out alku) || !lueAika(comboBox_loppuu.Text, out loppu))
        {
            naytaVirhe(Translator.Translate("Varaus", "virheellinen_aika"));
            return;
        }
        Tyontekija tekija = comboBox_tyontekija.SelectedItem as Tyontekija;
        if (tekija == null)
        {
            naytaVirhe(Translator.Translate("Varauslomake", "valitse_tyontekija"));
            return;
        }
        // Nimet kirjoitettu, mutta asiakasta ei haettu: varaus tehdään uudelle asiakkaalle.
        if (asiakas == null && (textBox_etunimi.Text.Trim().Length > 0 || textBox_sukunimi.Text.Trim().Length > 0))
        {
            Button_uusi_asiakasClick(sender, e);
        }
        if (asiakas != null && asiakas.Asiakas_id == -1)
        {
            asiakas.Etunimi = textBox_etunimi.Text.Trim();
            asiakas.Sukunimi = textBox_sukunimi.Text.Trim();
            asiakas.Puhelinnumero = textBox_puhelin.Text.Trim();
        }

        // Muokattaessa muutetaan kopiota, jotta peruttu tallennus ei muuta näkymän varausta.
        Varaus varaus = vanha == null ? new Varaus() : new Varaus(vanha);
        varaus.Aika_alkaa = alku;
        varaus.Aika_paattyy = loppu;
        varaus.Tyontekija_id = tekija.Tyontekija_id;
        varaus.Toimipiste_id = toimipiste_id != -1 ? toimipiste_id : tekija.Toimipiste_id;
        varaus.Palvelu_id = (comboBox_palvelu.SelectedItem as Palvelu).Palvelu_id;
        varaus.Teksti1 = textBox_teksti1.Text;
        varaus.Teksti2 = textBox_teksti2.Text;
        if (asiakas != null)
        {
            varaus.Asiakas_id = asiakas.Asiakas_id;
        }

        if (checkBox_toistuva.Checked && vanha == null)
        {
            tallennaToistuvat(varaus, tekija);
        }
        else
        {
            kontrolleri.SaveReservation(varaus, asiakas, tekija, vanha, true);
        }
    }

    /// <summary>
    /// Tallentaa varauksen ja sen toistot. Sarjan tunnus (Toistuva_id) on ensimmäisen varauksen id.
    /// Päällekkäinen tai demorajan ylittävä toisto keskeyttää sarjan; jo tallennetut jäävät.
    /// </summary>
    private void tallennaToistuvat(Varaus varaus, Tyontekija tekija)
    {
        ReservationController sarja = new ReservationController();
        if (!sarja.SaveReservation(varaus, asiakas, tekija, null, false))
        {
            return;
        }
        int jakso = comboBox_jakso.SelectedIndex + 1;
        int vali = (int)numericUpDown_vali.Value;
        varaus.Toistuva_id = varaus.Varaus_id;
        varaus.Toistuva_jakso = jakso;
        varaus.Toistuva_vali = vali;
        try
        {
            ServiceFactory.GetReservationRepository().paivita(varaus);
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            Huomiolomake huomio = new Huomiolomake(ex);
            huomio.ShowDialog();
            return;
        }
        int tallennettu = 1;
        for (int i = 1; i < (int)numericUpDown_kerrat.Value; i++)
        {
            Varaus toisto = new Varaus(varaus);
            toisto.Varaus_id = -1;
            toisto.Aika_alkaa = siirra(varaus.Aika_alkaa, jakso, vali * i);
            toisto.Aika_paattyy = siirra(varaus.Aika_paattyy, jakso, vali * i);
            if (!sarja.SaveReservation(toisto, null, tekija, null, false))
            {
                break;
            }
            tallennettu++;
        }
        MessageBoxEx ilmoitus = ServiceFactory.CreateMessageBox();
        ilmoitus.Caption = Translator.Translate("Varauslomake", "varaus_onnistunut_otsikko");
        ilmoitus.Text = Translator.Translate("Varauslomake", "toistuvat_tallennettu") + " " + tallennettu;
        ilmoitus.Show();
        Close();
    }

    private static DateTime siirra(DateTime aika, int jakso, int maara)
    {
        switch (jakso)
        {
            case 1:
                return aika.AddDays(maara);
            case 3:
                return aika.AddMonths(maara);
            default:
                return aika.AddDays(7 * maara);
        }
    }

    private void naytaVirhe(string teksti)
    {
        MessageBoxEx virhe = ServiceFactory.CreateMessageBox();
        virhe.Caption = Translator.Translate("Yleiset", "virhe_otsikko");
        virhe.Text = teksti;
        virhe.Show();
    }

    void Button_poistaClick(object sender, EventArgs e)
    {
        if (vanha != null)
        {
            kontrolleri.DeleteReservation(vanha);
        }
    }

    void Button_peruutaClick(object sender, EventArgs e)
    {
        Close();
    }

    void CheckBox_toistuvaCheckedChanged(object sender, EventArgs e)
    {
        comboBox_jakso.Enabled = checkBox_toistuva.Checked;
        numericUpDown_vali.Enabled = checkBox_toistuva.Checked;
        numericUpDown_kerrat.Enabled = checkBox_toistuva.Checked;
    }

    void ReservationFormFormClosed(object sender, FormClosedEventArgs e)
    {
        LicenseChecker2.UnregisterForm(this);
        // Näkymät päivitetään, jotta tallennettu tai muokattu varaus näkyy.
        if (AppContext.Instance != null)
        {
            AppContext.Instance.Refresh();
        }
    }
}
