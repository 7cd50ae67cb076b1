using System;
using System.Collections.Generic;
using System.Windows.Forms;
using asiakashallinta;

/// <summary>
/// Tilastolomake: visits, bookings, sales and other invoice lines per day or per month for a date
/// range, with a totals row. StatisticsPresenter fills the table; the advanced search narrows it by
/// employee, branch and service type or service, product and customer group.
/// </summary>
public partial class StatisticsForm : BrivavikForm
{
    private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(StatisticsForm));

    private StatisticsPresenter kontrolleri;
    private List<Palvelu> palvelut;

    public StatisticsForm()
    {
        InitializeComponent();
        paivitaTekstit();
        kontrolleri = new StatisticsPresenter(this);
        DateTime nyt = DateTime.Now;
        date_alku.Value = new DateTime(nyt.Year, nyt.Month, 1);
        date_loppu.Value = nyt;
        radio_paivittain.Checked = true;
        naytaHakuehdot(false);
    }

    private void paivitaTekstit()
    {
        this.Text = Translator.Translate("Tilastolomake", "form_otsikko");
        group_haku.Text = Translator.Translate("Tilastolomake", "group_haku");
        label_alku.Text = Translator.Translate("Tilastolomake", "label_alku");
        label_loppu.Text = Translator.Translate("Tilastolomake", "label_loppu");
        radio_paivittain.Text = Translator.Translate("Tilastolomake", "radio_paivittain");
        radio_kuukausittain.Text = Translator.Translate("Tilastolomake", "radio_kuukausittain");
        check_edistynyt.Text = Translator.Translate("Tilastolomake", "check_edistynyt");
        label_tyontekija.Text = Translator.Translate("Tilastolomake", "label_tyontekija");
        label_toimipiste.Text = Translator.Translate("Tilastolomake", "label_toimipiste");
        label_palvelutyyppi.Text = Translator.Translate("Tilastolomake", "label_palvelutyyppi");
        label_palvelu.Text = Translator.Translate("Tilastolomake", "label_palvelu");
        label_tuote.Text = Translator.Translate("Tilastolomake", "label_tuote");
        label_asiakasryhma.Text = Translator.Translate("Tilastolomake", "label_asiakasryhma");
        label_tila.Text = Translator.Translate("Tilastolomake", "label_haetaan");
        button_hae.Text = Translator.Translate("Tilastolomake", "button_hae");
        button_sulje.Text = Translator.Translate("Tilastolomake", "button_sulje");
        for (int i = 0; i < taulukko.Columns.Count; i++)
        {
            taulukko.Columns[i].HeaderText = Translator.Translate("Tilastolomake", "sarake_" + i);
        }
    }

    /// <summary>
    /// Wait state on: the search is disabled and the status text shown until palauta.
    /// </summary>
    public void laita()
    {
        this.Cursor = Cursors.WaitCursor;
        button_hae.Enabled = false;
        label_tila.Visible = true;
        label_tila.Refresh();
    }

    public void palauta()
    {
        this.Cursor = Cursors.Default;
        button_hae.Enabled = true;
        label_tila.Visible = false;
    }

    private void naytaHakuehdot(bool nayta)
    {
        foreach (Control c in new Control[] { label_tyontekija, combo_tyontekija, label_toimipiste, combo_toimipiste,
            label_palvelutyyppi, combo_palvelutyyppi, label_palvelu, combo_palvelu, label_tuote, combo_tuote,
            label_asiakasryhma, combo_asiakasryhma })
        {
            c.Visible = nayta;
        }
    }

    /// <summary>
    /// Fills a filter list with "all" first and the given items after it.
    /// </summary>
    private static void taytaLista<T>(ComboBox lista, List<T> oliot)
    {
        lista.Items.Clear();
        lista.Items.Add(Translator.Translate("Tilastolomake", "kaikki"));
        if (oliot != null)
        {
            foreach (T olio in oliot)
            {
                lista.Items.Add(olio);
            }
        }
        lista.SelectedIndex = 0;
    }

    void StatisticsFormShown(object sender, EventArgs e)
    {
        try
        {
            List<Tyontekija> tekijat = new List<Tyontekija>();
            foreach (Tyontekija t in kontrolleri.GetEmployees())
            {
                if (t.Poistettu == 0) tekijat.Add(t);
            }
            taytaLista(combo_tyontekija, tekijat);
            taytaLista(combo_toimipiste, kontrolleri.GetBranches());
            taytaLista(combo_palvelutyyppi, kontrolleri.GetServiceTypes());
            palvelut = kontrolleri.GetServices();
            taytaLista(combo_palvelu, palvelut);
            List<Tuote> tuotteet = new List<Tuote>();
            List<Tuote> kaikkiTuotteet = kontrolleri.GetProducts();
            if (kaikkiTuotteet != null)
            {
                foreach (Tuote t in kaikkiTuotteet)
                {
                    if (t.Poistettu == 0) tuotteet.Add(t);
                }
            }
            taytaLista(combo_tuote, tuotteet);
            taytaLista(combo_asiakasryhma, kontrolleri.annaAsiakasRyhmat());
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            palauta();
            Huomiolomake lomake = new Huomiolomake(ex);
            lomake.ShowDialog();
        }
    }

    void Check_edistynytCheckedChanged(object sender, EventArgs e)
    {
        naytaHakuehdot(check_edistynyt.Checked);
    }

    /// <summary>
    /// The services to count: the chosen service, or those of the chosen branch and service type,
    /// or null (no service filter) when neither is chosen.
    /// </summary>
    private List<Palvelu> valitutPalvelut()
    {
        if (combo_palvelu.SelectedIndex > 0)
        {
            return new List<Palvelu> { combo_palvelu.SelectedItem as Palvelu };
        }
        Toimipiste tp = combo_toimipiste.SelectedItem as Toimipiste;
        Palvelutyyppi tyyppi = combo_palvelutyyppi.SelectedItem as Palvelutyyppi;
        if ((tp == null && tyyppi == null) || palvelut == null)
        {
            return null;
        }
        List<Palvelu> valitut = new List<Palvelu>();
        foreach (Palvelu p in Palvelu.annaPalvelut(palvelut, tp == null ? 0 : tp.Toimipiste_id, 0))
        {
            if (tyyppi == null || p.Palvelutyyppi_id == tyyppi.Palvelutyyppi_id)
            {
                valitut.Add(p);
            }
        }
        return valitut;
    }

    void Button_haeClick(object sender, EventArgs e)
    {
        bool edistynyt = check_edistynyt.Checked;
        Tyontekija tekija = edistynyt ? combo_tyontekija.SelectedItem as Tyontekija : null;
        List<Palvelu> valitut = edistynyt ? valitutPalvelut() : null;
        Tuote tuote = edistynyt ? combo_tuote.SelectedItem as Tuote : null;
        Asiakasryhma ryhma = edistynyt ? combo_asiakasryhma.SelectedItem as Asiakasryhma : null;
        kontrolleri.FillStatisticsReport(date_alku.Value, date_loppu.Value, tekija, valitut, tuote, ryhma,
            radio_kuukausittain.Checked, edistynyt);
    }

    void Button_suljeClick(object sender, EventArgs e)
    {
        this.Close();
    }
}
