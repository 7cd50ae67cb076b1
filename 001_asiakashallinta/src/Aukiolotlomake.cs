using System;
using System.Collections.Generic;
using System.Windows.Forms;
using asiakashallinta;

/// <summary>
/// Aukiolotlomake: toimipisteiden aukioloajat, yksi välilehti (AukioloTab) kullekin
/// toimipisteelle. Ajat ovat lukittuina, kunnes "Muokkaa" avaa ne; tallennus tehdään
/// AukioloPresenterin kautta, ja varausnäkymä lukee tallennetut ajat BranchHoursista.
/// </summary>
public partial class Aukiolotlomake : BrivavikForm, IAukioloView
{
    private AukioloPresenter presenter;

    public Aukiolotlomake()
    {
        InitializeComponent();
        paivitaTekstit();
        presenter = new AukioloPresenter(this);
        presenter.LoadOpeningHours();
        muokkausPois();
    }

    private void paivitaTekstit()
    {
        Text = Translator.Translate("Aukiolotlomake", "form_otsikko");
        button_muokkaa.Text = Translator.Translate("Aukiolotlomake", "button_muokkaa");
        button_tallenna.Text = Translator.Translate("Aukiolotlomake", "button_tallenna");
        button_sulje.Text = Translator.Translate("Aukiolotlomake", "button_sulje");
    }

    public List<AukioloTab> lisaaValilehdet(List<Toimipiste> toimipisteet)
    {
        List<AukioloTab> valilehdet = new List<AukioloTab>();
        foreach (Toimipiste t in toimipisteet)
        {
            if (t.Poistettu == 1)
                continue;
            AukioloTab aukiolo = new AukioloTab(t.Toimipiste_id, presenter);
            aukiolo.Dock = DockStyle.Fill;
            TabPage sivu = new TabPage(t.Nimi);
            sivu.Controls.Add(aukiolo);
            tabControl1.TabPages.Add(sivu);
            valilehdet.Add(aukiolo);
        }
        return valilehdet;
    }

    public void tietoaHaetaan()
    {
        Cursor = Cursors.WaitCursor;
    }

    public void tietoaEiHaeta()
    {
        Cursor = Cursors.Default;
    }

    /// <summary>Ajat lukitaan, kunnes käyttäjä valitsee taas "Muokkaa".</summary>
    public void muokkausPois()
    {
        presenter.DisableHours();
        button_muokkaa.Enabled = true;
        button_tallenna.Enabled = false;
    }

    private void Button_muokkaaClick(object sender, EventArgs e)
    {
        presenter.EnableHours();
        button_muokkaa.Enabled = false;
        button_tallenna.Enabled = true;
    }

    private void Button_tallennaClick(object sender, EventArgs e)
    {
        presenter.SaveOpeningHours();
    }

    private void Button_suljeClick(object sender, EventArgs e)
    {
        Close();
    }

    /// <summary>Varausnäkymä piirretään uusien aukioloaikojen mukaan.</summary>
    private void AukiolotlomakeFormClosed(object sender, FormClosedEventArgs e)
    {
        if (MainForm.Instance != null)
            MainForm.Instance.paivitaTyovuoromaaritteet();
    }
}
