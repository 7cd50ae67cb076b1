/*
 * Builds and fills a Windows Forms invoice form. Both constructors first run yhteisetAlustukset,
 * which creates the controls, sets every translated text and fills the account combo from
 * Settings. The parameterless constructor starts a new invoice: it sets default dates and calls
 * naytaOhje, which hides the invoice fields behind an instruction label until piilotaOhje shows
 * them again. Callers can preset the form through SetCustomer, SetPayer, AddRowsForTransaction(s)
 * and SelectWorker. The selection methods look up combo items by id, starting from index 1. The
 * payer in maksaja and the selected customer together decide whether checkTulostaYhthenkilo is
 * shown.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using asiakashallinta;

public partial class InvoiceForm : BrivavikForm
{
    /// <summary>
    /// Stored by the InvoiceForm(Lasku) constructor; the parameterless constructor leaves it null.
    /// </summary>
    private Lasku lasku;
    /// <summary>
    /// Set by SetPayer. While it is non-null, tarkastaNaytetaankoYhtHenkiloCheckbox looks only at
    /// this payer and ignores the selected customer.
    /// </summary>
    private Asiakas maksaja;
    private SuorakorvausRivi suorakorvaus;
    private List<Varastotapahtuma> vtapahtumat;
    private List<Kaynti> a_kaynnit;
    private List<Tyontekija> tyontekijat;
    private List<Laskutapahtuma> laskutapahtumat;
    private List<Maksusuoritus> suoritukset;
    /// <summary>
    /// Filled by paivitaTekstit with seven translated strings. The same list feeds combo_maksutapa
    /// and the column_ms_maksutapa grid column, so an index means the same payment method in both.
    /// </summary>
    private List<string> maksutavat;

    private bool huomioi_muokkaukset;

    public bool ForceRefresh;

    public bool paivitaVarausnakymaSuljettaessa;

    private bool muutoksiaSuorituksiin;

    public Laskutapahtuma SelectedTransaction;
    public List<Laskutapahtuma> SelectedTransactions;
    public Asiakas SelectedCustomer;
    public Tyontekija SelectedWorker;

    private EhdotuksetLomake ehdottaja;

    private List<int> poistettavatSuoritukset = new List<int>();
    private List<Maksuhuomautus> poistettavatHuomautukset = new List<Maksuhuomautus>();

    /// <summary>
    /// yhteisetAlustukset runs InitializeComponent before any other step. paivitaTekstit and the
    /// account setup read these controls, so that call has to stay first.
    /// </summary>
    private System.ComponentModel.IContainer components;
    private CheckBox checkCO;
    private TabPage tabEtusivu;
    private TabPage tabSuoritukset;
    private TabPage tabLisatiedot;
    private Label labelHuomautusViesti;
    private TextBox textHuomautusViesti;
    private ListBox listHuomautukset;
    private Button buttonHuomautusUusi;
    private Button buttonHuomautusPoista;
    private Button buttonHuomautusPdf;
    private Button buttonHuomautusEmail;
    private Button buttonHuomautusTulosta;
    private TabPage tabHuomautukset;
    private Label label_kelakorvaus_yht;
    private CheckBox checkPerinta;
    private CheckBox checkTulostaYhthenkilo;
    private PictureBox picturePdf;
    private PictureBox pictureSahkoposti;
    private DataGridViewTextBoxColumn laskutapahtuma;
    private Button button_laskeKorvaukset;
    private DataGridViewCheckBoxColumn column_ms_valinta;
    private DataGridViewTextBoxColumn column_ms_summa;
    private DataGridViewTextBoxColumn column_ms_arkistointitunnus;
    private DataGridViewTextBoxColumn column_ms_id;
    private DataGridViewTextBoxColumn column_ms_selite;
    private DataGridViewComboBoxColumn column_ms_maksutapa;
    private DataGridViewTextBoxColumn column_ms_maksupaiva;
    private DataGridViewTextBoxColumn column_ms_kirjauspaiva;
    private DataGridViewTextBoxColumn column_veroton_yht;
    private DataGridViewTextBoxColumn column_verollinen_yht;
    private DataGridViewTextBoxColumn column_korvausperuste;
    private DataGridViewTextBoxColumn column_ale_prosentti;
    private DataGridViewTextBoxColumn column_veroton_kokonaishinta;
    private DataGridViewTextBoxColumn column_alv;
    private DataGridViewTextBoxColumn column_maara;
    private DataGridViewTextBoxColumn column_verollinen_kplhinta;
    private DataGridViewTextBoxColumn column_veroton_kplhinta;
    private DataGridViewTextBoxColumn column_selite;
    private DataGridViewTextBoxColumn column_tapahtuma;
    private DataGridViewButtonColumn column_poista_nappi;
    private DataGridViewButtonColumn column_nayta_nappi;
    private DataGridViewTextBoxColumn column_id;
    private Label label_beta;
    private TextBox textBoxLisatiedot2;
    private Label label_lahetteet_ohje;
    private CheckBox checkBoxLisatiedot1;
    private TextBox textBoxLisatiedot1;
    private GroupBox groupBoxLisatiedot2;
    private CheckBox checkBoxLisatiedot2;
    private GroupBox groupBoxLisatiedot1;
    private ComboBox comboLahetteet;
    private Label label_bic_arvo;
    private Label label_pankin_nimi_arvo;
    private Label label_pankin_nimi;
    private Label label_maksusuoritukset;
    private Label label_iso_ohje;
    private TextBox textBox_maksusuoritus_summa;
    private DateTimePicker dateTimePicker_maksusuoritus;
    private Label label_euro;
    private HelpProvider helpProvider1;
    private PictureBox pictureBox1;
    private Label label_maksettu_yht;
    private Button button_maksettu;
    private Button button_lisaa_ms;
    private Button button_poista_ms;
    private DataGridView dataGridView2;
    private TabControl tabControl1;
    private TextBox text_maksaja;
    private Button button_poista_maksaja;
    private Button button_valitse_maksaja;
    private Label label_maksaja;
    private GroupBox group_maksaja;
    private Label label_maksutapa;
    private ComboBox combo_maksutapa;
    private Label label_haku_ohje;
    private TextBox text_asiakas_haku;
    private ComboBox combo_asiakas;
    private Label label_asiakas_haku;
    private ComboBox combo_tilinro;
    private Label label_verollinen_yht;
    private Label label_veroton_yht;
    private Button button_poista_lt;
    private Button button_kaikki;
    private ComboBox combo_tapahtumat;
    private Button button_lisaa;
    private DataGridView dataGridView1;
    private ComboBox combo_tyontekijat;
    private GroupBox group_tyontekija;
    private Label label_otsikko;
    private CheckBox check_salli_muutokset;
    private Button button_poista;
    private Label label_viitenro;
    private TextBox text_viitenro;
    private Button button_tulosta;
    private CheckBox check_lahetetty;
    private DateTimePicker date_erapaiva;
    private DateTimePicker date_paiva;
    private TextBox text_saaja;
    private Label label_saaja;
    private Label label_tilinro;
    private GroupBox group_saaja;
    private Label label_erapaiva;
    private Label label_paiva;
    private Button button_tallenna;
    private Button button_sulje;
    private Label label_asiakas_nimi;
    private TextBox text_asiakas_osoite;
    private TextBox text_asiakas_puhelin;
    private Label label_asiakas_osoite;
    private Label label_asiakas_puhelin;
    private Button button_asiakas_valitse;
    private GroupBox group_asiakas;
    private TextBox text_numero;
    private Label label_numero;

    /// <summary>
    /// Shared setup for both constructors. Order matters: controls are created first, then they get
    /// their texts and the payment-method lists, then accounts are added and license-dependent
    /// controls are hidden.
    /// </summary>
    private void yhteisetAlustukset()
    {
        InitializeComponent();
        paivitaTekstit();
        // Accounts are added in the order 1, 2, 3, and an empty setting is skipped. Only account 1
        // selects index 0. If Account1Number is empty but Account2Number is set, the combo holds
        // one item and SelectedIndex stays -1.
        if (Settings.Account1Number.Length > 0)
        {
            this.combo_tilinro.Items.Add(Settings.Account1Number);
            this.combo_tilinro.SelectedIndex = 0;
        }
        if (Settings.Account2Number.Length > 0)
        {
            this.combo_tilinro.Items.Add(Settings.Account2Number);
        }
        if (Settings.Account3Number.Length > 0)
        {
            this.combo_tilinro.Items.Add(Settings.Account3Number);
        }
        // groupBoxLisatiedot2 stays visible only when BusinessType is 3 or 4. For any other value
        // it is hidden.
        if (LicenseForm.BusinessType != 3 && LicenseForm.BusinessType != 4)
        {
            this.groupBoxLisatiedot2.Visible = false;
        }
        // When SalliKelaLaskutus is false, the grid column, the calculate button and the total
        // label are all hidden together, so none of them is visible on its own.
        if (!LicenseForm.SalliKelaLaskutus)
        {
            column_korvausperuste.Visible = false;
            button_laskeKorvaukset.Visible = false;
            label_kelakorvaus_yht.Visible = false;
        }
    }

    /// <summary>
    /// Constructor for a new invoice. The title uses the "label_otsikko_uusi" key, and the
    /// recipient defaults to Settings.CompanyName.
    /// </summary>
    public InvoiceForm()
    {
        yhteisetAlustukset();
        this.label_otsikko.Text = Translator.Translate("Laskulomake", "label_otsikko_uusi");
        this.text_saaja.Text = Settings.CompanyName;
        this.date_paiva.Value = DateTime.Now;
        // The due date is today plus Settings.Laskun_maksuaika days. For example, with a value of
        // 14 and today being the 1st, the due date is the 15th. The time of day is kept from
        // DateTime.Now.
        this.date_erapaiva.Value = DateTime.Now.AddDays(Settings.Laskun_maksuaika);
        // Help-painike LaskuLomakkeen ohjeisiin.
        if (Settings.Nayta_help_painike == true)
        {
            // Form.HelpButton appears in the caption only when MaximizeBox and MinimizeBox are
            // both false, so maximize is turned off together with it.
            this.MaximizeBox = false;
            this.HelpButton = true;
        }
        // A new invoice opens with label_iso_ohje shown and the invoice fields hidden. piilotaOhje
        // is the call that reveals them.
        naytaOhje();
        // Fokus vasta aiotulle hakukentälle
        this.text_asiakas_haku.Focus();
    }

    /// <summary>
    /// Editing constructor. It only stores the given invoice in lasku. It sets no title, dates or
    /// help button, and it does not call naytaOhje.
    /// </summary>
    public InvoiceForm(Lasku vanha)
    {
        yhteisetAlustukset();
        this.lasku = vanha;
    }

    /// <summary>
    /// Exact mirror of piilotaOhje. Every control hidden here must be shown there, and
    /// label_iso_ohje is toggled the other way. Keep the two lists in sync when adding fields.
    /// </summary>
    private void naytaOhje()
    {
        this.group_maksaja.Visible = false;
        this.group_saaja.Visible = false;
        this.group_tyontekija.Visible = false;
        this.button_kaikki.Visible = false;
        this.text_numero.Visible = false;
        this.text_viitenro.Visible = false;
        this.date_paiva.Visible = false;
        this.date_erapaiva.Visible = false;
        this.combo_maksutapa.Visible = false;
        this.check_lahetetty.Visible = false;
        this.label_numero.Visible = false;
        this.label_viitenro.Visible = false;
        this.label_paiva.Visible = false;
        this.label_erapaiva.Visible = false;
        this.label_maksutapa.Visible = false;
        this.checkPerinta.Visible = false;
        this.picturePdf.Visible = false;
        this.pictureSahkoposti.Visible = false;
        this.label_iso_ohje.Visible = true;
    }

    /// <summary>
    /// Undoes naytaOhje, control for control, and hides label_iso_ohje again.
    /// </summary>
    private void piilotaOhje()
    {
        this.group_maksaja.Visible = true;
        this.group_saaja.Visible = true;
        this.group_tyontekija.Visible = true;
        this.button_kaikki.Visible = true;
        this.text_numero.Visible = true;
        this.text_viitenro.Visible = true;
        this.date_paiva.Visible = true;
        this.date_erapaiva.Visible = true;
        this.combo_maksutapa.Visible = true;
        this.check_lahetetty.Visible = true;
        this.label_numero.Visible = true;
        this.label_viitenro.Visible = true;
        this.label_paiva.Visible = true;
        this.label_erapaiva.Visible = true;
        this.label_maksutapa.Visible = true;
        this.checkPerinta.Visible = true;
        this.picturePdf.Visible = true;
        this.pictureSahkoposti.Visible = true;
        this.label_iso_ohje.Visible = false;
    }

    /// <summary>
    /// The checkbox is hidden first, then shown only when a non-empty Teksti6 is found. A set payer
    /// takes precedence and the method returns after checking it. For example, a payer with an
    /// empty Teksti6 keeps the box hidden even if the selected customer has one.
    /// </summary>
    private void tarkastaNaytetaankoYhtHenkiloCheckbox()
    {
        this.checkTulostaYhthenkilo.Visible = false;
        if (maksaja != null)
        {
            if (maksaja.Teksti6 != null && maksaja.Teksti6.Length > 0)
            {
                this.checkTulostaYhthenkilo.Visible = true;
            }
            return;
        }
        // Without a payer, the selected customer decides. This assumes every item in combo_asiakas
        // is an Asiakas, as SetCustomer puts there.
        if (combo_asiakas.SelectedIndex >= 0)
        {
            Asiakas asiakas = combo_asiakas.SelectedItem as Asiakas;
            if (asiakas.Teksti6 != null && asiakas.Teksti6.Length > 0)
            {
                this.checkTulostaYhthenkilo.Visible = true;
            }
        }
    }

    /// <summary>
    /// Replaces the customer combo with exactly this customer at index 0 and clears the search
    /// text. paivitaAsiakas is then called so the rest of the form follows the new selection.
    /// </summary>
    public void SetCustomer(Asiakas asiak)
    {
        this.text_asiakas_haku.Text = "";
        this.combo_asiakas.Items.Clear();
        this.combo_asiakas.Items.Add(asiak);
        this.combo_asiakas.SelectedIndex = 0;
        paivitaAsiakas();
    }

    /// <summary>
    /// Stores the payer, shows its ToString text and re-checks the checkbox visibility. maks must
    /// be non-null because ToString is called on it.
    /// </summary>
    public void SetPayer(Asiakas maks)
    {
        this.maksaja = maks;
        this.text_maksaja.Text = maks.ToString();
        tarkastaNaytetaankoYhtHenkiloCheckbox();
    }

    /// <summary>
    /// Matches by Laskutapahtuma_id, not by reference, so the caller's object can be a different
    /// instance. The loop starts at 1, so combo item 0 is never treated as a transaction. Every
    /// item with that id goes to lisaaRivi; if nothing matches, no row is added.
    /// </summary>
    public void AddRowsForTransaction(Laskutapahtuma lt)
    {
        for (int i = 1; i < this.combo_tapahtumat.Items.Count; i++)
        {
            Laskutapahtuma tapah = this.combo_tapahtumat.Items[i] as Laskutapahtuma;
            if (lt.Laskutapahtuma_id == tapah.Laskutapahtuma_id)
            {
                lisaaRivi(tapah);
            }
        }
    }

    /// <summary>
    /// Same matching as AddRowsForTransaction, repeated for each list entry in list order. With n
    /// entries and m combo items this makes n × m id comparisons.
    /// </summary>
    public void AddRowsForTransactions(List<Laskutapahtuma> laskut)
    {
        foreach (Laskutapahtuma lt in laskut)
        {
            for (int i = 1; i < this.combo_tapahtumat.Items.Count; i++)
            {
                Laskutapahtuma tapah = this.combo_tapahtumat.Items[i] as Laskutapahtuma;
                if (lt.Laskutapahtuma_id == tapah.Laskutapahtuma_id)
                {
                    lisaaRivi(tapah);
                }
            }
        }
    }

    /// <summary>
    /// Selects the first worker in combo_tyontekijat with the same Tyontekija_id, starting at index
    /// 1. A null worker or an id that is not found leaves the current selection unchanged.
    /// </summary>
    public void SelectWorker(Tyontekija tt)
    {
        if (tt != null)
        {
            for (int i = 1; i < this.combo_tyontekijat.Items.Count; i++)
            {
                Tyontekija tak = this.combo_tyontekijat.Items[i] as Tyontekija;
                if (tak.Tyontekija_id == tt.Tyontekija_id)
                {
                    this.combo_tyontekijat.SelectedIndex = i;
                    return;
                }
            }
        }
    }

    /// <summary>
    /// Sets every visible text through Translator.Translate(section, key). It runs once from
    /// yhteisetAlustukset, right after the controls exist.
    /// </summary>
    private void paivitaTekstit()
    {
        this.Text = Translator.Translate("Laskulomake", "form_otsikko");
        this.tabEtusivu.Text = Translator.Translate("Laskulomake", "tab_perus");
        this.tabSuoritukset.Text = Translator.Translate("Laskulomake", "tab_suoritukset");
        this.group_asiakas.Text = Translator.Translate("Laskulomake", "group_asiakas");
        this.group_saaja.Text = Translator.Translate("Laskulomake", "group_saaja");
        this.group_tyontekija.Text = Translator.Translate("Laskulomake", "group_tyontekija");
        this.group_maksaja.Text = Translator.Translate("Laskulomake", "group_maksaja");
        this.label_asiakas_haku.Text = Translator.Translate("Laskulomake", "label_asiakas_haku");
        this.label_asiakas_nimi.Text = Translator.Translate("Laskulomake", "label_asiakas_nimi");
        this.label_asiakas_osoite.Text = Translator.Translate("Laskulomake", "label_asiakas_osoite");
        this.label_asiakas_puhelin.Text = Translator.Translate("Laskulomake", "label_asiakas_puhelin");
        this.label_numero.Text = Translator.Translate("Laskulomake", "label_numero");
        this.label_viitenro.Text = Translator.Translate("Laskulomake", "label_viitenumero");
        this.label_saaja.Text = Translator.Translate("Laskulomake", "label_saaja");
        this.label_tilinro.Text = Translator.Translate("Laskulomake", "label_tilinumero");
        this.label_paiva.Text = Translator.Translate("Laskulomake", "label_paiva");
        this.label_erapaiva.Text = Translator.Translate("Laskulomake", "label_erapaiva");
        // The key is built from the search mode. For example, a NameSearchMode of 2 looks up
        // "label_haku_ohje_2", so every mode needs its own key.
        this.label_haku_ohje.Text = Translator.Translate("Laskulomake", "label_haku_ohje_" + Settings.NameSearchMode);
        this.label_maksutapa.Text = Translator.Translate("Laskulomake", "label_maksutapa");
        this.label_maksusuoritukset.Text = Translator.Translate("Laskulomake", "label_maksusuoritukset");
        this.label_maksaja.Text = Translator.Translate("Laskulomake", "label_maksaja");
        this.label_iso_ohje.Text = Translator.Translate("Laskulomake", "label_iso_ohje");
        this.label_pankin_nimi.Text = Translator.Translate("Laskulomake", "label_pankin_nimi");
        this.check_salli_muutokset.Text = Translator.Translate("Laskulomake", "check_salli_muutokset");
        this.check_lahetetty.Text = Translator.Translate("Laskulomake", "check_lahetetty");
        this.button_asiakas_valitse.Text = Translator.Translate("Laskulomake", "button_asiakas_valitse_uusi");
        this.button_tulosta.Text = Translator.Translate("Laskulomake", "button_tulosta");
        this.button_poista.Text = Translator.Translate("Laskulomake", "button_poista");
        this.button_tallenna.Text = Translator.Translate("Laskulomake", "button_tallenna");
        this.button_sulje.Text = Translator.Translate("Laskulomake", "button_sulje");
        this.button_lisaa.Text = Translator.Translate("Laskulomake", "button_lisaa");
        this.button_kaikki.Text = Translator.Translate("Laskulomake", "button_kaikki");
        this.button_poista_lt.Text = Translator.Translate("Laskulomake", "button_poista_lt");
        this.button_valitse_maksaja.Text = Translator.Translate("Laskulomake", "button_valitse_maksaja");
        this.button_poista_maksaja.Text = Translator.Translate("Laskulomake", "button_poista_maksaja");
        this.button_maksettu.Text = Translator.Translate("Laskulomake", "button_merkitse_maksetuksi");
        this.button_lisaa_ms.Text = Translator.Translate("Laskulomake", "button_lisaa_ms");
        this.button_poista_ms.Text = Translator.Translate("Laskulomake", "button_poista_ms");
        this.groupBoxLisatiedot1.Text = Translator.Translate("Laskulomake", "group_lisatiedot1");
        this.groupBoxLisatiedot2.Text = Translator.Translate("Laskulomake", "group_lisatiedot2");
        this.checkBoxLisatiedot1.Text = Translator.Translate("Laskulomake", "check_lisatiedot1");
        this.checkBoxLisatiedot2.Text = Translator.Translate("Laskulomake", "check_lisatiedot2");
        this.label_lahetteet_ohje.Text = Translator.Translate("Laskulomake", "lisatiedot_ohje_label");
        this.tabLisatiedot.Text = Translator.Translate("Laskulomake", "tab_lisatiedot");
        this.checkPerinta.Text = Translator.Translate("Laskulomake", "check_perinnassa");
        this.checkTulostaYhthenkilo.Text = Translator.Translate("Laskulomake", "check_tulosta_yht_henkilon_nimi");
        this.button_laskeKorvaukset.Text = Translator.Translate("Laskulomake", "button_kelakorvaus");
        this.label_euro.Text = Translator.Translate("Yleiset", "valuutta");

        // Taulun otsikkorivi:
        this.dataGridView1.Columns["column_tapahtuma"].HeaderText = Translator.Translate("Laskulomake", "sarake_3");
        // Columns are looked up by their Name strings, so renaming a column in the designer means
        // updating these lookups too.
        this.dataGridView1.Columns["column_selite"].HeaderText = Translator.Translate("Laskulomake", "sarake_4");
        this.dataGridView1.Columns["column_veroton_kplhinta"].HeaderText = Translator.Translate("Laskulomake", "sarake_5");
        this.dataGridView1.Columns["column_verollinen_kplhinta"].HeaderText = Translator.Translate("Laskulomake", "sarake_6");
        this.dataGridView1.Columns["column_maara"].HeaderText = Translator.Translate("Laskulomake", "sarake_7");
        this.dataGridView1.Columns["column_alv"].HeaderText = Translator.Translate("Laskulomake", "sarake_8");
        this.dataGridView1.Columns["column_veroton_kokonaishinta"].HeaderText = Translator.Translate("Laskulomake", "sarake_9");
        this.dataGridView1.Columns["column_ale_prosentti"].HeaderText = Translator.Translate("Laskulomake", "sarake_10");
        this.dataGridView1.Columns["column_veroton_yht"].HeaderText = Translator.Translate("Laskulomake", "sarake_11");
        this.dataGridView1.Columns["column_verollinen_yht"].HeaderText = Translator.Translate("Laskulomake", "sarake_12");

        this.dataGridView2.Columns["column_ms_kirjauspaiva"].HeaderText = Translator.Translate("Laskulomake", "sarake_kirjauspaiva");
        this.dataGridView2.Columns["column_ms_maksupaiva"].HeaderText = Translator.Translate("Laskulomake", "sarake_maksupaiva");
        this.dataGridView2.Columns["column_ms_maksutapa"].HeaderText = Translator.Translate("Laskulomake", "sarake_maksutapa");
        this.dataGridView2.Columns["column_ms_selite"].HeaderText = Translator.Translate("Laskulomake", "sarake_selite");
        this.dataGridView2.Columns["column_ms_arkistointitunnus"].HeaderText = Translator.Translate("Laskulomake", "sarake_arkistointitunnus");
        this.dataGridView2.Columns["column_ms_summa"].HeaderText = Translator.Translate("Laskulomake", "sarake_summa");
        this.dataGridView2.Columns["column_ms_valinta"].HeaderText = Translator.Translate("Laskulomake", "sarake_valinta");

        // Lisätään mahdolliset maksutavat
        maksutavat = new List<string>();
        this.maksutavat.Add(Translator.Translate("Laskulomake", "maksutapa_0"));
        this.maksutavat.Add(Translator.Translate("Laskulomake", "maksutapa_1"));
        this.maksutavat.Add(Translator.Translate("Laskulomake", "maksutapa_2"));
        this.maksutavat.Add(Translator.Translate("Laskulomake", "maksutapa_3"));
        this.maksutavat.Add(Translator.Translate("Laskulomake", "maksutapa_4"));
        this.maksutavat.Add(Translator.Translate("Laskulomake", "maksutapa_5"));
        this.maksutavat.Add(Translator.Translate("Laskulomake", "maksutapa_6"));
        // The cast needs column_ms_maksutapa to be a DataGridViewComboBoxColumn. Its Items are
        // filled from the same list in the same order as combo_maksutapa.
        DataGridViewComboBoxColumn comboCol = (DataGridViewComboBoxColumn)this.dataGridView2.Columns["column_ms_maksutapa"];
        foreach (string mt in maksutavat)
        {
            combo_maksutapa.Items.Add(mt);
            comboCol.Items.Add(mt);
        }
        // Defaults the invoice payment method to the first entry, maksutapa_0. This works because
        // the loop above has just added all seven items.
        combo_maksutapa.SelectedIndex = 0;
        // All tooltips use a single ToolTip instance. The Huomautus controls below get their texts
        // after the tooltips.
        ToolTip toolTip1 = new ToolTip();
        toolTip1.SetToolTip(this.combo_asiakas, Translator.Translate("Laskulomake", "tooltip_kaynnit_varaukset"));
        toolTip1.SetToolTip(this.button_kaikki, Translator.Translate("Laskulomake", "tooltip_button_kaikki"));
        toolTip1.SetToolTip(this.button_maksettu, Translator.Translate("Laskulomake", "tooltip_button_maksettu"));
        toolTip1.SetToolTip(this.picturePdf, Translator.Translate("Laskulomake", "tooltip_pdf_ikoni"));
        toolTip1.SetToolTip(this.pictureSahkoposti, Translator.Translate("Laskulomake", "tooltip_email_ikoni"));
        toolTip1.SetToolTip(this.checkCO, Translator.Translate("Laskulomake", "tooltip_check_co"));
        this.tabHuomautukset.Text = Translator.Translate("Laskulomake", "tab_huomautukset");
        this.labelHuomautusViesti.Text = Translator.Translate("Laskulomake", "label_huomautuksen_viesti");
        this.buttonHuomautusUusi.Text = Translator.Translate("Laskulomake", "button_huomautukset_uusi");
        this.buttonHuomautusPoista.Text = Translator.Translate("Laskulomake", "button_huomautukset_poista");
        this.buttonHuomautusTulosta.Text = Translator.Translate("Laskulomake", "button_huomautukset_tulosta");
        this.buttonHuomautusPdf.Text = Translator.Translate("Laskulomake", "button_huomautukset_pdf");
        this.buttonHuomautusEmail.Text = Translator.Translate("Laskulomake", "button_huomautukset_email");
    }

    /// <summary>
    /// Linear scan of dataGridView1 rows for a matching column_id. Convert.ToInt32 returns 0 for a
    /// null cell, so an empty id cell matches id 0. A cell text that is not a number throws inside
    /// the try, and that row is skipped.
    /// </summary>
    private bool ContainsRowWithId(int id)
    {
        foreach (DataGridViewRow row in this.dataGridView1.Rows)
        {
            try
            {
                if (Convert.ToInt32(row.Cells["column_id"].Value) == id)
                {
                    return true;
                }
            }
            catch (Exception) { }
        }
        return false;
    }

    /// <summary>
    /// Loads the customer's visits through KayntiLokaaliDAO.haeAsiakkaalla and returns a new list
    /// in the same order. Only visits whose Poistettu equals 1 are dropped; 0, 2 or any other value
    /// is kept.
    /// </summary>
    private List<Kaynti> haeAsiakkaanKaynnit(Int32 asiakas_id)
    {
        KayntiLokaaliDAO kld = new KayntiLokaaliDAO();
        List<Kaynti> kaynnit = kld.haeAsiakkaalla(asiakas_id);
        List<Kaynti> kayntilista = new List<Kaynti>();
        foreach (Kaynti k in kaynnit)
        {
            if (k.Poistettu != 1)
            {
                kayntilista.Add(k);
            }
        }
        return kayntilista;
    }
}
