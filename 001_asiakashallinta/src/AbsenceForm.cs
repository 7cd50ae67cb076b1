using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Utils.MessageBoxExLib;
using asiakashallinta;

/// <summary>
/// Poissaololomake: työntekijän poissaolopäivät. Uusi poissaolo tallennetaan päivä kerrallaan
/// (kuten varausnäkymän "merkitse poissaolevaksi"), ja tallennuksen jälkeen kerrotaan varaukset,
/// jotka osuvat poissaolopäiville.
/// </summary>
public partial class AbsenceForm : BrivavikForm
{
    private static readonly log4net.ILog log = log4net.LogManager.GetLogger(typeof(AbsenceForm));

    private AbsencePresenter presenter;
    private List<Tyontekija> tyontekijat = new List<Tyontekija>();
    private List<Poissaolo> poissaolot = new List<Poissaolo>();

    public AbsenceForm()
        : this(null)
    {
    }

    /// <summary>Avataan valmiiksi annetun työntekijän poissaoloihin.</summary>
    public AbsenceForm(Tyontekija valittu)
    {
        InitializeComponent();
        paivitaTekstit();
        presenter = new AbsencePresenter(this);

        foreach (Tyontekija t in ServiceFactory.GetEmployeeRepository().annaKaikki())
        {
            if (t.Poistettu == 1)
                continue;
            tyontekijat.Add(t);
            combo_tyontekija.Items.Add(t);
            if (valittu != null && t.Tyontekija_id == valittu.Tyontekija_id)
                combo_tyontekija.SelectedIndex = combo_tyontekija.Items.Count - 1;
        }
        if (combo_tyontekija.SelectedIndex < 0 && combo_tyontekija.Items.Count > 0)
            combo_tyontekija.SelectedIndex = 0;
    }

    private void paivitaTekstit()
    {
        Text = Translator.Translate("Poissaololomake", "form_otsikko");
        label_tyontekija.Text = Translator.Translate("Poissaololomake", "label_tyontekija");
        label_poissaolot.Text = Translator.Translate("Poissaololomake", "label_poissaolot");
        label_alkaa.Text = Translator.Translate("Poissaololomake", "label_alkaa");
        label_paattyy.Text = Translator.Translate("Poissaololomake", "label_paattyy");
        label_lisatietoja.Text = Translator.Translate("Poissaololomake", "label_lisatietoja");
        button_lisaa.Text = Translator.Translate("Poissaololomake", "button_lisaa");
        button_tallenna.Text = Translator.Translate("Poissaololomake", "button_tallenna");
        button_poista.Text = Translator.Translate("Poissaololomake", "button_poista");
        button_sulje.Text = Translator.Translate("Poissaololomake", "button_sulje");
        status_teksti.Text = Translator.Translate("Yleiset", "status_normaalitila");
    }

    private Tyontekija valittuTyontekija()
    {
        return combo_tyontekija.SelectedIndex >= 0 ? tyontekijat[combo_tyontekija.SelectedIndex] : null;
    }

    // ---------------------------------------------------------------- presenterin kutsut

    public void alustaPoissaOlot(List<Poissaolo> lista)
    {
        poissaolot = new List<Poissaolo>();
        list_poissaolot.Items.Clear();
        foreach (Poissaolo p in lista)
        {
            if (p.Poistettu == 1)
                continue;
            poissaolot.Add(p);
        }
        poissaolot.Sort(delegate(Poissaolo a, Poissaolo b) { return a.Alkaa.CompareTo(b.Alkaa); });
        foreach (Poissaolo p in poissaolot)
            list_poissaolot.Items.Add(p.Alkaa.ToString("ddd d.M.yyyy") + "  " + p.Lisatietoja);
    }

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

    /// <summary>Kerrotaan varaukset, jotka ovat poissaolopäivinä.</summary>
    public void tulostaPaallekkaisyysIlmoitus(List<Varaus> varaukset)
    {
        string teksti = Translator.Translate("Poissaololomake", "paallekkaisyys") + "\n";
        foreach (Varaus v in varaukset)
            teksti += "\n" + v.Aika_alkaa.ToString("d.M.yyyy HH:mm") + "-" + v.Aika_paattyy.ToString("HH:mm") + " " + v.ToString();
        MessageBoxEx mb = ServiceFactory.CreateMessageBox();
        mb.Caption = Translator.Translate("Poissaololomake", "paallekkaisyys_otsikko");
        mb.Text = teksti;
        mb.Show();
    }

    // ---------------------------------------------------------------- käsittelijät

    private void Combo_tyontekijaSelectedIndexChanged(object sender, EventArgs e)
    {
        presenter.LoadAbsencesForEmployee(valittuTyontekija());
    }

    private void List_poissaolotSelectedIndexChanged(object sender, EventArgs e)
    {
        if (list_poissaolot.SelectedIndex < 0)
            return;
        Poissaolo p = poissaolot[list_poissaolot.SelectedIndex];
        date_alkaa.Value = p.Alkaa.Date;
        date_paattyy.Value = p.Alkaa.Date;
        text_lisatietoja.Text = p.Lisatietoja;
    }

    /// <summary>Uusi poissaolo jokaiselle päivälle alusta loppuun.</summary>
    private void Button_lisaaClick(object sender, EventArgs e)
    {
        Tyontekija tekija = valittuTyontekija();
        if (tekija == null)
            return;
        if (date_paattyy.Value.Date < date_alkaa.Value.Date)
        {
            MessageBoxEx mb = ServiceFactory.CreateMessageBox();
            mb.Caption = Translator.Translate("Poissaololomake", "virheellinen_otsikko");
            mb.Text = Translator.Translate("Poissaololomake", "virheellinen");
            mb.Show();
            return;
        }
        List<Poissaolo> uudet = new List<Poissaolo>();
        try
        {
            suoritetaanToimintoa(30, Translator.Translate("Poissaololomake", "status_talletetaan_tietoja"));
            for (DateTime paiva = date_alkaa.Value.Date; paiva <= date_paattyy.Value.Date; paiva = paiva.AddDays(1))
            {
                Poissaolo p = new Poissaolo();
                p.Tyontekija_id = tekija.Tyontekija_id;
                p.Alkaa = paiva;
                p.Paattyy = new DateTime(2000, 1, 1);
                p.Lisatietoja = text_lisatietoja.Text;
                presenter.SaveAbsence(p);
                uudet.Add(p);
            }
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            new Huomiolomake(ex).ShowDialog();
        }
        presenter.LoadAbsencesForEmployee(tekija);
        presenter.CheckBookingConflicts(uudet, tekija);
    }

    private void Button_tallennaClick(object sender, EventArgs e)
    {
        Tyontekija tekija = valittuTyontekija();
        if (tekija == null || list_poissaolot.SelectedIndex < 0)
            return;
        Poissaolo p = poissaolot[list_poissaolot.SelectedIndex];
        p.Alkaa = date_alkaa.Value.Date;
        p.Lisatietoja = text_lisatietoja.Text;
        presenter.UpdateAbsence(p);
        presenter.LoadAbsencesForEmployee(tekija);
        presenter.CheckBookingConflicts(new List<Poissaolo>(new Poissaolo[] { p }), tekija);
    }

    private void Button_poistaClick(object sender, EventArgs e)
    {
        Tyontekija tekija = valittuTyontekija();
        if (tekija == null || list_poissaolot.SelectedIndex < 0)
            return;
        MessageBoxEx kysymys = ServiceFactory.CreateConfirmMessageBox();
        kysymys.Caption = Translator.Translate("Poissaololomake", "poisto_otsikko");
        kysymys.Text = Translator.Translate("Poissaololomake", "poisto");
        if (kysymys.Show() != "kylla")
            return;
        presenter.DeleteAbsence(poissaolot[list_poissaolot.SelectedIndex]);
        presenter.LoadAbsencesForEmployee(tekija);
    }

    private void Button_suljeClick(object sender, EventArgs e)
    {
        Close();
    }

    /// <summary>Varausnäkymät näyttävät poissaolot: ne ladataan uudelleen.</summary>
    private void AbsenceFormFormClosed(object sender, FormClosedEventArgs e)
    {
        if (MainForm.Instance != null)
            MainForm.Instance.paivitaTyovuoromaaritteet();
    }
}
