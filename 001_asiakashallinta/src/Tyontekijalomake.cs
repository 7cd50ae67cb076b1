using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Utils.MessageBoxExLib;
using asiakashallinta;

/// <summary>
/// Työntekijälomake: työntekijät, heidän toimipisteensä, työryhmänsä, työsuhteen ajat,
/// kirjautumistunnus ja salasana (tallennetaan tiivisteenä, kuten kirjautuminen sen tarkistaa)
/// sekä poissaolot. Tietokannan käsittely tehdään EmployeeFormPresenterin kautta.
/// </summary>
public partial class Tyontekijalomake : BrivavikForm, IEmployeeView
{
    private static readonly log4net.ILog log = log4net.LogManager.GetLogger(typeof(Tyontekijalomake));

    private EmployeeFormPresenter presenter;
    private List<Tyontekija> tyontekijat = new List<Tyontekija>();
    private List<Toimipiste> toimipisteet = new List<Toimipiste>();
    private List<Tyoryhma> ryhmat = new List<Tyoryhma>();

    public Tyontekijalomake()
    {
        InitializeComponent();
        paivitaTekstit();
        presenter = new EmployeeFormPresenter(this);
        presenter.LoadFormData();
        tyhjennaKentat();
    }

    private void paivitaTekstit()
    {
        Text = Translator.Translate("Tyontekijalomake", "form_otsikko");
        label_tyontekijat.Text = Translator.Translate("Tyontekijalomake", "label_tyontekijat");
        label_etunimi.Text = Translator.Translate("Tyontekijalomake", "label_etunimi");
        label_sukunimi.Text = Translator.Translate("Tyontekijalomake", "label_sukunimi");
        label_toimipiste.Text = Translator.Translate("Tyontekijalomake", "label_toimipiste");
        label_tyoryhma.Text = Translator.Translate("Tyontekijalomake", "label_tyoryhma");
        label_alkaa.Text = Translator.Translate("Tyontekijalomake", "label_tyosuhde_alkaa");
        label_paattyy.Text = Translator.Translate("Tyontekijalomake", "label_tyosuhde_paattyy");
        check_netissa.Text = Translator.Translate("Tyontekijalomake", "check_netissa");
        label_kayttajatunnus.Text = Translator.Translate("Tyontekijalomake", "label_kayttajatunnus");
        label_salasana.Text = Translator.Translate("Tyontekijalomake", "label_salasana");
        label_poissaolot.Text = Translator.Translate("Tyontekijalomake", "label_poissaolot");
        button_uusi.Text = Translator.Translate("Tyontekijalomake", "button_uusi");
        button_tallenna.Text = Translator.Translate("Tyontekijalomake", "button_tallenna");
        button_poista.Text = Translator.Translate("Tyontekijalomake", "button_poista");
        button_poissaolot.Text = Translator.Translate("Tyontekijalomake", "button_poissaolot");
        button_sulje.Text = Translator.Translate("Tyontekijalomake", "button_sulje");
        status_teksti.Text = Translator.Translate("Yleiset", "status_normaalitila");
    }

    // ---------------------------------------------------------------- IEmployeeView

    public void suoritetaanToimintoa(int prosentti, string teksti)
    {
        Cursor = Cursors.WaitCursor;
        progress_toiminto.Value = Math.Min(prosentti, progress_toiminto.Maximum);
        status_teksti.Text = teksti;
    }

    public void toimintoSuoritettu(string teksti)
    {
        Cursor = Cursors.Default;
        progress_toiminto.Value = 0;
        status_teksti.Text = teksti;
    }

    public void alustaTyontekijalista(List<Tyontekija> lista)
    {
        tyontekijat = new List<Tyontekija>();
        list_tyontekijat.Items.Clear();
        foreach (Tyontekija t in lista)
        {
            if (t.Poistettu == 1)
                continue;
            tyontekijat.Add(t);
            list_tyontekijat.Items.Add(t);
        }
    }

    public void alustaToimipisteLista(List<Toimipiste> lista)
    {
        toimipisteet = new List<Toimipiste>();
        combo_toimipiste.Items.Clear();
        foreach (Toimipiste t in lista)
        {
            if (t.Poistettu == 1)
                continue;
            toimipisteet.Add(t);
            combo_toimipiste.Items.Add(t);
        }
    }

    /// <summary>Ensimmäinen vaihtoehto on "ei työryhmää" (id 0).</summary>
    public void alustaTyoryhmat(List<Tyoryhma> lista)
    {
        ryhmat = new List<Tyoryhma>();
        combo_tyoryhma.Items.Clear();
        combo_tyoryhma.Items.Add(Translator.Translate("Tyontekijalomake", "ei_ryhmaa"));
        foreach (Tyoryhma r in lista)
        {
            if (r.Poistettu == 1)
                continue;
            ryhmat.Add(r);
            combo_tyoryhma.Items.Add(r);
        }
    }

    public void alustaPoissaOlot(List<Poissaolo> lista)
    {
        list_poissaolot.Items.Clear();
        lista.Sort(delegate(Poissaolo a, Poissaolo b) { return a.Alkaa.CompareTo(b.Alkaa); });
        foreach (Poissaolo p in lista)
        {
            if (p.Poistettu == 0)
                list_poissaolot.Items.Add(p.Alkaa.ToString("ddd d.M.yyyy") + "  " + p.Lisatietoja);
        }
    }

    public void muokattiinTyontekijaa(Tyontekija tekija)
    {
        int i = tyontekijat.IndexOf(tekija);
        if (i < 0)
            return;
        if (tekija.Poistettu == 1)
        {
            tyontekijat.RemoveAt(i);
            list_tyontekijat.Items.RemoveAt(i);
        }
        else
        {
            // Listan teksti päivittyy, kun kohde asetetaan uudelleen.
            list_tyontekijat.Items[i] = tekija;
        }
    }

    // ---------------------------------------------------------------- kentät

    private Tyontekija valittu()
    {
        return list_tyontekijat.SelectedIndex >= 0 ? tyontekijat[list_tyontekijat.SelectedIndex] : null;
    }

    private void tyhjennaKentat()
    {
        text_etunimi.Text = "";
        text_sukunimi.Text = "";
        combo_toimipiste.SelectedIndex = toimipisteet.Count > 0 ? 0 : -1;
        combo_tyoryhma.SelectedIndex = 0;
        date_alkaa.Value = DateTime.Today;
        date_paattyy.Value = DateTime.Today.AddYears(10);
        check_netissa.Checked = false;
        text_kayttajatunnus.Text = "";
        text_salasana.Text = "";
        list_poissaolot.Items.Clear();
    }

    private void naytaTyontekija(Tyontekija t)
    {
        text_etunimi.Text = t.Etunimi;
        text_sukunimi.Text = t.Sukunimi;
        combo_toimipiste.SelectedIndex = -1;
        for (int i = 0; i < toimipisteet.Count; i++)
            if (toimipisteet[i].Toimipiste_id == t.Toimipiste_id)
                combo_toimipiste.SelectedIndex = i;
        combo_tyoryhma.SelectedIndex = 0;
        for (int i = 0; i < ryhmat.Count; i++)
            if (ryhmat[i].Ryhma_id == t.Tyovuororyhma_id)
                combo_tyoryhma.SelectedIndex = i + 1;
        if (t.Tyosuhde_alku >= date_alkaa.MinDate)
            date_alkaa.Value = t.Tyosuhde_alku;
        if (t.Tyosuhde_loppu >= date_paattyy.MinDate && t.Tyosuhde_loppu <= date_paattyy.MaxDate)
            date_paattyy.Value = t.Tyosuhde_loppu;
        check_netissa.Checked = t.Naytetaan_netissa == 1;
        text_kayttajatunnus.Text = t.Kayttajatunnus;
        // Salasanasta on tallessa vain tiiviste: kenttä jää tyhjäksi, ja tyhjänä tallennettaessa
        // vanha salasana säilyy.
        text_salasana.Text = "";
    }

    private void List_tyontekijatSelectedIndexChanged(object sender, EventArgs e)
    {
        Tyontekija t = valittu();
        if (t == null)
            return;
        naytaTyontekija(t);
        presenter.LoadAbsences(t);
    }

    private void Button_uusiClick(object sender, EventArgs e)
    {
        list_tyontekijat.ClearSelected();
        tyhjennaKentat();
        text_etunimi.Focus();
    }

    private void Button_tallennaClick(object sender, EventArgs e)
    {
        if (text_etunimi.Text.Trim().Length == 0 && text_sukunimi.Text.Trim().Length == 0 || combo_toimipiste.SelectedIndex < 0)
        {
            MessageBoxEx mb = ServiceFactory.CreateMessageBox();
            mb.Caption = Translator.Translate("Tyontekijalomake", "virheellinen_otsikko");
            mb.Text = Translator.Translate("Tyontekijalomake", "virheellinen");
            mb.Show();
            return;
        }
        Tyontekija t = valittu();
        bool uusi = t == null;
        if (uusi)
        {
            t = new Tyontekija();
            t.Kayttajatunnus = "";
            t.Salasana = "";
        }
        t.Etunimi = text_etunimi.Text.Trim();
        t.Sukunimi = text_sukunimi.Text.Trim();
        t.Toimipiste_id = toimipisteet[combo_toimipiste.SelectedIndex].Toimipiste_id;
        t.Tyovuororyhma_id = combo_tyoryhma.SelectedIndex > 0 ? ryhmat[combo_tyoryhma.SelectedIndex - 1].Ryhma_id : 0;
        t.Tyosuhde_alku = date_alkaa.Value.Date;
        t.Tyosuhde_loppu = date_paattyy.Value.Date;
        t.Naytetaan_netissa = check_netissa.Checked ? 1 : 0;
        t.Kayttajatunnus = text_kayttajatunnus.Text.Trim();
        if (text_salasana.Text.Length > 0)
            t.Salasana = AppUtilities.kryptaaSalasana(text_salasana.Text);
        try
        {
            if (uusi)
            {
                presenter.SaveNewEmployee(t);
                // Presenter ei kerro uudesta työntekijästä: lisätään se listaan itse.
                tyontekijat.Add(t);
                list_tyontekijat.Items.Add(t);
                list_tyontekijat.SelectedIndex = list_tyontekijat.Items.Count - 1;
            }
            else
            {
                presenter.UpdateEmployee(t);
            }
            text_salasana.Text = "";
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            toimintoSuoritettu("");
            new Huomiolomake(ex).ShowDialog();
        }
    }

    /// <summary>Poisto merkitsee työntekijän poistetuksi; oikeus tarkistetaan asetuksista.</summary>
    private void Button_poistaClick(object sender, EventArgs e)
    {
        Tyontekija t = valittu();
        if (t == null)
            return;
        if (!(ServiceFactory.AllowExtras || Settings.SecurityDeleteStaff))
        {
            MessageBoxEx ilmo = ServiceFactory.CreateMessageBox();
            ilmo.Caption = Translator.Translate("Yleiset", "ei_oikeuksia_otsikko");
            ilmo.Text = Translator.Translate("Yleiset", "ei_oikeuksia");
            ilmo.Show();
            return;
        }
        MessageBoxEx kysymys = ServiceFactory.CreateConfirmMessageBox();
        kysymys.Caption = Translator.Translate("Tyontekijalomake", "poisto_otsikko");
        kysymys.Text = Translator.Translate("Tyontekijalomake", "poisto");
        if (kysymys.Show() != "kylla")
            return;
        t.Poistettu = 1;
        presenter.UpdateEmployee(t);
        tyhjennaKentat();
    }

    private void Button_poissaolotClick(object sender, EventArgs e)
    {
        AbsenceForm lomake = new AbsenceForm(valittu());
        lomake.MdiParent = MdiParent;
        lomake.FormClosed += delegate
        {
            if (valittu() != null)
                presenter.LoadAbsences(valittu());
        };
        lomake.Show();
    }

    private void Button_suljeClick(object sender, EventArgs e)
    {
        Close();
    }

    /// <summary>Varausnäkymän työntekijäsarakkeet luetaan uudelleen.</summary>
    private void TyontekijalomakeFormClosed(object sender, FormClosedEventArgs e)
    {
        if (MainForm.Instance != null)
            MainForm.Instance.paivitaTyovuoromaaritteet();
    }
}
