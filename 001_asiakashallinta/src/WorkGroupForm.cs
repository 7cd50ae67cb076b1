/*
 * Edits three linked kinds of records across three tabs: Tyoryhma groups, with their lists and
 * Tyontekija assignments per Toimipiste; Tyovuorolista lists, each with a validity date range, a
 * group and an option; and Tyovuorovaihtoehto options, each holding a start and end time for every
 * weekday. All data is loaded once in the constructor through ServiceFactory, and each edit is
 * saved at once. Saving uses tallenna when the record's id is 0 and paivita otherwise. The tabs
 * share the lists tekijat, listat and vehdot, and the same objects sit in several boxes at once,
 * so handlers change an object, persist it, then redraw or rebuild every box that holds it.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Utils.MessageBoxExLib;

/// <summary>
/// Control names carry a tab prefix that matches the tab page they are added to: r_ for groups, l_
/// for lists and v_ for options. Placeholder objects created in the constructor sit at index 0 of
/// l_list_ryhmat, v_combo_ryhma, v_combo_ryhmat and l_list_vaihtoehdot. Code that reads those boxes
/// gets the placeholder whenever index 0 is selected.
/// </summary>
public class WorkGroupForm : asiakashallinta.BrivavikForm, ILocalizedForm
{
    /// <summary>
    /// Shared by every instance. Each catch block in the form writes the full exception text here
    /// before showing the exception in a Huomiolomake dialog.
    /// </summary>
    static log4net.ILog log = log4net.LogManager.GetLogger(typeof(WorkGroupForm));

    /// <summary>
    /// Stays null until loading succeeds. The constructor removes every record whose Poistettu is
    /// not 0, so later loops over this list see only records that were active at load time.
    /// </summary>
    List<asiakashallinta.Tyontekija> tekijat = null;
    /// <summary>
    /// Every Tyovuorolista loaded at startup, including ones with Poistettu 1. New lists and copies
    /// are appended here. paivitaListat, paivitaRyhma and suodata_v_ryhmat each apply their own
    /// filters to it.
    /// </summary>
    List<asiakashallinta.Tyovuorolista> listat = null;
    /// <summary>
    /// Starts as an empty list rather than null. If loading throws before this field is assigned,
    /// suodata_v_ryhmat, run at the end of the constructor, iterates nothing instead of failing.
    /// V_button_lisaaClick inserts unsaved options at index 0.
    /// </summary>
    List<asiakashallinta.Tyovuorovaihtoehto> vehdot = new List<asiakashallinta.Tyovuorovaihtoehto>();
    /// <summary>
    /// Set to false while a selected list's dates and option are copied into r_date_alkaa,
    /// r_date_paattyy and r_combo_vaihtoehto. The ValueChanged, SelectedIndexChanged and
    /// CheckedChanged handlers fired by those assignments check it, so loaded values are not
    /// written straight back to the database.
    /// </summary>
    private bool tallennaVaihtoehdonMuutokset = true;

    /// <summary>
    /// Container that toolTip1 is created with; Dispose releases it.
    /// </summary>
    private System.ComponentModel.IContainer components;
    private System.Windows.Forms.PictureBox pictureBox1;
    private System.Windows.Forms.GroupBox v_group_rajaus;
    private System.Windows.Forms.ComboBox v_combo_ryhmat;
    private System.Windows.Forms.TextBox v_text_haku;
    private System.Windows.Forms.Button v_button_hae;
    private System.Windows.Forms.Label v_label_ryhma_ohje;
    private System.Windows.Forms.Label v_label_ryhma;
    private System.Windows.Forms.ComboBox v_combo_ryhma;
    /// <summary>
    /// The "+&gt;" button on the group tab; R_button_kopioi_lista_2Click copies the selected group
    /// list into a new list shown in the other-lists box.
    /// </summary>
    private System.Windows.Forms.Button r_button_kopioi_lista_2;
    private System.Windows.Forms.ToolTip toolTip1;
    private System.Windows.Forms.CheckBox v_check_lukittu;
    private System.Windows.Forms.CheckBox r_check_nayta_vanhat;
    private System.Windows.Forms.CheckBox l_check_nayta_vanhat;
    private System.Windows.Forms.ComboBox r_combo_vaihtoehto;
    private System.Windows.Forms.DateTimePicker r_date_paattyy;
    private System.Windows.Forms.DateTimePicker r_date_alkaa;
    /// <summary>
    /// The "&lt;+" button; R_button_kopioi_listaClick copies the selected other list into a new
    /// list owned by the selected group.
    /// </summary>
    private System.Windows.Forms.Button r_button_kopioi_lista;
    private System.Windows.Forms.Button r_button_poista_lista;
    private System.Windows.Forms.Button r_button_lisaa_lista;
    private System.Windows.Forms.Button v_button_sulje;
    private System.Windows.Forms.Button l_button_sulje;
    private System.Windows.Forms.Button r_button_sulje;
    private System.Windows.Forms.CheckBox r_check_nettivaraus;
    private System.Windows.Forms.Label r_label_paattyy;
    private System.Windows.Forms.Label r_label_alkaa;
    private System.Windows.Forms.Label r_label_vaihtoehto;
    private System.Windows.Forms.Label r_label_voimassaolo;
    private System.Windows.Forms.Label r_label_toimipiste;
    private System.Windows.Forms.ListBox r_list_muut_listat;
    private System.Windows.Forms.ComboBox r_combo_toimipiste;
    private System.Windows.Forms.Label r_label_muut_listat;
    private System.Windows.Forms.Label v_label_ohje;
    private System.Windows.Forms.Label l_label_ohje;
    private System.Windows.Forms.Label r_label_ohje;
    /// <summary>
    /// One box per weekday. While a box is ticked, that day's two time combos are disabled, and
    /// saving writes 00:00 as both start and end for the day.
    /// </summary>
    private System.Windows.Forms.CheckBox v_check_ma;
    private System.Windows.Forms.CheckBox v_check_ti;
    private System.Windows.Forms.CheckBox v_check_ke;
    private System.Windows.Forms.CheckBox v_check_to;
    private System.Windows.Forms.CheckBox v_check_pe;
    private System.Windows.Forms.CheckBox v_check_la;
    private System.Windows.Forms.CheckBox v_check_su;
    private System.Windows.Forms.CheckBox v_check_nettivaraus;
    private System.Windows.Forms.ToolStripStatusLabel toolStripStatusLabel1;
    private System.Windows.Forms.StatusStrip statusStrip1;
    private System.Windows.Forms.ListBox l_list_ryhmat;
    private System.Windows.Forms.Label l_label_ryhmat;
    /// <summary>
    /// End-time combos. The constructor fills them with every step from one booking unit up to
    /// 24:00; they never contain 00:00.
    /// </summary>
    private System.Windows.Forms.ComboBox v_combo_ma_loppuu;
    private System.Windows.Forms.ComboBox v_combo_ti_loppuu;
    private System.Windows.Forms.ComboBox v_combo_ke_loppuu;
    private System.Windows.Forms.ComboBox v_combo_to_loppuu;
    private System.Windows.Forms.ComboBox v_combo_pe_loppuu;
    private System.Windows.Forms.ComboBox v_combo_la_loppuu;
    private System.Windows.Forms.ComboBox v_combo_su_loppuu;
    /// <summary>
    /// Start-time combos. They hold every step from 00:00 up to the last step before 24:00; they
    /// never contain 24:00.
    /// </summary>
    private System.Windows.Forms.ComboBox v_combo_ma_alkaa;
    private System.Windows.Forms.ComboBox v_combo_ti_alkaa;
    private System.Windows.Forms.ComboBox v_combo_ke_alkaa;
    private System.Windows.Forms.ComboBox v_combo_to_alkaa;
    private System.Windows.Forms.ComboBox v_combo_pe_alkaa;
    private System.Windows.Forms.ComboBox v_combo_la_alkaa;
    private System.Windows.Forms.ComboBox v_combo_su_alkaa;
    private System.Windows.Forms.Label v_label_viiva7;
    private System.Windows.Forms.Label v_label_viiva6;
    private System.Windows.Forms.Label v_label_viiva5;
    private System.Windows.Forms.Label v_label_viiva4;
    private System.Windows.Forms.Label v_label_viiva3;
    private System.Windows.Forms.Label v_label_viiva2;
    private System.Windows.Forms.Label v_label_viiva1;
    private System.Windows.Forms.Label v_label_su;
    private System.Windows.Forms.Label v_label_la;
    private System.Windows.Forms.Label v_label_pe;
    private System.Windows.Forms.Label v_label_to;
    private System.Windows.Forms.Label v_label_ke;
    private System.Windows.Forms.Label v_label_ti;
    private System.Windows.Forms.Label v_label_ma;
    private System.Windows.Forms.Label v_label_nimi;
    private System.Windows.Forms.TextBox v_text_nimi;
    private System.Windows.Forms.Button v_button_tallenna;
    private System.Windows.Forms.Button v_button_poista;
    private System.Windows.Forms.Button v_button_lisaa;
    private System.Windows.Forms.ListBox v_list_vaihtoehdot;
    private System.Windows.Forms.DateTimePicker l_date_paattyy;
    private System.Windows.Forms.DateTimePicker l_date_alkaa;
    private System.Windows.Forms.TextBox l_text_nimi;
    private System.Windows.Forms.Label l_label_paattyy;
    private System.Windows.Forms.Label l_label_alkaa;
    private System.Windows.Forms.Label l_label_nimi;
    private System.Windows.Forms.Button l_button_tallenna;
    private System.Windows.Forms.Button l_button_poista;
    private System.Windows.Forms.Button l_button_lisaa;
    private System.Windows.Forms.ListBox l_list_listat;
    private System.Windows.Forms.Label l_label_vaihtoehdot;
    private System.Windows.Forms.ListBox l_list_vaihtoehdot;
    private System.Windows.Forms.Button r_button_poista;
    private System.Windows.Forms.Button r_button_lisaa;
    private System.Windows.Forms.Button r_button_tallenna;
    private System.Windows.Forms.Button r_button_poista_tekija;
    private System.Windows.Forms.Button r_button_lisaa_tekija;
    private System.Windows.Forms.ListBox r_list_muut_tekijat;
    private System.Windows.Forms.ListBox r_list_ryhma_listat;
    private System.Windows.Forms.ListBox r_list_ryhma_tekijat;
    private System.Windows.Forms.Label r_label_ryhma_listat;
    private System.Windows.Forms.Label r_label_ryhma_tekijat;
    private System.Windows.Forms.Label r_label_muut_tekijat;
    private System.Windows.Forms.ListBox r_list_ryhmat;
    private System.Windows.Forms.Label r_label_lisatiedot;
    private System.Windows.Forms.Label r_label_numero;
    private System.Windows.Forms.Label r_label_nimi;
    /// <summary>
    /// Holds Ryhma_numero; tallennaRyhma converts its decimal Value with Convert.ToInt32.
    /// </summary>
    private System.Windows.Forms.NumericUpDown r_numero;
    private System.Windows.Forms.TextBox r_text_lisatiedot;
    private System.Windows.Forms.TextBox r_text_nimi;
    private System.Windows.Forms.TabPage tab_ryhmat;
    private System.Windows.Forms.TabPage tab_listat;
    private System.Windows.Forms.TabPage tab_vaihtoehdot;
    private System.Windows.Forms.TabControl tabControl1;

    /// <summary>
    /// The order of steps matters. Controls must exist before paivitaTekstit and the item loops
    /// run. Placeholders are added before the loaded objects, so they sit at index 0.
    /// v_combo_ryhmat is selected last and outside the try, so the option list is filled even when
    /// loading fails. A loading error is logged and shown, and the form still opens with whatever
    /// had been added.
    /// </summary>
    public WorkGroupForm()
    {
        InitializeComponent();

        paivitaTekstit();
        // Paired with LicenseChecker2.UnregisterForm in TyoryhmalomakeFormClosing.
        LicenseChecker2.RegisterForm(this);

        // t walks through one day in steps of Settings.BookingUnit minutes to build the time
        // choices. With a unit of 30 it yields 00:00, 00:30, ..., 23:30 and finally exactly one
        // day.
        TimeSpan t = new TimeSpan(0, 0, 0);
        TimeSpan f = new TimeSpan(0, Settings.BookingUnit, 0);

        string txt;

        // Runs while t is inside the first day, plus the single value of exactly one day, which
        // becomes "24:00". If BookingUnit does not divide 1440, t jumps past one day without
        // hitting it exactly and no 24:00 entry is made. With a unit of 50 the last entry is
        // 23:20.
        while ((t.Days == 0) || ((t.Days == 1) && (t.Hours == 0) && (t.Minutes == 0) && (t.Seconds == 0)))
        {
            // At exactly one day, Hours and Minutes are both 0 and the text would read 00:00, so
            // the next step overrides it.
            txt = t.Hours.ToString("d2") + ":" + t.Minutes.ToString("d2");

            if (t.Days == 1)
            {
                txt = "24:00";
            }

            // A start may be 00:00 but not 24:00, so start combos get every value except the last.
            if (txt != "24:00")
            {
                this.v_combo_ma_alkaa.Items.Add(txt);
                this.v_combo_ti_alkaa.Items.Add(txt);
                this.v_combo_ke_alkaa.Items.Add(txt);
                this.v_combo_to_alkaa.Items.Add(txt);
                this.v_combo_pe_alkaa.Items.Add(txt);
                this.v_combo_la_alkaa.Items.Add(txt);
                this.v_combo_su_alkaa.Items.Add(txt);
            }

            // An end may be 24:00 but not 00:00, because an end of 00:00 is how a ticked day box
            // is stored. With a 30-minute unit, each start combo and each end combo gets 48
            // entries.
            if (txt != "00:00")
            {
                this.v_combo_ma_loppuu.Items.Add(txt);
                this.v_combo_ti_loppuu.Items.Add(txt);
                this.v_combo_ke_loppuu.Items.Add(txt);
                this.v_combo_to_loppuu.Items.Add(txt);
                this.v_combo_pe_loppuu.Items.Add(txt);
                this.v_combo_la_loppuu.Items.Add(txt);
                this.v_combo_su_loppuu.Items.Add(txt);
            }

            t = t.Add(f);
        }

        // A placeholder Tyoryhma that has only a translated name. In l_list_ryhmat and
        // v_combo_ryhma it is index 0, which paivitaLista and paivitaVaihtoehto select when
        // nothing else matches. When the user saves with it selected, its Ryhma_id is what gets
        // stored.
        var eiRyhmaa = new asiakashallinta.Tyoryhma();
        eiRyhmaa.Ryhma_nimi = Translator.Translate("Tyoryhmalomake", "ei_ryhmaa");

        this.l_list_ryhmat.Items.Add(eiRyhmaa);
        this.v_combo_ryhma.Items.Add(eiRyhmaa);

        // Index 0 of v_combo_ryhmat. suodata_v_ryhmat treats any SelectedIndex of 0 or less as "no
        // group filter", so this entry's own Ryhma_id is never compared.
        var kaikkiVehdot = new asiakashallinta.Tyoryhma();
        kaikkiVehdot.Ryhma_nimi = Translator.Translate("Tyoryhmalomake", "kaikki_vehdot");
        
        this.v_combo_ryhmat.Items.Add(kaikkiVehdot);

        // Index 0 of l_list_vaihtoehdot only. r_combo_vaihtoehto has no placeholder, so on the
        // group tab a list shows one of the real options or no selection.
        var eiVaihtoehtoa = new asiakashallinta.Tyovuorovaihtoehto();
        eiVaihtoehtoa.Nimi = Translator.Translate("Tyoryhmalomake", "ei_vaihtoehtoa");

        this.l_list_vaihtoehdot.Items.Add(eiVaihtoehtoa);

        try
        {
            // All five sources are read before any box is filled. If one read throws, every data
            // box stays empty and only the placeholders remain.
            var ryhmaDAO = ServiceFactory.GetTyoryhmaDAO();
            var listaDAO = ServiceFactory.GetTyovuorolistaDAO();
            var vaihtoehtoDAO = ServiceFactory.GetTyovuorovaihtoehtoDAO();
            var tekijaRepository = ServiceFactory.GetEmployeeRepository();
            var toimipisteDAO = ServiceFactory.GetToimipisteDAO();
            var ryhmat = ryhmaDAO.annaKaikki();
            this.listat = listaDAO.annaKaikki();
            this.vehdot = vaihtoehtoDAO.annaKaikki();
            this.tekijat = tekijaRepository.annaKaikki();
            var toimipisteet = toimipisteDAO.annaKaikki();

            // The return value of JarjestaTyoryhmat is not used; the group boxes are filled from
            // ryhmat in whatever order it has afterwards. The list returned by
            // JarjestaTyovuorovaihtoehdot replaces vehdot, and its order is the order used in the
            // option tab, the list tab and the group-tab combo.
            AppUtilities.JarjestaTyoryhmat(ryhmat);
            this.vehdot = AppUtilities.JarjestaTyovuorovaihtoehdot(this.vehdot, this.listat, null, DateTime.Now);

            // Groups with Poistettu 1 are skipped, so they cannot be selected anywhere. Every
            // other group goes into all four group boxes, after any placeholders.
            foreach (var ryhma in ryhmat)
            {
                if (ryhma.Poistettu == 1)
                {
                    continue;
                }
                this.r_list_ryhmat.Items.Add(ryhma);
                this.l_list_ryhmat.Items.Add(ryhma);
                this.v_combo_ryhma.Items.Add(ryhma);
                this.v_combo_ryhmat.Items.Add(ryhma);
            }
            // Fills l_list_listat and selects its first entry, which fires
            // L_list_listatSelectedIndexChanged. At this point l_list_vaihtoehdot still holds only
            // its placeholder, because the options are added just below.
            this.paivitaListat();

            // Options with Poistettu 1 or Vain_nettivaraus 1 stay in vehdot but are left out of
            // the list tab and the group-tab combo. The option tab still shows them through
            // suodata_v_ryhmat, which skips only deleted options.
            foreach (var vaihtoehto in this.vehdot)
            {
                if ((vaihtoehto.Poistettu == 1) || (vaihtoehto.Vain_nettivaraus == 1))
                {
                    continue;
                }
                this.l_list_vaihtoehdot.Items.Add(vaihtoehto);
                this.r_combo_vaihtoehto.Items.Add(vaihtoehto);
            }

            // Only entries with Poistettu other than 1 are offered. Selecting index 0 fires
            // Combo_toimipisteSelectedIndexChanged, which runs paivitaRyhma while no group is
            // selected and so only clears the group fields.
            foreach (var toimipiste in toimipisteet)
            {
                if (toimipiste.Poistettu == 1)
                {
                    continue;
                }
                this.r_combo_toimipiste.Items.Add(toimipiste);
            }
            if (this.r_combo_toimipiste.Items.Count > 0)
            {
                this.r_combo_toimipiste.SelectedIndex = 0;
            }
            // Removes inactive Tyontekija records in place. i advances only when an item is kept,
            // because RemoveAt shifts the next item into slot i. For Poistettu values 0, 1, 0 the
            // loop keeps the first and third records and ends with two entries.
            for (int i = 0; i < this.tekijat.Count;)
            {
                if (this.tekijat[i].Poistettu != 0)
                {
                    this.tekijat.RemoveAt(i);
                }
                else
                {
                    i++;
                }
            }
        }
        catch (Exception ex)
        {
            // Any failure while loading is logged and shown in a dialog; the form stays usable
            // with whatever was already added.
            log.Error(ex.ToString());
            var huomio = new asiakashallinta.Huomiolomake(ex);
            huomio.ShowDialog();
        }

        // Always runs, even after a failed load. Its SelectedIndexChanged handler calls
        // suodata_v_ryhmat, which fills v_list_vaihtoehdot for the first time.
        this.v_combo_ryhmat.SelectedIndex = 0;
    }


    /// <summary>
    /// Replaces the placeholder texts set in InitializeComponent with translations looked up by
    /// section and key. The day labels come from the "Yleiset" section and the rest from
    /// "Tyoryhmalomake". All seven day boxes share one key. It must run after InitializeComponent,
    /// because it writes into the controls that method creates.
    /// </summary>
    private void paivitaTekstit()
    {
        this.Text = Translator.Translate("Tyoryhmalomake", "form_otsikko");
        this.tab_ryhmat.Text = Translator.Translate("Tyoryhmalomake", "tab_ryhmat");
        this.tab_listat.Text = Translator.Translate("Tyoryhmalomake", "tab_listat");
        this.tab_vaihtoehdot.Text = Translator.Translate("Tyoryhmalomake", "tab_vaihtoehdot");


        this.r_label_nimi.Text = Translator.Translate("Tyoryhmalomake", "label_nimi");
        this.r_label_numero.Text = Translator.Translate("Tyoryhmalomake", "label_numero");
        this.r_label_lisatiedot.Text = Translator.Translate("Tyoryhmalomake", "label_lisatiedot");
        this.r_label_ryhma_listat.Text = Translator.Translate("Tyoryhmalomake", "label_ryhma_listat");
        this.r_label_muut_listat.Text = Translator.Translate("Tyoryhmalomake", "label_muut_listat");
        this.r_label_ryhma_tekijat.Text = Translator.Translate("Tyoryhmalomake", "label_ryhma_tekijat");
        this.r_label_muut_tekijat.Text = Translator.Translate("Tyoryhmalomake", "label_muut_tekijat");
        this.r_button_lisaa.Text = Translator.Translate("Tyoryhmalomake", "button_lisaa");
        this.r_button_poista.Text = Translator.Translate("Tyoryhmalomake", "button_poista");
        this.r_button_tallenna.Text = Translator.Translate("Tyoryhmalomake", "button_tallenna");
        this.r_label_ohje.Text = Translator.Translate("Tyoryhmalomake", "label_ryhma_ohje");
        this.r_label_toimipiste.Text = Translator.Translate("Tyoryhmalomake", "label_toimipiste");
        this.r_label_vaihtoehto.Text = Translator.Translate("Tyoryhmalomake", "label_ryhma_vaihtoehto");
        this.r_label_voimassaolo.Text = Translator.Translate("Tyoryhmalomake", "label_ryhma_voimassaolo");
        this.r_label_alkaa.Text = Translator.Translate("Tyoryhmalomake", "label_ryhma_alkaa");
        this.r_label_paattyy.Text = Translator.Translate("Tyoryhmalomake", "label_ryhma_paattyy");
        this.r_check_nettivaraus.Text = Translator.Translate("Tyoryhmalomake", "check_ryhma_nettivaraus");
        this.r_button_sulje.Text = Translator.Translate("Tyoryhmalomake", "button_sulje");
        this.r_check_nayta_vanhat.Text = Translator.Translate("Tyoryhmalomake", "check_nayta_vanhat");


        this.l_label_nimi.Text = Translator.Translate("Tyoryhmalomake", "label_nimi");
        this.l_label_alkaa.Text = Translator.Translate("Tyoryhmalomake", "label_alkaa");
        this.l_label_paattyy.Text = Translator.Translate("Tyoryhmalomake", "label_paattyy");
        this.l_label_ryhmat.Text = Translator.Translate("Tyoryhmalomake", "label_ryhmat");
        this.l_label_vaihtoehdot.Text = Translator.Translate("Tyoryhmalomake", "label_vaihtoehdot");
        this.l_button_lisaa.Text = Translator.Translate("Tyoryhmalomake", "button_lisaa");
        this.l_button_poista.Text = Translator.Translate("Tyoryhmalomake", "button_poista");
        this.l_button_tallenna.Text = Translator.Translate("Tyoryhmalomake", "button_tallenna");
        this.l_label_ohje.Text = Translator.Translate("Tyoryhmalomake", "label_lista_ohje");
        this.l_button_sulje.Text = Translator.Translate("Tyoryhmalomake", "button_sulje");
        this.l_check_nayta_vanhat.Text = Translator.Translate("Tyoryhmalomake", "check_nayta_vanhat");


        this.v_label_nimi.Text = Translator.Translate("Tyoryhmalomake", "label_nimi");
        this.v_check_nettivaraus.Text = Translator.Translate("Tyoryhmalomake", "check_nettivaraus");
        this.v_check_lukittu.Text = Translator.Translate("Tyoryhmalomake", "check_lukittu");
        this.v_label_ma.Text = Translator.Translate("Yleiset", "maanantai");
        this.v_label_ti.Text = Translator.Translate("Yleiset", "tiistai");
        this.v_label_ke.Text = Translator.Translate("Yleiset", "keskiviikko");
        this.v_label_to.Text = Translator.Translate("Yleiset", "torstai");
        this.v_label_pe.Text = Translator.Translate("Yleiset", "perjantai");
        this.v_label_la.Text = Translator.Translate("Yleiset", "lauantai");
        this.v_label_su.Text = Translator.Translate("Yleiset", "sunnuntai");
        this.v_button_lisaa.Text = Translator.Translate("Tyoryhmalomake", "button_lisaa");
        this.v_button_poista.Text = Translator.Translate("Tyoryhmalomake", "button_poista");
        this.v_button_tallenna.Text = Translator.Translate("Tyoryhmalomake", "button_tallenna");
        this.v_button_hae.Text = Translator.Translate("Tyoryhmalomake", "button_hae");
        this.v_label_ohje.Text = Translator.Translate("Tyoryhmalomake", "label_vaihtoehto_ohje");
        this.v_button_sulje.Text = Translator.Translate("Tyoryhmalomake", "button_sulje");
        this.v_label_ryhma.Text = Translator.Translate("Tyoryhmalomake", "label_oletus_ryhma");
        this.v_label_ryhma_ohje.Text = Translator.Translate("Tyoryhmalomake", "label_oletus_ryhma_ohje");
        this.v_group_rajaus.Text = Translator.Translate("Tyoryhmalomake", "group_rajaus");
        this.v_check_ma.Text = Translator.Translate("Tyoryhmalomake", "ei_paikalla");
        this.v_check_ti.Text = Translator.Translate("Tyoryhmalomake", "ei_paikalla");
        this.v_check_ke.Text = Translator.Translate("Tyoryhmalomake", "ei_paikalla");
        this.v_check_to.Text = Translator.Translate("Tyoryhmalomake", "ei_paikalla");
        this.v_check_pe.Text = Translator.Translate("Tyoryhmalomake", "ei_paikalla");
        this.v_check_la.Text = Translator.Translate("Tyoryhmalomake", "ei_paikalla");
        this.v_check_su.Text = Translator.Translate("Tyoryhmalomake", "ei_paikalla");

        // Only the "<+" copy button gets a tooltip here; paivitaVaihtoehdonTiedot sets the option
        // combo's tooltip on each selection.
        toolTip1.SetToolTip(r_button_kopioi_lista, Translator.Translate("Tyoryhmalomake", "tooltip_kopioi_lista"));
    }

    /// <summary>
    /// Shared Click handler of the close buttons on all three tabs. Closing raises FormClosing,
    /// which runs TyoryhmalomakeFormClosing.
    /// </summary>
    private void Button_suljeClick(object sender, EventArgs e)
    {
        this.Close();
    }

    /// <summary>
    /// Rebuilds the group tab's four dependent boxes from the in-memory lists for the group
    /// selected in r_list_ryhmat, without reading the database. Runs after every change that can
    /// move a list or Tyontekija between boxes, and when the site combo or the show-old box
    /// changes.
    /// </summary>
    private void paivitaRyhma()
    {
        // All four boxes are cleared first, so with no group selected they end up empty rather
        // than showing the previous group.
        this.r_list_ryhma_listat.Items.Clear();
        this.r_list_muut_listat.Items.Clear();
        this.r_list_ryhma_tekijat.Items.Clear();
        this.r_list_muut_tekijat.Items.Clear();

        // With no group selected, the edit fields are blanked and nothing else is shown.
        if (this.r_list_ryhmat.SelectedIndex < 0)
        {
            this.r_text_nimi.Text = "";
            this.r_numero.Value = 0;
            this.r_text_lisatiedot.Text = "";
            return;
        }
        var ryhma = r_list_ryhmat.Items[this.r_list_ryhmat.SelectedIndex] as asiakashallinta.Tyoryhma;
        this.r_text_nimi.Text = ryhma.Ryhma_nimi;
        this.r_numero.Value = ryhma.Ryhma_numero;
        this.r_text_lisatiedot.Text = ryhma.Ryhma_lisatiedot;

        // Each non-deleted list goes to exactly one box: the group's box if its Ryhma_id matches,
        // otherwise the other-lists box. Unless r_check_nayta_vanhat is ticked, lists whose end
        // date is before today are hidden. Only dates are compared, so a list that ends today
        // still shows.
        for (int i = 0; i < this.listat.Count; i++)
        {
            var lista = this.listat[i];
            if (lista.Poistettu == 1)
            {
                continue;
            }
            if (!this.r_check_nayta_vanhat.Checked)
            {
                if (lista.Voimassaolo_paattyy.Date < DateTime.Now.Date)
                {
                    continue;
                }
            }

            if (ryhma.Ryhma_id == lista.Ryhma_id)
            {
                this.r_list_ryhma_listat.Items.Add(lista);
            }
            else
            {
                this.r_list_muut_listat.Items.Add(lista);
            }
        }

        // Tyontekija records are shown only for the selected Toimipiste. Records with
        // Tyovuororyhma_id 0 go to the other box, records in this group go to the group box, and
        // records in any other group go to neither. So with group 5 selected, records at this site
        // with group 0, 5 and 7 land in the other box, the group box and nowhere.
        if (this.r_combo_toimipiste.SelectedIndex >= 0)
        {
            var toimipiste = this.r_combo_toimipiste.SelectedItem as asiakashallinta.Toimipiste;

            foreach (var tekija in this.tekijat)
            {
                if ((tekija.Tyovuororyhma_id == 0) && (tekija.Toimipiste_id == toimipiste.Toimipiste_id))
                {
                    this.r_list_muut_tekijat.Items.Add(tekija);
                }
                else
                if ((tekija.Tyovuororyhma_id == ryhma.Ryhma_id) && (tekija.Toimipiste_id == toimipiste.Toimipiste_id))
                {
                    this.r_list_ryhma_tekijat.Items.Add(tekija);
                }
            }
        }
    }

    /// <summary>
    /// Copies the edit fields into the selected Tyoryhma and stores it. The add and copy buttons
    /// also call it before they read ryhma.Ryhma_id, so an unsaved group is stored before anything
    /// refers to it.
    /// </summary>
    private void tallennaRyhma()
    {
        if (this.r_list_ryhmat.SelectedIndex < 0)
        {
            return;
        }

        var ryhma = r_list_ryhmat.Items[this.r_list_ryhmat.SelectedIndex] as asiakashallinta.Tyoryhma;
        // Name and extra text are trimmed before storing; an empty name is accepted.
        ryhma.Ryhma_nimi = this.r_text_nimi.Text.Trim();
        ryhma.Ryhma_numero = Convert.ToInt32(this.r_numero.Value);
        ryhma.Ryhma_lisatiedot = this.r_text_lisatiedot.Text.Trim();

        // Refresh repaints the form at once, so the status text is visible during the blocking DAO
        // call. The status is cleared again after the try.
        this.toolStripStatusLabel1.Text = Translator.Translate("Tyoryhmalomake", "status_paivita");
        this.Refresh();
        try
        {
            var ryhmaDAO = ServiceFactory.GetTyoryhmaDAO();
            // Only a new group is added to the list tab and option tab boxes; an existing one is
            // already there. paivitaVaihtoehto reloads the option editor from the selected option,
            // so any unsaved edits on the option tab are replaced by that option's stored values.
            if (ryhma.Ryhma_id == 0)
            {
                ryhmaDAO.tallenna(ryhma);

                this.l_list_ryhmat.Items.Add(ryhma);
                this.paivitaLista();
                this.v_combo_ryhma.Items.Add(ryhma);
                this.v_combo_ryhmat.Items.Add(ryhma);
                this.paivitaVaihtoehto();
            }
            else
            {
                ryhmaDAO.paivita(ryhma);
            }
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            var huomio = new asiakashallinta.Huomiolomake(ex);
            huomio.ShowDialog();
        }
        this.toolStripStatusLabel1.Text = "";

        // Assigning the item to its own index makes the list box redraw its text, so a renamed
        // group shows its new name. The group was read from this list, so IndexOf finds it.
        this.r_list_ryhmat.Items[this.r_list_ryhmat.Items.IndexOf(ryhma)] = ryhma;

        this.paivitaRyhma();
    }

    /// <summary>
    /// Mirrors the option selected in r_combo_vaihtoehto onto the group tab. The box is ticked only
    /// when Vain_nettivaraus is 2, and the combo's tooltip comes from annaTooltipTeksti. Setting
    /// Checked fires R_check_nettivarausCheckedChanged, which saves the option unless
    /// tallennaVaihtoehdonMuutokset is false.
    /// </summary>
    private void paivitaVaihtoehdonTiedot()
    {
        if (this.r_combo_vaihtoehto.SelectedIndex < 0)
        {
            return;
        }
        var vaihtoehto = this.r_combo_vaihtoehto.SelectedItem as asiakashallinta.Tyovuorovaihtoehto;
        this.r_check_nettivaraus.Checked = (vaihtoehto.Vain_nettivaraus == 2);

        // This local ToolTip hides the toolTip1 field, and a new ToolTip component is created on
        // each call.
        ToolTip toolTip1 = new ToolTip();
        toolTip1.SetToolTip(this.r_combo_vaihtoehto, vaihtoehto.annaTooltipTeksti());
    }

    /// <summary>
    /// Writes both r_date values into the list selected on the group tab and saves it. The group's
    /// box is read first, then the other box; each box's selection handler clears the other box's
    /// selection. It does nothing while tallennaVaihtoehdonMuutokset is false, which is the case
    /// while dates are being loaded from a list.
    /// </summary>
    private void tallennaListanAjat()
    {
        if (!this.tallennaVaihtoehdonMuutokset)
        {
            return;
        }
        var lista = this.r_list_ryhma_listat.SelectedItem as asiakashallinta.Tyovuorolista;
        if (lista == null)
        {
            lista = this.r_list_muut_listat.SelectedItem as asiakashallinta.Tyovuorolista;
        }
        if (lista == null)
        {
            return;
        }
        // Each picker change saves separately, so editing start and end dates causes two paivita
        // calls.
        lista.Voimassaolo_alkaa = this.r_date_alkaa.Value;
        lista.Voimassaolo_paattyy = this.r_date_paattyy.Value;

        try
        {
            var listaDAO = ServiceFactory.GetTyovuorolistaDAO();
            listaDAO.paivita(lista);
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            var huomio = new asiakashallinta.Huomiolomake(ex);
            huomio.ShowDialog();
        }

        // The same object may be in any of these three boxes or in none of them. For a box that
        // lacks it, IndexOf returns -1, the indexer throws, and the empty catch moves on. Where it
        // is found, the reassignment makes the box redraw its text.
        try
        {
            this.r_list_ryhma_listat.Items[this.r_list_ryhma_listat.Items.IndexOf(lista)] = lista;
        }
        catch (Exception) { }
        try
        {
            this.r_list_muut_listat.Items[this.r_list_muut_listat.Items.IndexOf(lista)] = lista;
        }
        catch (Exception) { }
        try
        {
            this.l_list_listat.Items[this.l_list_listat.Items.IndexOf(lista)] = lista;
        }
        catch (Exception) { }

        // Refreshes the list tab's detail fields, because the list selected there may be this one.
        this.paivitaLista();
    }

    /// <summary>
    /// After rebuilding the group tab, switches the site combo to a Toimipiste that has a record in
    /// this group. break leaves only the inner loop, so the scan goes on and the last matching site
    /// in combo order wins. Changing the index fires Combo_toimipisteSelectedIndexChanged, which
    /// rebuilds the boxes for that site. If no site matches, the current site is kept.
    /// </summary>
    private void R_list_ryhmatSelectedIndexChanged(object sender, EventArgs e)
    {
        this.paivitaRyhma();

        var ryhma = r_list_ryhmat.SelectedItem as asiakashallinta.Tyoryhma;
        if (ryhma == null)
        {
            return;
        }

        for (int i = 0; i < this.r_combo_toimipiste.Items.Count; i++)
        {
            var toimipiste = this.r_combo_toimipiste.Items[i] as asiakashallinta.Toimipiste;

            foreach (var tekija in this.tekijat)
            {
                if ((tekija.Poistettu == 0) && (tekija.Toimipiste_id == toimipiste.Toimipiste_id) && (tekija.Tyovuororyhma_id == ryhma.Ryhma_id))
                {
                    this.r_combo_toimipiste.SelectedIndex = i;
                    break;
                }
            }
        }
    }

    /// <summary>
    /// Adds an unsaved Tyoryhma and selects it. Selecting it runs paivitaRyhma, which shows the new
    /// object's values. Nothing is stored until tallennaRyhma runs.
    /// </summary>
    private void R_button_lisaaClick(object sender, EventArgs e)
    {
        this.r_list_ryhmat.Items.Add(new asiakashallinta.Tyoryhma());
        this.r_list_ryhmat.SelectedIndex = this.r_list_ryhmat.Items.Count-1;
    }

    /// <summary>
    /// Removes the selected group. A stored group is refused while any list in l_list_listat refers
    /// to it; that box hides expired lists unless l_check_nayta_vanhat is ticked. Otherwise the
    /// user must confirm, and any answer other than "ei" goes ahead. Deleting sets Poistettu to 1
    /// and saves the group. Each Tyontekija in the group is then moved to group 0 and saved.
    /// </summary>
    private void R_button_poistaClick(object sender, EventArgs e)
    {
        if (this.r_list_ryhmat.SelectedIndex < 0)
        {
            return;
        }

        var ryhma = r_list_ryhmat.Items[this.r_list_ryhmat.SelectedIndex] as asiakashallinta.Tyoryhma;

        // An unsaved group with Ryhma_id 0 skips both the usage check and the confirmation.
        if (ryhma.Ryhma_id != 0)
        {
            for (int i = 0; i < this.l_list_listat.Items.Count; i++)
            {
                var lista = this.l_list_listat.Items[i] as asiakashallinta.Tyovuorolista;
                if (lista.Ryhma_id == ryhma.Ryhma_id)
                {
                    MessageBoxEx ilmoitus = ServiceFactory.CreateMessageBox();
                    ilmoitus.Caption = Translator.Translate("Tyoryhmalomake", "poista_ryhma_otsikko");
                    ilmoitus.Text = Translator.Translate("Tyoryhmalomake", "poisto_ryhma_kaytossa");
                    ilmoitus.Show();
                    return;
                }
            }

            var kysymys = ServiceFactory.CreateConfirmMessageBox();
            kysymys.Caption = Translator.Translate("Tyoryhmalomake", "poista_ryhma_otsikko");
            kysymys.Text = Translator.Translate("Tyoryhmalomake", "poista_ryhma") + ryhma.Ryhma_nimi + "?";
            if (kysymys.Show() == "ei")
            {
                return;
            }
        }

        ryhma.Poistettu = 1;

        if (ryhma.Ryhma_id != 0)
        {
            this.toolStripStatusLabel1.Text = Translator.Translate("Tyoryhmalomake", "status_paivita");
            this.Refresh();
            try
            {
                var ryhmaDAO = ServiceFactory.GetTyoryhmaDAO();
                ryhmaDAO.paivita(ryhma);

                var tekijaRepository = ServiceFactory.GetEmployeeRepository();
                // tekijat holds only the records that were active at load, and those are the ones
                // detached. Each is saved in turn; the catch sits outside the loop, so an
                // exception ends the loop at that record.
                foreach (var tekija in this.tekijat)
                {
                    if (tekija.Tyovuororyhma_id == ryhma.Ryhma_id)
                    {
                        tekija.Tyovuororyhma_id = 0;
                        tekijaRepository.paivita(tekija);
                    }
                }
            }
            catch (Exception ex)
            {
                log.Error(ex.ToString());
                var huomio = new asiakashallinta.Huomiolomake(ex);
                huomio.ShowDialog();
            }
            this.toolStripStatusLabel1.Text = "";

            // These removals come after the catch, so they run whether or not the saves succeeded.
            // paivitaLista and paivitaVaihtoehto then refresh selections that may have pointed at
            // the group.
            this.r_list_ryhmat.Items.Remove(ryhma);
            this.l_list_ryhmat.Items.Remove(ryhma);
            this.paivitaLista();
            this.v_combo_ryhma.Items.Remove(ryhma);
            this.v_combo_ryhmat.Items.Remove(ryhma);
            this.paivitaVaihtoehto();
        }
        else
        {
            // An unsaved group is only in the group list.
            this.r_list_ryhmat.Items.Remove(ryhma);
        }
    }

    private void R_button_tallennaClick(object sender, EventArgs e)
    {
        this.tallennaRyhma();
    }

    /// <summary>
    /// Moves the selected Tyontekija from the other box into the group by setting Tyovuororyhma_id
    /// and saving the record. Both a group and an other-box record must be selected.
    /// </summary>
    private void R_button_lisaa_tekijaClick(object sender, EventArgs e)
    {
        if ((this.r_list_ryhmat.SelectedIndex < 0) || (this.r_list_muut_tekijat.SelectedIndex < 0))
        {
            return;
        }

        var tekija = this.r_list_muut_tekijat.SelectedItem as asiakashallinta.Tyontekija;
        var ryhma = this.r_list_ryhmat.SelectedItem as asiakashallinta.Tyoryhma;

        // Ryhma_id 0 or -1 triggers tallennaRyhma before the id is copied. tallennaRyhma itself
        // calls tallenna only for 0 and paivita for any other id.
        if ((ryhma.Ryhma_id == 0) || (ryhma.Ryhma_id == -1))
        {
            this.tallennaRyhma();
        }

        tekija.Tyovuororyhma_id = ryhma.Ryhma_id;

        // The boxes are changed directly rather than through paivitaRyhma. The moved object is the
        // same one tekijat holds, so the in-memory data already reflects the change.
        this.r_list_ryhma_tekijat.Items.Add(tekija);
        this.r_list_muut_tekijat.Items.Remove(tekija);

        try
        {
            var tekijaRepository = ServiceFactory.GetEmployeeRepository();
            tekijaRepository.paivita(tekija);
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            var huomio = new asiakashallinta.Huomiolomake(ex);
            huomio.ShowDialog();
        }
    }

    /// <summary>
    /// Moves the selected Tyontekija out of the group by setting Tyovuororyhma_id to 0, moving it
    /// to the other box and saving it. Only the group box's selection and a selected group are
    /// required.
    /// </summary>
    private void R_button_poista_tekijaClick(object sender, EventArgs e)
    {
        if ((this.r_list_ryhmat.SelectedIndex < 0) || (this.r_list_ryhma_tekijat.SelectedIndex < 0))
        {
            return;
        }

        var tekija = this.r_list_ryhma_tekijat.SelectedItem as asiakashallinta.Tyontekija;

        tekija.Tyovuororyhma_id = 0;

        this.r_list_muut_tekijat.Items.Add(tekija);
        this.r_list_ryhma_tekijat.Items.Remove(tekija);

        try
        {
            var tekijaRepository = ServiceFactory.GetEmployeeRepository();
            tekijaRepository.paivita(tekija);
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            var huomio = new asiakashallinta.Huomiolomake(ex);
            huomio.ShowDialog();
        }
    }

    /// <summary>
    /// Attaches the selected other list to the group by setting Ryhma_id and saving it. An unsaved
    /// group is stored first, as for Tyontekija records. The list tab entry is redrawn if it is
    /// present, and paivitaLista refreshes the group selection shown there.
    /// </summary>
    private void R_button_lisaa_listaClick(object sender, EventArgs e)
    {
        if ((this.r_list_ryhmat.SelectedIndex < 0) || (this.r_list_muut_listat.SelectedIndex < 0))
        {
            return;
        }

        var lista = this.r_list_muut_listat.SelectedItem as asiakashallinta.Tyovuorolista;
        var ryhma = this.r_list_ryhmat.SelectedItem as asiakashallinta.Tyoryhma;

        if ((ryhma.Ryhma_id == 0) || (ryhma.Ryhma_id == -1))
        {
            this.tallennaRyhma();
        }

        // Reads Ryhma_id after tallennaRyhma has run for an unsaved group.
        lista.Ryhma_id = ryhma.Ryhma_id;

        this.r_list_ryhma_listat.Items.Add(lista);
        this.r_list_muut_listat.Items.Remove(lista);

        try
        {
            var listaDAO = ServiceFactory.GetTyovuorolistaDAO();
            listaDAO.paivita(lista);
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            var huomio = new asiakashallinta.Huomiolomake(ex);
            huomio.ShowDialog();
        }

        int indeksi = this.l_list_listat.Items.IndexOf(lista);
        if (indeksi >= 0)
            this.l_list_listat.Items[indeksi] = lista;
        this.paivitaLista();
    }

    /// <summary>
    /// Creates a new Tyovuorolista with the name, dates and option of the selected other list,
    /// owned by the selected group, and stores it with tallenna. The original list is left
    /// unchanged.
    /// </summary>
    private void R_button_kopioi_listaClick(object sender, EventArgs e)
    {
        if ((this.r_list_ryhmat.SelectedIndex < 0) || (this.r_list_muut_listat.SelectedIndex < 0))
        {
            return;
        }

        var lista = this.r_list_muut_listat.SelectedItem as asiakashallinta.Tyovuorolista;

        var uusiLista = new asiakashallinta.Tyovuorolista();
        uusiLista.Voimassaolo_alkaa = lista.Voimassaolo_alkaa;
        uusiLista.Voimassaolo_paattyy = lista.Voimassaolo_paattyy;
        uusiLista.Vaihtoehto_id = lista.Vaihtoehto_id;
        uusiLista.Nimi = lista.Nimi;

        var ryhma = this.r_list_ryhmat.SelectedItem as asiakashallinta.Tyoryhma;

        if ((ryhma.Ryhma_id == 0) || (ryhma.Ryhma_id == -1))
        {
            this.tallennaRyhma();
        }

        uusiLista.Ryhma_id = ryhma.Ryhma_id;

        // The copy enters the group box before the save and listat after it; both steps run
        // whatever the save does. paivitaListat then rebuilds the list tab and selects its first
        // entry.
        this.r_list_ryhma_listat.Items.Add(uusiLista);

        try
        {
            var listaDAO = ServiceFactory.GetTyovuorolistaDAO();
            listaDAO.tallenna(uusiLista);
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            var huomio = new asiakashallinta.Huomiolomake(ex);
            huomio.ShowDialog();
        }

        this.listat.Add(uusiLista);
        this.paivitaListat();
    }

    /// <summary>
    /// Reverse copy: duplicates the selected group list into a new list, shows it in the
    /// other-lists box and stores it. Ryhma_id is left at whatever the new object holds. Unlike the
    /// "&lt;+" copy, this needs no stored group, because only the group-list selection is checked.
    /// </summary>
    private void R_button_kopioi_lista_2Click(object sender, EventArgs e)
    {
        if (this.r_list_ryhma_listat.SelectedIndex < 0)
        {
            return;
        }

        var lista = this.r_list_ryhma_listat.SelectedItem as asiakashallinta.Tyovuorolista;

        var uusiLista = new asiakashallinta.Tyovuorolista();
        uusiLista.Voimassaolo_alkaa = lista.Voimassaolo_alkaa;
        uusiLista.Voimassaolo_paattyy = lista.Voimassaolo_paattyy;
        uusiLista.Vaihtoehto_id = lista.Vaihtoehto_id;
        uusiLista.Nimi = lista.Nimi;

        this.r_list_muut_listat.Items.Add(uusiLista);

        try
        {
            var listaDAO = ServiceFactory.GetTyovuorolistaDAO();
            listaDAO.tallenna(uusiLista);
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            var huomio = new asiakashallinta.Huomiolomake(ex);
            huomio.ShowDialog();
        }

        this.listat.Add(uusiLista);
        this.paivitaListat();
    }

    /// <summary>
    /// Detaches the selected list from the group by setting Ryhma_id to 0 and saving it; the list
    /// itself is kept. The list tab entry is redrawn, and paivitaLista reselects its group by the
    /// new id.
    /// </summary>
    private void R_button_poista_listaClick(object sender, EventArgs e)
    {
        if ((this.r_list_ryhmat.SelectedIndex < 0) || (this.r_list_ryhma_listat.SelectedIndex < 0))
        {
            return;
        }

        var lista = this.r_list_ryhma_listat.SelectedItem as asiakashallinta.Tyovuorolista;

        lista.Ryhma_id = 0;

        this.r_list_muut_listat.Items.Add(lista);
        this.r_list_ryhma_listat.Items.Remove(lista);

        try
        {
            var listaDAO = ServiceFactory.GetTyovuorolistaDAO();
            listaDAO.paivita(lista);
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            var huomio = new asiakashallinta.Huomiolomake(ex);
            huomio.ShowDialog();
        }

        int indeksi = this.l_list_listat.Items.IndexOf(lista);
        if (indeksi >= 0)
            this.l_list_listat.Items[indeksi] = lista;
        this.paivitaLista();
    }

    /// <summary>
    /// Tyontekija boxes are filtered by site, so changing the site rebuilds the group tab.
    /// </summary>
    private void Combo_toimipisteSelectedIndexChanged(object sender, EventArgs e)
    {
        this.paivitaRyhma();
    }

    /// <summary>
    /// Loads the selected group list into the date pickers and the option combo with
    /// tallennaVaihtoehdonMuutokset false, so those assignments are not saved back. Clearing the
    /// other box's selection fires that box's handler, which returns at once for index -1.
    /// </summary>
    private void R_list_ryhma_listatSelectedIndexChanged(object sender, EventArgs e)
    {
        if (this.r_list_ryhma_listat.SelectedIndex < 0)
        {
            return;
        }
        this.r_list_muut_listat.SelectedIndex = -1;

        var lista = this.r_list_ryhma_listat.SelectedItem as asiakashallinta.Tyovuorolista;

        this.tallennaVaihtoehdonMuutokset = false;

        this.r_date_alkaa.Value = lista.Voimassaolo_alkaa;
        this.r_date_paattyy.Value = lista.Voimassaolo_paattyy;

        for (int i = 0; i < this.r_combo_vaihtoehto.Items.Count; i++)
        {
            var vaihtoehto = this.r_combo_vaihtoehto.Items[i] as asiakashallinta.Tyovuorovaihtoehto;

            // The option is reselected only when Vaihtoehto_id is neither 0 nor -1 and matches a
            // combo entry. Otherwise the combo keeps the option it showed before.
            if ((lista.Vaihtoehto_id != 0) && (lista.Vaihtoehto_id != -1) && (lista.Vaihtoehto_id == vaihtoehto.Vaihtoehto_id))
            {
                this.r_combo_vaihtoehto.SelectedIndex = i;
                break;
            }
        }

        this.tallennaVaihtoehdonMuutokset = true;
    }

    /// <summary>
    /// Mirrors the handler above for a list in the other-lists box, so either box drives the shared
    /// date and option editors.
    /// </summary>
    private void R_list_muut_listatSelectedIndexChanged(object sender, EventArgs e)
    {
        if (this.r_list_muut_listat.SelectedIndex < 0)
        {
            return;
        }
        this.r_list_ryhma_listat.SelectedIndex = -1;

        var lista = this.r_list_muut_listat.SelectedItem as asiakashallinta.Tyovuorolista;

        this.tallennaVaihtoehdonMuutokset = false;

        this.r_date_alkaa.Value = lista.Voimassaolo_alkaa;
        this.r_date_paattyy.Value = lista.Voimassaolo_paattyy;

        for (int i = 0; i < this.r_combo_vaihtoehto.Items.Count; i++)
        {
            var vaihtoehto = this.r_combo_vaihtoehto.Items[i] as asiakashallinta.Tyovuorovaihtoehto;

            if ((lista.Vaihtoehto_id != 0) && (lista.Vaihtoehto_id != -1) && (lista.Vaihtoehto_id == vaihtoehto.Vaihtoehto_id))
            {
                this.r_combo_vaihtoehto.SelectedIndex = i;
                break;
            }
        }

        this.tallennaVaihtoehdonMuutokset = true;
    }

    /// <summary>
    /// paivitaVaihtoehdonTiedot runs before the flag check, so the box and tooltip follow the combo
    /// even while a list is being loaded. Only a change made while the flag is true assigns the
    /// option to the selected list and saves that list.
    /// </summary>
    private void R_combo_vaihtoehtoSelectedIndexChanged(object sender, EventArgs e)
    {
        if (this.r_combo_vaihtoehto.SelectedIndex < 0)
        {
            return;
        }

        this.paivitaVaihtoehdonTiedot();

        if (!this.tallennaVaihtoehdonMuutokset)
        {
            return;
        }
        var lista = this.r_list_ryhma_listat.SelectedItem as asiakashallinta.Tyovuorolista;
        if (lista == null)
        {
            lista = this.r_list_muut_listat.SelectedItem as asiakashallinta.Tyovuorolista;
        }
        if (lista == null)
        {
            return;
        }
        // The list takes the option's id; the option object itself is not changed here.
        lista.Vaihtoehto_id = (this.r_combo_vaihtoehto.SelectedItem as asiakashallinta.Tyovuorovaihtoehto).Vaihtoehto_id;

        try
        {
            var listaDAO = ServiceFactory.GetTyovuorolistaDAO();
            listaDAO.paivita(lista);
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            var huomio = new asiakashallinta.Huomiolomake(ex);
            huomio.ShowDialog();
        }

        try
        {
            this.r_list_ryhma_listat.Items[this.r_list_ryhma_listat.Items.IndexOf(lista)] = lista;
        }
        catch (Exception) { }
        try
        {
            this.r_list_muut_listat.Items[this.r_list_muut_listat.Items.IndexOf(lista)] = lista;
        }
        catch (Exception) { }
        try
        {
            this.l_list_listat.Items[this.l_list_listat.Items.IndexOf(lista)] = lista;
        }
        catch (Exception) { }

        this.paivitaLista();
    }

    /// <summary>
    /// Writes the box back to the selected option itself, not to the list: ticked stores 2, clear
    /// stores 0. The option is then saved and redrawn in the three option boxes. The change belongs
    /// to the option, so every list that uses it sees it. paivitaVaihtoehto then reloads the option
    /// tab's editor from that tab's own selection.
    /// </summary>
    private void R_check_nettivarausCheckedChanged(object sender, EventArgs e)
    {
        if (!this.tallennaVaihtoehdonMuutokset)
        {
            return;
        }
        if (this.r_combo_vaihtoehto.SelectedIndex < 0)
        {
            return;
        }
        var vaihtoehto = this.r_combo_vaihtoehto.SelectedItem as asiakashallinta.Tyovuorovaihtoehto;
        vaihtoehto.Vain_nettivaraus = ((this.r_check_nettivaraus.Checked) ? (2) : (0));

        try
        {
            var vaihtoehtoDAO = ServiceFactory.GetTyovuorovaihtoehtoDAO();
            vaihtoehtoDAO.paivita(vaihtoehto);
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            var huomio = new asiakashallinta.Huomiolomake(ex);
            huomio.ShowDialog();
        }

        try
        {
            this.r_combo_vaihtoehto.Items[this.r_combo_vaihtoehto.Items.IndexOf(vaihtoehto)] = vaihtoehto;
        }
        catch (Exception) { }
        try
        {
            this.l_list_vaihtoehdot.Items[this.l_list_vaihtoehdot.Items.IndexOf(vaihtoehto)] = vaihtoehto;
        }
        catch (Exception) { }
        try
        {
            this.v_list_vaihtoehdot.Items[this.v_list_vaihtoehdot.Items.IndexOf(vaihtoehto)] = vaihtoehto;
        }
        catch (Exception) { }
        this.paivitaVaihtoehto();
    }

    /// <summary>
    /// Saves through tallennaListanAjat, which ignores changes made while a list is being loaded.
    /// </summary>
    private void R_date_alkaaValueChanged(object sender, EventArgs e)
    {
        this.tallennaListanAjat();
    }

    private void R_date_paattyyValueChanged(object sender, EventArgs e)
    {
        this.tallennaListanAjat();
    }

    /// <summary>
    /// Rebuilds the group tab so that expired lists appear or disappear.
    /// </summary>
    private void R_check_nayta_vanhatCheckedChanged(object sender, EventArgs e)
    {
        this.paivitaRyhma();
    }

    /// <summary>
    /// Rebuilds l_list_listat from listat in listat order. It skips deleted lists and, unless
    /// l_check_nayta_vanhat is ticked, lists whose end date is before today. Selecting index 0
    /// afterwards fires L_list_listatSelectedIndexChanged, so the detail fields follow the new
    /// selection.
    /// </summary>
    private void paivitaListat()
    {
        this.l_list_listat.Items.Clear();

        foreach (var lista in this.listat)
        {
            if (lista.Poistettu == 1)
            {
                continue;
            }

            if (!this.l_check_nayta_vanhat.Checked)
            {
                if (lista.Voimassaolo_paattyy.Date < DateTime.Now.Date)
                {
                    continue;
                }
            }

            this.l_list_listat.Items.Add(lista);
        }
        if (this.l_list_listat.Items.Count > 0)
        {
            this.l_list_listat.SelectedIndex = 0;
        }
    }

    /// <summary>
    /// Shows the list selected in l_list_listat: its name and dates go into the fields, and its
    /// group and option are selected by id. Both selections are cleared first, so an id with no
    /// match leaves that box unselected. L_button_tallennaClick then keeps the list's current id.
    /// With no list selected, the name is blanked and both boxes select their placeholder at index
    /// 0.
    /// </summary>
    private void paivitaLista()
    {
        this.l_list_ryhmat.SelectedIndex = -1;
        this.l_list_vaihtoehdot.SelectedIndex = -1;

        if (this.l_list_listat.SelectedIndex < 0)
        {
            this.l_text_nimi.Text = "";

            if (this.l_list_vaihtoehdot.Items.Count > 0)
            {
                this.l_list_vaihtoehdot.SelectedIndex = 0;
            }
            if (this.l_list_ryhmat.Items.Count > 0)
            {
                this.l_list_ryhmat.SelectedIndex = 0;
            }
            if (this.l_list_vaihtoehdot.Items.Count > 0)
            {
                this.l_list_vaihtoehdot.SelectedIndex = 0;
            }
            return;
        }

        var lista = this.l_list_listat.Items[this.l_list_listat.SelectedIndex] as asiakashallinta.Tyovuorolista;

        this.l_text_nimi.Text = lista.Nimi;
        this.l_date_alkaa.Value = lista.Voimassaolo_alkaa;
        this.l_date_paattyy.Value = lista.Voimassaolo_paattyy;

        // Matches by Ryhma_id; the placeholder row takes part like any other row.
        for (int i = 0; i < this.l_list_ryhmat.Items.Count; i++)
        {
            var ryhma = this.l_list_ryhmat.Items[i] as asiakashallinta.Tyoryhma;

            if (lista.Ryhma_id == ryhma.Ryhma_id)
            {
                this.l_list_ryhmat.SelectedIndex = i;

                break;
            }
        }

        for (int i = 0; i < this.l_list_vaihtoehdot.Items.Count; i++)
        {
            var vaihtoehto = this.l_list_vaihtoehdot.Items[i] as asiakashallinta.Tyovuorovaihtoehto;

            if (lista.Vaihtoehto_id == vaihtoehto.Vaihtoehto_id)
            {
                this.l_list_vaihtoehdot.SelectedIndex = i;

                return;
            }
        }
    }

    /// <summary>
    /// Keeps the list tab's detail fields in step with its selection.
    /// </summary>
    private void L_list_listatSelectedIndexChanged(object sender, EventArgs e)
    {
        this.paivitaLista();
    }

    /// <summary>
    /// Appends an unsaved Tyovuorolista to listat and selects the last entry. paivitaListat adds
    /// shown lists in listat order, so the new list, if shown, is that last entry.
    /// </summary>
    private void L_button_lisaaClick(object sender, EventArgs e)
    {
        this.listat.Add(new asiakashallinta.Tyovuorolista());
        this.paivitaListat();
        this.l_list_listat.SelectedIndex = this.l_list_listat.Items.Count - 1;
    }

    /// <summary>
    /// Deletes the selected list. A stored list (Tyovuoro_id not 0) needs confirmation and is saved
    /// with Poistettu 1. An unsaved list only leaves the box and gets the flag; it stays in listat,
    /// where every filter skips it.
    /// </summary>
    private void L_button_poistaClick(object sender, EventArgs e)
    {
        if (this.l_list_listat.SelectedIndex >= 0)
        {
            var lista = l_list_listat.Items[this.l_list_listat.SelectedIndex] as asiakashallinta.Tyovuorolista;
            if (lista.Tyovuoro_id != 0)
            {
                var kysymys = ServiceFactory.CreateConfirmMessageBox();
                kysymys.Caption = Translator.Translate("Tyoryhmalomake", "poista_lista_otsikko");
                kysymys.Text = Translator.Translate("Tyoryhmalomake", "poista_lista") + lista.Nimi + "?";
                if (kysymys.Show() == "ei")
                {
                    return;
                }
            }

            l_list_listat.Items.Remove(lista);
            lista.Poistettu = 1;
            if (lista.Tyovuoro_id != 0)
            {
                this.toolStripStatusLabel1.Text = Translator.Translate("Tyoryhmalomake", "status_paivita");
                this.Refresh();

                try
                {
                    var listaDAO = ServiceFactory.GetTyovuorolistaDAO();
                    listaDAO.paivita(lista);
                }
                catch (Exception ex)
                {
                    log.Error(ex.ToString());
                    var huomio = new asiakashallinta.Huomiolomake(ex);
                    huomio.ShowDialog();
                }
                this.toolStripStatusLabel1.Text = "";

                // Rebuilds the group tab so the deleted list leaves its boxes.
                this.paivitaRyhma();
            }
        }
    }

    /// <summary>
    /// Copies name, dates, group and option from the list tab into the selected list and stores it.
    /// Group and option are copied only when a row is selected, so choosing the placeholder at
    /// index 0 stores that placeholder's id.
    /// </summary>
    private void L_button_tallennaClick(object sender, EventArgs e)
    {
        if (this.l_list_listat.SelectedIndex >= 0)
        {
            var lista = this.l_list_listat.Items[this.l_list_listat.SelectedIndex] as asiakashallinta.Tyovuorolista;
            lista.Nimi = l_text_nimi.Text.Trim();
            lista.Voimassaolo_alkaa = l_date_alkaa.Value;
            lista.Voimassaolo_paattyy = l_date_paattyy.Value;

            if (this.l_list_ryhmat.SelectedIndex >= 0)
            {
                lista.Ryhma_id = (l_list_ryhmat.Items[this.l_list_ryhmat.SelectedIndex] as asiakashallinta.Tyoryhma).Ryhma_id;
            }
            if (this.l_list_vaihtoehdot.SelectedIndex >= 0)
            {
                lista.Vaihtoehto_id = (l_list_vaihtoehdot.Items[this.l_list_vaihtoehdot.SelectedIndex] as asiakashallinta.Tyovuorovaihtoehto).Vaihtoehto_id;
            }

            this.toolStripStatusLabel1.Text = Translator.Translate("Tyoryhmalomake", "status_paivita");
            this.Refresh();
            try
            {
                var listaDAO = ServiceFactory.GetTyovuorolistaDAO();
                // Tyovuoro_id 0 marks a list that was never stored, such as one created by
                // L_button_lisaaClick.
                if (lista.Tyovuoro_id == 0)
                {
                    listaDAO.tallenna(lista);
                }
                else
                {
                    listaDAO.paivita(lista);
                }
            }
            catch (Exception ex)
            {
                log.Error(ex.ToString());
                var huomio = new asiakashallinta.Huomiolomake(ex);
                huomio.ShowDialog();
            }
            this.toolStripStatusLabel1.Text = "";

            // Redraws the entry with its new name, then rebuilds the group tab. There the list may
            // move between boxes if its group changed.
            this.l_list_listat.Items[this.l_list_listat.Items.IndexOf(lista)] = lista;

            this.paivitaRyhma();
        }
    }

    /// <summary>
    /// Rebuilds l_list_listat when the show-old box changes.
    /// </summary>
    private void L_check_nayta_vanhatCheckedChanged(object sender, EventArgs e)
    {
        this.paivitaListat();
    }

    /// <summary>
    /// Loads the option selected in v_list_vaihtoehdot into the editor. Every control is reset
    /// first: combos to index 0, boxes cleared and the group set to the placeholder. A value with
    /// no matching entry therefore shows as the first choice. Clearing the day boxes fires their
    /// handlers, which enable the combos again before a day is ticked.
    /// </summary>
    private void paivitaVaihtoehto()
    {
        this.v_check_nettivaraus.Checked = false;
        this.v_check_lukittu.Checked = false;
        this.v_combo_ma_alkaa.SelectedIndex = 0;
        this.v_combo_ma_loppuu.SelectedIndex = 0;
        this.v_combo_ti_alkaa.SelectedIndex = 0;
        this.v_combo_ti_loppuu.SelectedIndex = 0;
        this.v_combo_ke_alkaa.SelectedIndex = 0;
        this.v_combo_ke_loppuu.SelectedIndex = 0;
        this.v_combo_to_alkaa.SelectedIndex = 0;
        this.v_combo_to_loppuu.SelectedIndex = 0;
        this.v_combo_pe_alkaa.SelectedIndex = 0;
        this.v_combo_pe_loppuu.SelectedIndex = 0;
        this.v_combo_la_alkaa.SelectedIndex = 0;
        this.v_combo_la_loppuu.SelectedIndex = 0;
        this.v_combo_su_alkaa.SelectedIndex = 0;
        this.v_combo_su_loppuu.SelectedIndex = 0;
        this.v_check_ma.Checked = false;
        this.v_check_ti.Checked = false;
        this.v_check_ke.Checked = false;
        this.v_check_to.Checked = false;
        this.v_check_pe.Checked = false;
        this.v_check_la.Checked = false;
        this.v_check_su.Checked = false;
        this.v_combo_ryhma.SelectedIndex = 0;


        if (this.v_list_vaihtoehdot.SelectedIndex < 0)
        {
            this.v_text_nimi.Text = "";
            return;
        }
        var vaihtoehto = this.v_list_vaihtoehdot.Items[this.v_list_vaihtoehdot.SelectedIndex] as asiakashallinta.Tyovuorovaihtoehto;

        // Selects the option's default group by Ryhma_id; if none matches, the placeholder stays
        // selected.
        for (int i = 0; i < this.v_combo_ryhma.Items.Count; i++)
        {
            asiakashallinta.Tyoryhma ryhma;

            ryhma = this.v_combo_ryhma.Items[i] as asiakashallinta.Tyoryhma;
            if (vaihtoehto.Oletus_ryhma_id == ryhma.Ryhma_id)
            {
                this.v_combo_ryhma.SelectedIndex = i;
                break;
            }
        }

        // Only Vain_nettivaraus 2 ticks the box; 0 or any other value leaves it clear, and
        // V_button_tallennaClick writes back only 2 or 0.
        if (vaihtoehto.Vain_nettivaraus == 2)
        {
            this.v_check_nettivaraus.Checked = true;
        }
        if (vaihtoehto.Lukittu != 0)
        {
            this.v_check_lukittu.Checked = true;
        }

        this.v_text_nimi.Text = vaihtoehto.Nimi;

        // An end time of 00:00 is how a ticked day is saved, so it ticks the box and leaves both
        // combos at index 0. Otherwise each time is formatted as two-digit HH:mm and matched
        // against the combo texts. A stored time that is not on a BookingUnit step finds no entry
        // and stays at index 0.
        if ((vaihtoehto.Ma_loppuu.Hour == 0) && (vaihtoehto.Ma_loppuu.Minute == 0))
        {
            this.v_check_ma.Checked = true;
        }
        else
        {
            string aika;

            for (int i = 0; i < this.v_combo_ma_alkaa.Items.Count; i++)
            {
                aika = vaihtoehto.Ma_alkaa.Hour.ToString("d2") + ":" + vaihtoehto.Ma_alkaa.Minute.ToString("d2");
                if (aika == Convert.ToString(this.v_combo_ma_alkaa.Items[i]))
                {
                    this.v_combo_ma_alkaa.SelectedIndex = i;
                    break;
                }
            }

            for (int i = 0; i < this.v_combo_ma_loppuu.Items.Count; i++)
            {
                aika = vaihtoehto.Ma_loppuu.Hour.ToString("d2") + ":" + vaihtoehto.Ma_loppuu.Minute.ToString("d2");
                // Saving turns 24:00 into 23:59:59, so 23:59 with 59 seconds maps back to the
                // "24:00" entry. 23:59:00 stays "23:59" and matches only if that step exists.
                if (vaihtoehto.Ma_loppuu.Second == 59 && aika == "23:59") aika = "24:00";
                if (aika == Convert.ToString(this.v_combo_ma_loppuu.Items[i]))
                {
                    this.v_combo_ma_loppuu.SelectedIndex = i;
                    break;
                }
            }
        }

        // The second day's block repeats the same handling, and so do the remaining five.
        if ((vaihtoehto.Ti_loppuu.Hour == 0) && (vaihtoehto.Ti_loppuu.Minute == 0))
        {
            this.v_check_ti.Checked = true;
        }
        else
        {
            string aika;

            for (int i = 0; i < this.v_combo_ti_alkaa.Items.Count; i++)
            {
                aika = vaihtoehto.Ti_alkaa.Hour.ToString("d2") + ":" + vaihtoehto.Ti_alkaa.Minute.ToString("d2");
                if (aika == Convert.ToString(this.v_combo_ti_alkaa.Items[i]))
                {
                    this.v_combo_ti_alkaa.SelectedIndex = i;
                    break;
                }
            }

            for (int i = 0; i < this.v_combo_ti_loppuu.Items.Count; i++)
            {
                aika = vaihtoehto.Ti_loppuu.Hour.ToString("d2") + ":" + vaihtoehto.Ti_loppuu.Minute.ToString("d2");
                if (vaihtoehto.Ti_loppuu.Second == 59 && aika == "23:59") aika = "24:00";
                if (aika == Convert.ToString(this.v_combo_ti_loppuu.Items[i]))
                {
                    this.v_combo_ti_loppuu.SelectedIndex = i;
                    break;
                }
            }
        }

        if ((vaihtoehto.Ke_loppuu.Hour == 0) && (vaihtoehto.Ke_loppuu.Minute == 0))
        {
            this.v_check_ke.Checked = true;
        }
        else
        {
            string aika;

            for (int i = 0; i < this.v_combo_ke_alkaa.Items.Count; i++)
            {
                aika = vaihtoehto.Ke_alkaa.Hour.ToString("d2") + ":" + vaihtoehto.Ke_alkaa.Minute.ToString("d2");
                if (aika == Convert.ToString(this.v_combo_ke_alkaa.Items[i]))
                {
                    this.v_combo_ke_alkaa.SelectedIndex = i;
                    break;
                }
            }

            for (int i = 0; i < this.v_combo_ke_loppuu.Items.Count; i++)
            {
                aika = vaihtoehto.Ke_loppuu.Hour.ToString("d2") + ":" + vaihtoehto.Ke_loppuu.Minute.ToString("d2");
                if (vaihtoehto.Ke_loppuu.Second == 59 && aika == "23:59") aika = "24:00";
                if (aika == Convert.ToString(this.v_combo_ke_loppuu.Items[i]))
                {
                    this.v_combo_ke_loppuu.SelectedIndex = i;
                    break;
                }
            }
        }

        if ((vaihtoehto.To_loppuu.Hour == 0) && (vaihtoehto.To_loppuu.Minute == 0))
        {
            this.v_check_to.Checked = true;
        }
        else
        {
            string aika;

            for (int i = 0; i < this.v_combo_to_alkaa.Items.Count; i++)
            {
                aika = vaihtoehto.To_alkaa.Hour.ToString("d2") + ":" + vaihtoehto.To_alkaa.Minute.ToString("d2");
                if (aika == Convert.ToString(this.v_combo_to_alkaa.Items[i]))
                {
                    this.v_combo_to_alkaa.SelectedIndex = i;
                    break;
                }
            }

            for (int i = 0; i < this.v_combo_to_loppuu.Items.Count; i++)
            {
                aika = vaihtoehto.To_loppuu.Hour.ToString("d2") + ":" + vaihtoehto.To_loppuu.Minute.ToString("d2");
                if (vaihtoehto.To_loppuu.Second == 59 && aika == "23:59") aika = "24:00";
                if (aika == Convert.ToString(this.v_combo_to_loppuu.Items[i]))
                {
                    this.v_combo_to_loppuu.SelectedIndex = i;
                    break;
                }
            }
        }

        if ((vaihtoehto.Pe_loppuu.Hour == 0) && (vaihtoehto.Pe_loppuu.Minute == 0))
        {
            this.v_check_pe.Checked = true;
        }
        else
        {
            string aika;

            for (int i = 0; i < this.v_combo_pe_alkaa.Items.Count; i++)
            {
                aika = vaihtoehto.Pe_alkaa.Hour.ToString("d2") + ":" + vaihtoehto.Pe_alkaa.Minute.ToString("d2");
                if (aika == Convert.ToString(this.v_combo_pe_alkaa.Items[i]))
                {
                    this.v_combo_pe_alkaa.SelectedIndex = i;
                    break;
                }
            }

            for (int i = 0; i < this.v_combo_pe_loppuu.Items.Count; i++)
            {
                aika = vaihtoehto.Pe_loppuu.Hour.ToString("d2") + ":" + vaihtoehto.Pe_loppuu.Minute.ToString("d2");
                if (vaihtoehto.Pe_loppuu.Second == 59 && aika == "23:59") aika = "24:00";
                if (aika == Convert.ToString(this.v_combo_pe_loppuu.Items[i]))
                {
                    this.v_combo_pe_loppuu.SelectedIndex = i;
                    break;
                }
            }
        }

        if ((vaihtoehto.La_loppuu.Hour == 0) && (vaihtoehto.La_loppuu.Minute == 0))
        {
            this.v_check_la.Checked = true;
        }
        else
        {
            string aika;

            for (int i = 0; i < this.v_combo_la_alkaa.Items.Count; i++)
            {
                aika = vaihtoehto.La_alkaa.Hour.ToString("d2") + ":" + vaihtoehto.La_alkaa.Minute.ToString("d2");
                if (aika == Convert.ToString(this.v_combo_la_alkaa.Items[i]))
                {
                    this.v_combo_la_alkaa.SelectedIndex = i;
                    break;
                }
            }

            for (int i = 0; i < this.v_combo_la_loppuu.Items.Count; i++)
            {
                aika = vaihtoehto.La_loppuu.Hour.ToString("d2") + ":" + vaihtoehto.La_loppuu.Minute.ToString("d2");
                if (vaihtoehto.La_loppuu.Second == 59 && aika == "23:59") aika = "24:00";
                if (aika == Convert.ToString(this.v_combo_la_loppuu.Items[i]))
                {
                    this.v_combo_la_loppuu.SelectedIndex = i;
                    break;
                }
            }
        }

        if ((vaihtoehto.Su_loppuu.Hour == 0) && (vaihtoehto.Su_loppuu.Minute == 0))
        {
            this.v_check_su.Checked = true;
        }
        else
        {
            string aika;

            for (int i = 0; i < this.v_combo_su_alkaa.Items.Count; i++)
            {
                aika = vaihtoehto.Su_alkaa.Hour.ToString("d2") + ":" + vaihtoehto.Su_alkaa.Minute.ToString("d2");
                if (aika == Convert.ToString(this.v_combo_su_alkaa.Items[i]))
                {
                    this.v_combo_su_alkaa.SelectedIndex = i;
                    break;
                }
            }

            for (int i = 0; i < this.v_combo_su_loppuu.Items.Count; i++)
            {
                aika = vaihtoehto.Su_loppuu.Hour.ToString("d2") + ":" + vaihtoehto.Su_loppuu.Minute.ToString("d2");
                if (vaihtoehto.Su_loppuu.Second == 59 && aika == "23:59") aika = "24:00";
                if (aika == Convert.ToString(this.v_combo_su_loppuu.Items[i]))
                {
                    this.v_combo_su_loppuu.SelectedIndex = i;
                    break;
                }
            }
        }
    }

    private void V_list_vaihtoehdotSelectedIndexChanged(object sender, EventArgs e)
    {
        this.paivitaVaihtoehto();
    }

    private void V_button_lisaaClick(object sender, EventArgs e)
    {
        // The name and group filters are cleared first, so the blank option, put first in vehdot,
        // is not filtered out. Selecting index 0 then opens it in the editor.
        v_text_haku.Text = "";
        v_combo_ryhmat.SelectedIndex = 0;
        // The new option is not stored yet. V_button_tallennaClick sees Vaihtoehto_id 0 and calls
        // tallenna; until then the option exists only in vehdot and on the option tab.
        this.vehdot.Insert(0, new asiakashallinta.Tyovuorovaihtoehto());
        this.suodata_v_ryhmat();
        v_list_vaihtoehdot.SelectedIndex = 0;
    }

    /// <summary>
    /// Deletes the option selected on the option tab. A stored option is refused while any list in
    /// l_list_listat refers to its Vaihtoehto_id, and otherwise needs confirmation.
    /// </summary>
    private void V_button_poistaClick(object sender, EventArgs e)
    {
        if (this.v_list_vaihtoehdot.SelectedIndex >= 0)
        {
            var vaihtoehto = this.v_list_vaihtoehdot.Items[this.v_list_vaihtoehdot.SelectedIndex] as asiakashallinta.Tyovuorovaihtoehto;

            if (vaihtoehto.Vaihtoehto_id != 0)
            {
                for (int i = 0; i < this.l_list_listat.Items.Count; i++)
                {
                    var lista = this.l_list_listat.Items[i] as asiakashallinta.Tyovuorolista;
                    if (lista.Vaihtoehto_id == vaihtoehto.Vaihtoehto_id)
                    {
                        MessageBoxEx ilmoitus = ServiceFactory.CreateMessageBox();
                        ilmoitus.Caption = Translator.Translate("Tyoryhmalomake", "poista_vaihtoehto_otsikko");
                        ilmoitus.Text = Translator.Translate("Tyoryhmalomake", "poisto_vaihtoehto_kaytossa");
                        ilmoitus.Show();
                        return;
                    }
                }

                var kysymys = ServiceFactory.CreateConfirmMessageBox();
                kysymys.Caption = Translator.Translate("Tyoryhmalomake", "poista_vaihtoehto_otsikko");
                kysymys.Text = Translator.Translate("Tyoryhmalomake", "poista_vaihtoehto") + vaihtoehto.Nimi + "?";
                if (kysymys.Show() == "ei")
                {
                    return;
                }
            }

            // Removed from the box before the stored/unsaved split, so an unsaved option
            // disappears at once and stays in vehdot only with Poistettu 1, which suodata_v_ryhmat
            // skips.
            this.v_list_vaihtoehdot.Items.Remove(vaihtoehto);
            vaihtoehto.Poistettu = 1;
            if (vaihtoehto.Vaihtoehto_id != 0)
            {
                this.toolStripStatusLabel1.Text = Translator.Translate("Tyoryhmalomake", "status_paivita");
                this.Refresh();

                try
                {
                    var vaihtoehtoDAO = ServiceFactory.GetTyovuorovaihtoehtoDAO();
                    vaihtoehtoDAO.paivita(vaihtoehto);
                }
                catch (Exception ex)
                {
                    log.Error(ex.ToString());
                    var huomio = new asiakashallinta.Huomiolomake(ex);
                    huomio.ShowDialog();
                }
                this.toolStripStatusLabel1.Text = "";

                // Only a stored option is taken out of the list tab, the group-tab combo and
                // vehdot. paivitaLista and paivitaRyhma then refresh selections that may have
                // pointed at it.
                this.l_list_vaihtoehdot.Items.Remove(vaihtoehto);
                this.r_combo_vaihtoehto.Items.Remove(vaihtoehto);
                this.vehdot.Remove(vaihtoehto);
                this.paivitaLista();
                this.paivitaRyhma();
            }
        }
    }

    /// <summary>
    /// Copies the option editor into the selected option and stores it. Vaihtoehto_id 0 means
    /// tallenna, which also adds the option to the list tab and the group-tab combo; any other id
    /// means paivita. Every weekday is written by the same pattern.
    /// </summary>
    private void V_button_tallennaClick(object sender, EventArgs e)
    {
        if (this.v_list_vaihtoehdot.SelectedIndex >= 0)
        {
            var vaihtoehto = this.v_list_vaihtoehdot.Items[this.v_list_vaihtoehdot.SelectedIndex] as asiakashallinta.Tyovuorovaihtoehto;
            vaihtoehto.Nimi = this.v_text_nimi.Text.Trim();
            if (this.v_combo_ryhma.SelectedIndex >= 0)
            {
                vaihtoehto.Oletus_ryhma_id = (this.v_combo_ryhma.SelectedItem as asiakashallinta.Tyoryhma).Ryhma_id;
            }

            // Only 2 or 0 is written, so a stored 1 becomes 0 when the option is saved here with
            // the box clear.
            if (this.v_check_nettivaraus.Checked)
            {
                vaihtoehto.Vain_nettivaraus = 2;
            }
            else
            {
                vaihtoehto.Vain_nettivaraus = 0;
            }
            vaihtoehto.Lukittu = ((this.v_check_lukittu.Checked) ? (1) : (0));


            // Every time is stored on 2000-01-01; paivitaVaihtoehto reads back only the hour,
            // minute and second. A ticked day becomes 00:00 to 00:00.
            if (v_check_ma.Checked)
            {
                vaihtoehto.Ma_alkaa = new DateTime(2000, 1, 1, 0, 0, 0);
                vaihtoehto.Ma_loppuu = new DateTime(2000, 1, 1, 0, 0, 0);
            }
            else
            {
                if (this.v_combo_ma_alkaa.SelectedIndex >= 0)
                {
                    // Items are "HH:mm" strings, so splitting on ':' yields hour and minute;
                    // "07:30" becomes 7 and 30.
                    var osat = Convert.ToString(this.v_combo_ma_alkaa.Items[this.v_combo_ma_alkaa.SelectedIndex]).Split(':');
                    vaihtoehto.Ma_alkaa = new DateTime(2000, 1, 1, Convert.ToInt32(osat[0]), Convert.ToInt32(osat[1]), 0);
                }
                if (this.v_combo_ma_loppuu.SelectedIndex >= 0)
                {
                    var osat = Convert.ToString(this.v_combo_ma_loppuu.Items[this.v_combo_ma_loppuu.SelectedIndex]).Split(':');
                    // 24 is not a valid DateTime hour, so "24:00" is stored as 23:59:59 on the
                    // same day; paivitaVaihtoehto maps it back.
                    if (osat[0] == "24")
                    {
                        vaihtoehto.Ma_loppuu = new DateTime(2000, 1, 1, 23, 59, 59);
                    }
                    else
                    {
                        vaihtoehto.Ma_loppuu = new DateTime(2000, 1, 1, Convert.ToInt32(osat[0]), Convert.ToInt32(osat[1]), 0);
                    }
                }
            }

            // The same pattern repeats for each remaining weekday.
            if (v_check_ti.Checked)
            {
                vaihtoehto.Ti_alkaa = new DateTime(2000, 1, 1, 0, 0, 0);
                vaihtoehto.Ti_loppuu = new DateTime(2000, 1, 1, 0, 0, 0);
            }
            else
            {
                if (this.v_combo_ti_alkaa.SelectedIndex >= 0)
                {
                    var osat = Convert.ToString(this.v_combo_ti_alkaa.Items[this.v_combo_ti_alkaa.SelectedIndex]).Split(':');
                    vaihtoehto.Ti_alkaa = new DateTime(2000, 1, 1, Convert.ToInt32(osat[0]), Convert.ToInt32(osat[1]), 0);
                }
                if (this.v_combo_ti_loppuu.SelectedIndex >= 0)
                {
                    var osat = Convert.ToString(this.v_combo_ti_loppuu.Items[this.v_combo_ti_loppuu.SelectedIndex]).Split(':');
                    if (osat[0] == "24")
                    {
                        vaihtoehto.Ti_loppuu = new DateTime(2000, 1, 1, 23, 59, 59);
                    }
                    else
                    {
                        vaihtoehto.Ti_loppuu = new DateTime(2000, 1, 1, Convert.ToInt32(osat[0]), Convert.ToInt32(osat[1]), 0);
                    }
                }
            }

            if (v_check_ke.Checked)
            {
                vaihtoehto.Ke_alkaa = new DateTime(2000, 1, 1, 0, 0, 0);
                vaihtoehto.Ke_loppuu = new DateTime(2000, 1, 1, 0, 0, 0);
            }
            else
            {
                if (this.v_combo_ke_alkaa.SelectedIndex >= 0)
                {
                    var osat = Convert.ToString(this.v_combo_ke_alkaa.Items[this.v_combo_ke_alkaa.SelectedIndex]).Split(':');
                    vaihtoehto.Ke_alkaa = new DateTime(2000, 1, 1, Convert.ToInt32(osat[0]), Convert.ToInt32(osat[1]), 0);
                }
                if (this.v_combo_ke_loppuu.SelectedIndex >= 0)
                {
                    var osat = Convert.ToString(this.v_combo_ke_loppuu.Items[this.v_combo_ke_loppuu.SelectedIndex]).Split(':');
                    if (osat[0] == "24")
                    {
                        vaihtoehto.Ke_loppuu = new DateTime(2000, 1, 1, 23, 59, 59);
                    }
                    else
                    {
                        vaihtoehto.Ke_loppuu = new DateTime(2000, 1, 1, Convert.ToInt32(osat[0]), Convert.ToInt32(osat[1]), 0);
                    }
                }
            }

            if (v_check_to.Checked)
            {
                vaihtoehto.To_alkaa = new DateTime(2000, 1, 1, 0, 0, 0);
                vaihtoehto.To_loppuu = new DateTime(2000, 1, 1, 0, 0, 0);
            }
            else
            {
                if (this.v_combo_to_alkaa.SelectedIndex >= 0)
                {
                    var osat = Convert.ToString(this.v_combo_to_alkaa.Items[this.v_combo_to_alkaa.SelectedIndex]).Split(':');
                    vaihtoehto.To_alkaa = new DateTime(2000, 1, 1, Convert.ToInt32(osat[0]), Convert.ToInt32(osat[1]), 0);
                }
                if (this.v_combo_to_loppuu.SelectedIndex >= 0)
                {
                    var osat = Convert.ToString(this.v_combo_to_loppuu.Items[this.v_combo_to_loppuu.SelectedIndex]).Split(':');
                    if (osat[0] == "24")
                    {
                        vaihtoehto.To_loppuu = new DateTime(2000, 1, 1, 23, 59, 59);
                    }
                    else
                    {
                        vaihtoehto.To_loppuu = new DateTime(2000, 1, 1, Convert.ToInt32(osat[0]), Convert.ToInt32(osat[1]), 0);
                    }
                }
            }

            if (v_check_pe.Checked)
            {
                vaihtoehto.Pe_alkaa = new DateTime(2000, 1, 1, 0, 0, 0);
                vaihtoehto.Pe_loppuu = new DateTime(2000, 1, 1, 0, 0, 0);
            }
            else
            {
                if (this.v_combo_pe_alkaa.SelectedIndex >= 0)
                {
                    var osat = Convert.ToString(this.v_combo_pe_alkaa.Items[this.v_combo_pe_alkaa.SelectedIndex]).Split(':');
                    vaihtoehto.Pe_alkaa = new DateTime(2000, 1, 1, Convert.ToInt32(osat[0]), Convert.ToInt32(osat[1]), 0);
                }
                if (this.v_combo_pe_loppuu.SelectedIndex >= 0)
                {
                    var osat = Convert.ToString(this.v_combo_pe_loppuu.Items[this.v_combo_pe_loppuu.SelectedIndex]).Split(':');
                    if (osat[0] == "24")
                    {
                        vaihtoehto.Pe_loppuu = new DateTime(2000, 1, 1, 23, 59, 59);
                    }
                    else
                    {
                        vaihtoehto.Pe_loppuu = new DateTime(2000, 1, 1, Convert.ToInt32(osat[0]), Convert.ToInt32(osat[1]), 0);
                    }
                }
            }

            if (v_check_la.Checked)
            {
                vaihtoehto.La_alkaa = new DateTime(2000, 1, 1, 0, 0, 0);
                vaihtoehto.La_loppuu = new DateTime(2000, 1, 1, 0, 0, 0);
            }
            else
            {
                if (this.v_combo_la_alkaa.SelectedIndex >= 0)
                {
                    var osat = Convert.ToString(this.v_combo_la_alkaa.Items[this.v_combo_la_alkaa.SelectedIndex]).Split(':');
                    vaihtoehto.La_alkaa = new DateTime(2000, 1, 1, Convert.ToInt32(osat[0]), Convert.ToInt32(osat[1]), 0);
                }
                if (this.v_combo_la_loppuu.SelectedIndex >= 0)
                {
                    var osat = Convert.ToString(this.v_combo_la_loppuu.Items[this.v_combo_la_loppuu.SelectedIndex]).Split(':');
                    if (osat[0] == "24")
                    {
                        vaihtoehto.La_loppuu = new DateTime(2000, 1, 1, 23, 59, 59);
                    }
                    else
                    {
                        vaihtoehto.La_loppuu = new DateTime(2000, 1, 1, Convert.ToInt32(osat[0]), Convert.ToInt32(osat[1]), 0);
                    }
                }
            }

            if (v_check_su.Checked)
            {
                vaihtoehto.Su_alkaa = new DateTime(2000, 1, 1, 0, 0, 0);
                vaihtoehto.Su_loppuu = new DateTime(2000, 1, 1, 0, 0, 0);
            }
            else
            {
                if (this.v_combo_su_alkaa.SelectedIndex >= 0)
                {
                    var osat = Convert.ToString(this.v_combo_su_alkaa.Items[this.v_combo_su_alkaa.SelectedIndex]).Split(':');
                    vaihtoehto.Su_alkaa = new DateTime(2000, 1, 1, Convert.ToInt32(osat[0]), Convert.ToInt32(osat[1]), 0);
                }
                if (this.v_combo_su_loppuu.SelectedIndex >= 0)
                {
                    var osat = Convert.ToString(this.v_combo_su_loppuu.Items[this.v_combo_su_loppuu.SelectedIndex]).Split(':');
                    if (osat[0] == "24")
                    {
                        vaihtoehto.Su_loppuu = new DateTime(2000, 1, 1, 23, 59, 59);
                    }
                    else
                    {
                        vaihtoehto.Su_loppuu = new DateTime(2000, 1, 1, Convert.ToInt32(osat[0]), Convert.ToInt32(osat[1]), 0);
                    }
                }
            }

            // Repaints the status text before the blocking DAO call.
            this.toolStripStatusLabel1.Text = Translator.Translate("Tyoryhmalomake", "status_paivita");
            this.Refresh();

            try
            {
                var vaihtoehtoDAO = ServiceFactory.GetTyovuorovaihtoehtoDAO();
                // A new option joins the list tab and the group-tab combo only after tallenna
                // returns, because an exception skips the following lines.
                if (vaihtoehto.Vaihtoehto_id == 0)
                {
                    vaihtoehtoDAO.tallenna(vaihtoehto);
                    this.l_list_vaihtoehdot.Items.Add(vaihtoehto);
                    this.r_combo_vaihtoehto.Items.Add(vaihtoehto);
                    this.paivitaLista();
                }
                else
                {
                    vaihtoehtoDAO.paivita(vaihtoehto);
                }
            }
            catch (Exception ex)
            {
                log.Error(ex.ToString());
                var huomio = new asiakashallinta.Huomiolomake(ex);
                huomio.ShowDialog();
            }
            this.toolStripStatusLabel1.Text = "";

            // Redraws the renamed entry, then rebuilds the group tab and reapplies the option
            // filter. The filter may now hide the option if it no longer matches the name or group
            // filter.
            if (this.v_list_vaihtoehdot.Items.IndexOf(vaihtoehto) >= 0)
                this.v_list_vaihtoehdot.Items[this.v_list_vaihtoehdot.Items.IndexOf(vaihtoehto)] = vaihtoehto;

            this.paivitaRyhma();
            this.suodata_v_ryhmat();
        }
    }

    /// <summary>
    /// Disables the day's two combos while its box is ticked. The saved times for a ticked day come
    /// from V_button_tallennaClick, not from the combos.
    /// </summary>
    private void V_check_maCheckedChanged(object sender, EventArgs e)
    {
        if (this.v_check_ma.Checked)
        {
            this.v_combo_ma_alkaa.Enabled = false;
            this.v_combo_ma_loppuu.Enabled = false;
        }
        else
        {
            this.v_combo_ma_alkaa.Enabled = true;
            this.v_combo_ma_loppuu.Enabled = true;
        }
    }

    /// <summary>
    /// Same as V_check_maCheckedChanged for the second day; the next five handlers follow it.
    /// </summary>
    private void V_check_tiCheckedChanged(object sender, EventArgs e)
    {
        if (this.v_check_ti.Checked)
        {
            this.v_combo_ti_alkaa.Enabled = false;
            this.v_combo_ti_loppuu.Enabled = false;
        }
        else
        {
            this.v_combo_ti_alkaa.Enabled = true;
            this.v_combo_ti_loppuu.Enabled = true;
        }
    }

    private void V_check_keCheckedChanged(object sender, EventArgs e)
    {
        if (this.v_check_ke.Checked)
        {
            this.v_combo_ke_alkaa.Enabled = false;
            this.v_combo_ke_loppuu.Enabled = false;
        }
        else
        {
            this.v_combo_ke_alkaa.Enabled = true;
            this.v_combo_ke_loppuu.Enabled = true;
        }
    }

    private void V_check_toCheckedChanged(object sender, EventArgs e)
    {
        if (this.v_check_to.Checked)
        {
            this.v_combo_to_alkaa.Enabled = false;
            this.v_combo_to_loppuu.Enabled = false;
        }
        else
        {
            this.v_combo_to_alkaa.Enabled = true;
            this.v_combo_to_loppuu.Enabled = true;
        }
    }

    private void V_check_peCheckedChanged(object sender, EventArgs e)
    {
        if (this.v_check_pe.Checked)
        {
            this.v_combo_pe_alkaa.Enabled = false;
            this.v_combo_pe_loppuu.Enabled = false;
        }
        else
        {
            this.v_combo_pe_alkaa.Enabled = true;
            this.v_combo_pe_loppuu.Enabled = true;
        }
    }

    private void V_check_laCheckedChanged(object sender, EventArgs e)
    {
        if (this.v_check_la.Checked)
        {
            this.v_combo_la_alkaa.Enabled = false;
            this.v_combo_la_loppuu.Enabled = false;
        }
        else
        {
            this.v_combo_la_alkaa.Enabled = true;
            this.v_combo_la_loppuu.Enabled = true;
        }
    }

    private void V_check_suCheckedChanged(object sender, EventArgs e)
    {
        if (this.v_check_su.Checked)
        {
            this.v_combo_su_alkaa.Enabled = false;
            this.v_combo_su_loppuu.Enabled = false;
        }
        else
        {
            this.v_combo_su_alkaa.Enabled = true;
            this.v_combo_su_loppuu.Enabled = true;
        }
    }

    /// <summary>
    /// Closes the ServiceFactory session, then reloads every registered view in three passes:
    /// updates off for all, reload all, updates back on for all, and a final Refresh. Every view
    /// has updates off before any view reloads. The LicenseChecker2 registration from the
    /// constructor is released last.
    /// </summary>
    private void TyoryhmalomakeFormClosing(object sender, FormClosingEventArgs e)
    {
        try
        {
            ServiceFactory.CloseSession();
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            var huomio = new asiakashallinta.Huomiolomake(ex);
            huomio.ShowDialog();
        }

        // Skipped when no AppContext instance exists.
        if (AppContext.Instance != null)
        {
            var nakymat = AppContext.Instance.Views;
            foreach (var nakyma in nakymat)
            {
                if (nakyma.Form != null)
                {
                    nakyma.Form.UpdatesEnabled = false;
                }
            }
            foreach (var nakyma in nakymat)
            {
                if (nakyma.Form != null)
                {
                    nakyma.Form.Reload();
                }
            }
            foreach (var nakyma in nakymat)
            {
                if (nakyma.Form != null)
                {
                    nakyma.Form.UpdatesEnabled = true;
                }
            }
            if (AppContext.Instance != null)
            {
                AppContext.Instance.Refresh();
            }
        }

        LicenseChecker2.UnregisterForm(this);
    }

    /// <summary>
    /// Refilters the option list when the group filter changes; the constructor fires this once.
    /// </summary>
    private void V_combo_ryhmatSelectedIndexChanged(object sender, EventArgs e)
    {
        this.suodata_v_ryhmat();
    }

    /// <summary>
    /// Fills v_list_vaihtoehdot from vehdot, keeping its order. An option is shown when it is not
    /// deleted and its name contains the search text. It must also pass the group filter: no group
    /// chosen (index 0 or less), the group is its Oletus_ryhma_id, or a non-deleted list of that
    /// group uses it. With group 3, an option whose default group is 2 shows only if a list with
    /// Ryhma_id 3 refers to it.
    /// </summary>
    private void suodata_v_ryhmat()
    {
        this.v_list_vaihtoehdot.Items.Clear();

        foreach (var vaihtoehto in this.vehdot)
        {
            // Both sides are lowered for case-insensitive matching, and an empty search text
            // matches every name.
            if ((this.v_text_haku.Text.Length > 0) && !vaihtoehto.Nimi.ToLower().Contains(this.v_text_haku.Text.ToLower()))
            {
                continue;
            }

            if (vaihtoehto.Poistettu == 1)
            {
                continue;
            }
            if (this.v_combo_ryhmat.SelectedIndex <= 0)
            {
                this.v_list_vaihtoehdot.Items.Add(vaihtoehto);
            }
            else
            if ((this.v_combo_ryhmat.SelectedItem as asiakashallinta.Tyoryhma).Ryhma_id == vaihtoehto.Oletus_ryhma_id)
            {
                this.v_list_vaihtoehdot.Items.Add(vaihtoehto);
            }
            else
            {
                // Scans all of listat, including expired lists; the first matching list is enough.
                foreach (var lista in this.listat)
                {
                    if ((lista.Poistettu != 1) && (lista.Ryhma_id == (this.v_combo_ryhmat.SelectedItem as asiakashallinta.Tyoryhma).Ryhma_id) && (lista.Vaihtoehto_id == vaihtoehto.Vaihtoehto_id))
                    {
                        this.v_list_vaihtoehdot.Items.Add(vaihtoehto);
                        break;
                    }
                }
            }
        }
    }

    /// <summary>
    /// Applies the name filter; v_text_haku has no change handler, so typing alone does not
    /// refilter.
    /// </summary>
    private void V_button_haeClick(object sender, EventArgs e)
    {
        this.suodata_v_ryhmat();
    }

    /// <summary>
    /// Opens the application help file at a fixed topic.
    /// </summary>
    private void PictureBox1Click(object sender, EventArgs e)
    {
        System.Windows.Forms.Help.ShowHelp(this, "Asiakashallinta.chm", System.Windows.Forms.HelpNavigator.Topic, "aloitusopas.htm#aloitusopas_tyovuorot");
    }

    /// <summary>
    /// When disposing is true, releases the components container, which includes toolTip1, then
    /// lets the base form dispose its controls.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
        if (disposing && (components != null))
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    /// <summary>
    /// Creates every control, places them on the three tab pages and wires the event handlers used
    /// above. Texts set here are placeholders that paivitaTekstit overwrites in the constructor.
    /// The three close buttons share Button_suljeClick. v_combo_ryhma, v_text_haku and the list
    /// tab's group and option boxes get no change handlers, so their values are read only when
    /// saving or filtering.
    /// </summary>
    private void InitializeComponent()
    {
        this.components = new System.ComponentModel.Container();
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(WorkGroupForm));
        this.tabControl1 = new System.Windows.Forms.TabControl();
        this.tab_ryhmat = new System.Windows.Forms.TabPage();
        this.r_button_kopioi_lista_2 = new System.Windows.Forms.Button();
        this.r_button_tallenna = new System.Windows.Forms.Button();
        this.r_check_nayta_vanhat = new System.Windows.Forms.CheckBox();
        this.r_label_lisatiedot = new System.Windows.Forms.Label();
        this.r_button_kopioi_lista = new System.Windows.Forms.Button();
        this.r_label_numero = new System.Windows.Forms.Label();
        this.r_label_nimi = new System.Windows.Forms.Label();
        this.r_check_nettivaraus = new System.Windows.Forms.CheckBox();
        this.r_numero = new System.Windows.Forms.NumericUpDown();
        this.r_label_paattyy = new System.Windows.Forms.Label();
        this.r_text_lisatiedot = new System.Windows.Forms.TextBox();
        this.r_label_alkaa = new System.Windows.Forms.Label();
        this.r_text_nimi = new System.Windows.Forms.TextBox();
        this.r_label_vaihtoehto = new System.Windows.Forms.Label();
        this.r_button_poista = new System.Windows.Forms.Button();
        this.r_combo_vaihtoehto = new System.Windows.Forms.ComboBox();
        this.r_label_ohje = new System.Windows.Forms.Label();
        this.r_label_voimassaolo = new System.Windows.Forms.Label();
        this.r_button_lisaa = new System.Windows.Forms.Button();
        this.r_date_paattyy = new System.Windows.Forms.DateTimePicker();
        this.r_list_ryhmat = new System.Windows.Forms.ListBox();
        this.r_label_muut_tekijat = new System.Windows.Forms.Label();
        this.r_date_alkaa = new System.Windows.Forms.DateTimePicker();
        this.r_list_muut_tekijat = new System.Windows.Forms.ListBox();
        this.r_label_toimipiste = new System.Windows.Forms.Label();
        this.r_button_poista_tekija = new System.Windows.Forms.Button();
        this.r_button_poista_lista = new System.Windows.Forms.Button();
        this.r_label_ryhma_tekijat = new System.Windows.Forms.Label();
        this.r_button_sulje = new System.Windows.Forms.Button();
        this.r_button_lisaa_tekija = new System.Windows.Forms.Button();
        this.r_combo_toimipiste = new System.Windows.Forms.ComboBox();
        this.r_list_ryhma_tekijat = new System.Windows.Forms.ListBox();
        this.r_button_lisaa_lista = new System.Windows.Forms.Button();
        this.r_list_muut_listat = new System.Windows.Forms.ListBox();
        this.r_label_muut_listat = new System.Windows.Forms.Label();
        this.r_list_ryhma_listat = new System.Windows.Forms.ListBox();
        this.r_label_ryhma_listat = new System.Windows.Forms.Label();
        this.tab_listat = new System.Windows.Forms.TabPage();
        this.l_check_nayta_vanhat = new System.Windows.Forms.CheckBox();
        this.l_button_sulje = new System.Windows.Forms.Button();
        this.l_label_ohje = new System.Windows.Forms.Label();
        this.l_label_ryhmat = new System.Windows.Forms.Label();
        this.l_list_ryhmat = new System.Windows.Forms.ListBox();
        this.l_label_vaihtoehdot = new System.Windows.Forms.Label();
        this.l_list_vaihtoehdot = new System.Windows.Forms.ListBox();
        this.l_label_paattyy = new System.Windows.Forms.Label();
        this.l_label_alkaa = new System.Windows.Forms.Label();
        this.l_label_nimi = new System.Windows.Forms.Label();
        this.l_date_paattyy = new System.Windows.Forms.DateTimePicker();
        this.l_date_alkaa = new System.Windows.Forms.DateTimePicker();
        this.l_text_nimi = new System.Windows.Forms.TextBox();
        this.l_button_tallenna = new System.Windows.Forms.Button();
        this.l_button_poista = new System.Windows.Forms.Button();
        this.l_button_lisaa = new System.Windows.Forms.Button();
        this.l_list_listat = new System.Windows.Forms.ListBox();
        this.tab_vaihtoehdot = new System.Windows.Forms.TabPage();
        this.v_group_rajaus = new System.Windows.Forms.GroupBox();
        this.v_text_haku = new System.Windows.Forms.TextBox();
        this.v_button_hae = new System.Windows.Forms.Button();
        this.v_combo_ryhmat = new System.Windows.Forms.ComboBox();
        this.v_combo_ryhma = new System.Windows.Forms.ComboBox();
        this.v_label_ryhma = new System.Windows.Forms.Label();
        this.v_label_ryhma_ohje = new System.Windows.Forms.Label();
        this.v_check_lukittu = new System.Windows.Forms.CheckBox();
        this.v_button_sulje = new System.Windows.Forms.Button();
        this.v_label_ohje = new System.Windows.Forms.Label();
        this.v_check_su = new System.Windows.Forms.CheckBox();
        this.v_check_la = new System.Windows.Forms.CheckBox();
        this.v_check_pe = new System.Windows.Forms.CheckBox();
        this.v_check_to = new System.Windows.Forms.CheckBox();
        this.v_check_ke = new System.Windows.Forms.CheckBox();
        this.v_check_ti = new System.Windows.Forms.CheckBox();
        this.v_check_ma = new System.Windows.Forms.CheckBox();
        this.v_check_nettivaraus = new System.Windows.Forms.CheckBox();
        this.v_label_viiva7 = new System.Windows.Forms.Label();
        this.v_label_viiva6 = new System.Windows.Forms.Label();
        this.v_label_viiva5 = new System.Windows.Forms.Label();
        this.v_label_viiva4 = new System.Windows.Forms.Label();
        this.v_label_viiva3 = new System.Windows.Forms.Label();
        this.v_label_viiva2 = new System.Windows.Forms.Label();
        this.v_label_viiva1 = new System.Windows.Forms.Label();
        this.v_label_su = new System.Windows.Forms.Label();
        this.v_label_la = new System.Windows.Forms.Label();
        this.v_label_pe = new System.Windows.Forms.Label();
        this.v_label_to = new System.Windows.Forms.Label();
        this.v_label_ke = new System.Windows.Forms.Label();
        this.v_label_ti = new System.Windows.Forms.Label();
        this.v_label_ma = new System.Windows.Forms.Label();
        this.v_combo_ma_loppuu = new System.Windows.Forms.ComboBox();
        this.v_combo_ma_alkaa = new System.Windows.Forms.ComboBox();
        this.v_combo_ti_loppuu = new System.Windows.Forms.ComboBox();
        this.v_combo_ti_alkaa = new System.Windows.Forms.ComboBox();
        this.v_combo_ke_loppuu = new System.Windows.Forms.ComboBox();
        this.v_combo_ke_alkaa = new System.Windows.Forms.ComboBox();
        this.v_combo_to_loppuu = new System.Windows.Forms.ComboBox();
        this.v_combo_to_alkaa = new System.Windows.Forms.ComboBox();
        this.v_combo_pe_loppuu = new System.Windows.Forms.ComboBox();
        this.v_combo_pe_alkaa = new System.Windows.Forms.ComboBox();
        this.v_combo_la_loppuu = new System.Windows.Forms.ComboBox();
        this.v_combo_la_alkaa = new System.Windows.Forms.ComboBox();
        this.v_combo_su_loppuu = new System.Windows.Forms.ComboBox();
        this.v_combo_su_alkaa = new System.Windows.Forms.ComboBox();
        this.v_label_nimi = new System.Windows.Forms.Label();
        this.v_text_nimi = new System.Windows.Forms.TextBox();
        this.v_button_tallenna = new System.Windows.Forms.Button();
        this.v_button_poista = new System.Windows.Forms.Button();
        this.v_button_lisaa = new System.Windows.Forms.Button();
        this.v_list_vaihtoehdot = new System.Windows.Forms.ListBox();
        this.statusStrip1 = new System.Windows.Forms.StatusStrip();
        this.toolStripStatusLabel1 = new System.Windows.Forms.ToolStripStatusLabel();
        this.toolTip1 = new System.Windows.Forms.ToolTip(this.components);
        this.pictureBox1 = new System.Windows.Forms.PictureBox();
        this.tabControl1.SuspendLayout();
        this.tab_ryhmat.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)(this.r_numero)).BeginInit();
        this.tab_listat.SuspendLayout();
        this.tab_vaihtoehdot.SuspendLayout();
        this.v_group_rajaus.SuspendLayout();
        this.statusStrip1.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
        this.SuspendLayout();
        // 
        // tabControl1
        // 
        this.tabControl1.Controls.Add(this.tab_ryhmat);
        this.tabControl1.Controls.Add(this.tab_listat);
        this.tabControl1.Controls.Add(this.tab_vaihtoehdot);
        this.tabControl1.Location = new System.Drawing.Point(6, 6);
        this.tabControl1.Name = "tabControl1";
        this.tabControl1.SelectedIndex = 0;
        this.tabControl1.Size = new System.Drawing.Size(676, 481);
        this.tabControl1.TabIndex = 0;
        // 
        // tab_ryhmat
        // 
        this.tab_ryhmat.BackColor = System.Drawing.SystemColors.Control;
        this.tab_ryhmat.Controls.Add(this.r_button_kopioi_lista_2);
        this.tab_ryhmat.Controls.Add(this.r_button_tallenna);
        this.tab_ryhmat.Controls.Add(this.r_check_nayta_vanhat);
        this.tab_ryhmat.Controls.Add(this.r_label_lisatiedot);
        this.tab_ryhmat.Controls.Add(this.r_button_kopioi_lista);
        this.tab_ryhmat.Controls.Add(this.r_label_numero);
        this.tab_ryhmat.Controls.Add(this.r_label_nimi);
        this.tab_ryhmat.Controls.Add(this.r_check_nettivaraus);
        this.tab_ryhmat.Controls.Add(this.r_numero);
        this.tab_ryhmat.Controls.Add(this.r_label_paattyy);
        this.tab_ryhmat.Controls.Add(this.r_text_lisatiedot);
        this.tab_ryhmat.Controls.Add(this.r_label_alkaa);
        this.tab_ryhmat.Controls.Add(this.r_text_nimi);
        this.tab_ryhmat.Controls.Add(this.r_label_vaihtoehto);
        this.tab_ryhmat.Controls.Add(this.r_button_poista);
        this.tab_ryhmat.Controls.Add(this.r_combo_vaihtoehto);
        this.tab_ryhmat.Controls.Add(this.r_label_ohje);
        this.tab_ryhmat.Controls.Add(this.r_label_voimassaolo);
        this.tab_ryhmat.Controls.Add(this.r_button_lisaa);
        this.tab_ryhmat.Controls.Add(this.r_date_paattyy);
        this.tab_ryhmat.Controls.Add(this.r_list_ryhmat);
        this.tab_ryhmat.Controls.Add(this.r_label_muut_tekijat);
        this.tab_ryhmat.Controls.Add(this.r_date_alkaa);
        this.tab_ryhmat.Controls.Add(this.r_list_muut_tekijat);
        this.tab_ryhmat.Controls.Add(this.r_label_toimipiste);
        this.tab_ryhmat.Controls.Add(this.r_button_poista_tekija);
        this.tab_ryhmat.Controls.Add(this.r_button_poista_lista);
        this.tab_ryhmat.Controls.Add(this.r_label_ryhma_tekijat);
        this.tab_ryhmat.Controls.Add(this.r_button_sulje);
        this.tab_ryhmat.Controls.Add(this.r_button_lisaa_tekija);
        this.tab_ryhmat.Controls.Add(this.r_combo_toimipiste);
        this.tab_ryhmat.Controls.Add(this.r_list_ryhma_tekijat);
        this.tab_ryhmat.Controls.Add(this.r_button_lisaa_lista);
        this.tab_ryhmat.Controls.Add(this.r_list_muut_listat);
        this.tab_ryhmat.Controls.Add(this.r_label_muut_listat);
        this.tab_ryhmat.Controls.Add(this.r_list_ryhma_listat);
        this.tab_ryhmat.Controls.Add(this.r_label_ryhma_listat);
        this.tab_ryhmat.Location = new System.Drawing.Point(4, 22);
        this.tab_ryhmat.Name = "tab_ryhmat";
        this.tab_ryhmat.Padding = new System.Windows.Forms.Padding(3);
        this.tab_ryhmat.Size = new System.Drawing.Size(668, 455);
        this.tab_ryhmat.TabIndex = 0;
        this.tab_ryhmat.Text = "ryhmat";
        // 
        // r_button_kopioi_lista_2
        // 
        this.r_button_kopioi_lista_2.BackColor = System.Drawing.Color.Yellow;
        this.r_button_kopioi_lista_2.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_button_kopioi_lista_2.Location = new System.Drawing.Point(313, 329);
        this.r_button_kopioi_lista_2.Name = "r_button_kopioi_lista_2";
        this.r_button_kopioi_lista_2.Size = new System.Drawing.Size(37, 20);
        this.r_button_kopioi_lista_2.TabIndex = 80;
        this.r_button_kopioi_lista_2.Text = "+>";
        this.r_button_kopioi_lista_2.UseVisualStyleBackColor = false;
        this.r_button_kopioi_lista_2.Click += new System.EventHandler(this.R_button_kopioi_lista_2Click);
        // 
        // r_button_tallenna
        // 
        this.r_button_tallenna.BackColor = System.Drawing.Color.Lime;
        this.r_button_tallenna.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_button_tallenna.Location = new System.Drawing.Point(198, 104);
        this.r_button_tallenna.Name = "r_button_tallenna";
        this.r_button_tallenna.Size = new System.Drawing.Size(108, 23);
        this.r_button_tallenna.TabIndex = 78;
        this.r_button_tallenna.Text = "tallenna";
        this.r_button_tallenna.UseVisualStyleBackColor = false;
        this.r_button_tallenna.Click += new System.EventHandler(this.R_button_tallennaClick);
        // 
        // r_check_nayta_vanhat
        // 
        this.r_check_nayta_vanhat.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_check_nayta_vanhat.Location = new System.Drawing.Point(480, 375);
        this.r_check_nayta_vanhat.Name = "r_check_nayta_vanhat";
        this.r_check_nayta_vanhat.Size = new System.Drawing.Size(170, 18);
        this.r_check_nayta_vanhat.TabIndex = 62;
        this.r_check_nayta_vanhat.Text = "r_check_nayta_vanhat";
        this.r_check_nayta_vanhat.UseVisualStyleBackColor = true;
        this.r_check_nayta_vanhat.CheckedChanged += new System.EventHandler(this.R_check_nayta_vanhatCheckedChanged);
        // 
        // r_label_lisatiedot
        // 
        this.r_label_lisatiedot.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_label_lisatiedot.Location = new System.Drawing.Point(549, 61);
        this.r_label_lisatiedot.Name = "r_label_lisatiedot";
        this.r_label_lisatiedot.Size = new System.Drawing.Size(113, 23);
        this.r_label_lisatiedot.TabIndex = 77;
        this.r_label_lisatiedot.Text = "lisatiedot";
        // 
        // r_button_kopioi_lista
        // 
        this.r_button_kopioi_lista.BackColor = System.Drawing.Color.Yellow;
        this.r_button_kopioi_lista.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_button_kopioi_lista.Location = new System.Drawing.Point(312, 308);
        this.r_button_kopioi_lista.Name = "r_button_kopioi_lista";
        this.r_button_kopioi_lista.Size = new System.Drawing.Size(38, 20);
        this.r_button_kopioi_lista.TabIndex = 61;
        this.r_button_kopioi_lista.Text = "<+";
        this.r_button_kopioi_lista.UseVisualStyleBackColor = false;
        this.r_button_kopioi_lista.Click += new System.EventHandler(this.R_button_kopioi_listaClick);
        // 
        // r_label_numero
        // 
        this.r_label_numero.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_label_numero.Location = new System.Drawing.Point(549, 30);
        this.r_label_numero.Name = "r_label_numero";
        this.r_label_numero.Size = new System.Drawing.Size(113, 20);
        this.r_label_numero.TabIndex = 76;
        this.r_label_numero.Text = "numero";
        this.r_label_numero.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // r_label_nimi
        // 
        this.r_label_nimi.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_label_nimi.Location = new System.Drawing.Point(549, 5);
        this.r_label_nimi.Name = "r_label_nimi";
        this.r_label_nimi.Size = new System.Drawing.Size(113, 20);
        this.r_label_nimi.TabIndex = 75;
        this.r_label_nimi.Text = "nimi";
        this.r_label_nimi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // r_check_nettivaraus
        // 
        this.r_check_nettivaraus.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_check_nettivaraus.Location = new System.Drawing.Point(480, 399);
        this.r_check_nettivaraus.Name = "r_check_nettivaraus";
        this.r_check_nettivaraus.Size = new System.Drawing.Size(170, 18);
        this.r_check_nettivaraus.TabIndex = 59;
        this.r_check_nettivaraus.Text = "nettivaraus";
        this.r_check_nettivaraus.UseVisualStyleBackColor = true;
        this.r_check_nettivaraus.CheckedChanged += new System.EventHandler(this.R_check_nettivarausCheckedChanged);
        // 
        // r_numero
        // 
        this.r_numero.Location = new System.Drawing.Point(313, 32);
        this.r_numero.Name = "r_numero";
        this.r_numero.Size = new System.Drawing.Size(230, 20);
        this.r_numero.TabIndex = 74;
        // 
        // r_label_paattyy
        // 
        this.r_label_paattyy.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_label_paattyy.Location = new System.Drawing.Point(331, 431);
        this.r_label_paattyy.Name = "r_label_paattyy";
        this.r_label_paattyy.Size = new System.Drawing.Size(143, 20);
        this.r_label_paattyy.TabIndex = 58;
        this.r_label_paattyy.Text = "päättyy";
        this.r_label_paattyy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // r_text_lisatiedot
        // 
        this.r_text_lisatiedot.Location = new System.Drawing.Point(313, 58);
        this.r_text_lisatiedot.Multiline = true;
        this.r_text_lisatiedot.Name = "r_text_lisatiedot";
        this.r_text_lisatiedot.Size = new System.Drawing.Size(230, 26);
        this.r_text_lisatiedot.TabIndex = 73;
        // 
        // r_label_alkaa
        // 
        this.r_label_alkaa.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_label_alkaa.Location = new System.Drawing.Point(174, 431);
        this.r_label_alkaa.Name = "r_label_alkaa";
        this.r_label_alkaa.Size = new System.Drawing.Size(143, 20);
        this.r_label_alkaa.TabIndex = 57;
        this.r_label_alkaa.Text = "alkaa";
        this.r_label_alkaa.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // r_text_nimi
        // 
        this.r_text_nimi.Location = new System.Drawing.Point(313, 6);
        this.r_text_nimi.Name = "r_text_nimi";
        this.r_text_nimi.Size = new System.Drawing.Size(230, 20);
        this.r_text_nimi.TabIndex = 72;
        // 
        // r_label_vaihtoehto
        // 
        this.r_label_vaihtoehto.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_label_vaihtoehto.Location = new System.Drawing.Point(0, 385);
        this.r_label_vaihtoehto.Name = "r_label_vaihtoehto";
        this.r_label_vaihtoehto.Size = new System.Drawing.Size(168, 20);
        this.r_label_vaihtoehto.TabIndex = 56;
        this.r_label_vaihtoehto.Text = "listan työvuorovaihtoehto";
        this.r_label_vaihtoehto.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // r_button_poista
        // 
        this.r_button_poista.BackColor = System.Drawing.Color.Red;
        this.r_button_poista.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_button_poista.Location = new System.Drawing.Point(117, 104);
        this.r_button_poista.Name = "r_button_poista";
        this.r_button_poista.Size = new System.Drawing.Size(75, 23);
        this.r_button_poista.TabIndex = 71;
        this.r_button_poista.Text = "poista";
        this.r_button_poista.UseVisualStyleBackColor = false;
        this.r_button_poista.Click += new System.EventHandler(this.R_button_poistaClick);
        // 
        // r_combo_vaihtoehto
        // 
        this.r_combo_vaihtoehto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.r_combo_vaihtoehto.FormattingEnabled = true;
        this.r_combo_vaihtoehto.Location = new System.Drawing.Point(174, 384);
        this.r_combo_vaihtoehto.Name = "r_combo_vaihtoehto";
        this.r_combo_vaihtoehto.Size = new System.Drawing.Size(300, 21);
        this.r_combo_vaihtoehto.TabIndex = 55;
        this.r_combo_vaihtoehto.SelectedIndexChanged += new System.EventHandler(this.R_combo_vaihtoehtoSelectedIndexChanged);
        // 
        // r_label_ohje
        // 
        this.r_label_ohje.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_label_ohje.Location = new System.Drawing.Point(313, 87);
        this.r_label_ohje.Name = "r_label_ohje";
        this.r_label_ohje.Size = new System.Drawing.Size(344, 42);
        this.r_label_ohje.TabIndex = 79;
        this.r_label_ohje.Text = "Ohjeteksti kielitiedostosta";
        this.r_label_ohje.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // r_label_voimassaolo
        // 
        this.r_label_voimassaolo.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_label_voimassaolo.Location = new System.Drawing.Point(0, 411);
        this.r_label_voimassaolo.Name = "r_label_voimassaolo";
        this.r_label_voimassaolo.Size = new System.Drawing.Size(168, 20);
        this.r_label_voimassaolo.TabIndex = 53;
        this.r_label_voimassaolo.Text = "voimassaolo";
        this.r_label_voimassaolo.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // r_button_lisaa
        // 
        this.r_button_lisaa.BackColor = System.Drawing.Color.Yellow;
        this.r_button_lisaa.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_button_lisaa.Location = new System.Drawing.Point(6, 104);
        this.r_button_lisaa.Name = "r_button_lisaa";
        this.r_button_lisaa.Size = new System.Drawing.Size(105, 23);
        this.r_button_lisaa.TabIndex = 70;
        this.r_button_lisaa.Text = "lisaa uusi";
        this.r_button_lisaa.UseVisualStyleBackColor = false;
        this.r_button_lisaa.Click += new System.EventHandler(this.R_button_lisaaClick);
        // 
        // r_date_paattyy
        // 
        this.r_date_paattyy.Location = new System.Drawing.Point(331, 411);
        this.r_date_paattyy.Name = "r_date_paattyy";
        this.r_date_paattyy.Size = new System.Drawing.Size(143, 20);
        this.r_date_paattyy.TabIndex = 52;
        this.r_date_paattyy.ValueChanged += new System.EventHandler(this.R_date_paattyyValueChanged);
        // 
        // r_list_ryhmat
        // 
        this.r_list_ryhmat.FormattingEnabled = true;
        this.r_list_ryhmat.Location = new System.Drawing.Point(7, 6);
        this.r_list_ryhmat.Name = "r_list_ryhmat";
        this.r_list_ryhmat.Size = new System.Drawing.Size(300, 95);
        this.r_list_ryhmat.TabIndex = 69;
        this.r_list_ryhmat.SelectedIndexChanged += new System.EventHandler(this.R_list_ryhmatSelectedIndexChanged);
        // 
        // r_label_muut_tekijat
        // 
        this.r_label_muut_tekijat.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_label_muut_tekijat.Location = new System.Drawing.Point(356, 167);
        this.r_label_muut_tekijat.Name = "r_label_muut_tekijat";
        this.r_label_muut_tekijat.Size = new System.Drawing.Size(300, 23);
        this.r_label_muut_tekijat.TabIndex = 64;
        this.r_label_muut_tekijat.Text = "muut tekijat";
        this.r_label_muut_tekijat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // r_date_alkaa
        // 
        this.r_date_alkaa.Location = new System.Drawing.Point(174, 411);
        this.r_date_alkaa.Name = "r_date_alkaa";
        this.r_date_alkaa.Size = new System.Drawing.Size(143, 20);
        this.r_date_alkaa.TabIndex = 51;
        this.r_date_alkaa.ValueChanged += new System.EventHandler(this.R_date_alkaaValueChanged);
        // 
        // r_list_muut_tekijat
        // 
        this.r_list_muut_tekijat.FormattingEnabled = true;
        this.r_list_muut_tekijat.Location = new System.Drawing.Point(356, 193);
        this.r_list_muut_tekijat.Name = "r_list_muut_tekijat";
        this.r_list_muut_tekijat.Size = new System.Drawing.Size(300, 69);
        this.r_list_muut_tekijat.TabIndex = 62;
        // 
        // r_label_toimipiste
        // 
        this.r_label_toimipiste.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_label_toimipiste.Location = new System.Drawing.Point(60, 143);
        this.r_label_toimipiste.Name = "r_label_toimipiste";
        this.r_label_toimipiste.Size = new System.Drawing.Size(108, 21);
        this.r_label_toimipiste.TabIndex = 68;
        this.r_label_toimipiste.Text = "toimipiste";
        this.r_label_toimipiste.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
        // 
        // r_button_poista_tekija
        // 
        this.r_button_poista_tekija.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_button_poista_tekija.Location = new System.Drawing.Point(312, 240);
        this.r_button_poista_tekija.Name = "r_button_poista_tekija";
        this.r_button_poista_tekija.Size = new System.Drawing.Size(38, 22);
        this.r_button_poista_tekija.TabIndex = 66;
        this.r_button_poista_tekija.Text = ">";
        this.r_button_poista_tekija.UseVisualStyleBackColor = true;
        this.r_button_poista_tekija.Click += new System.EventHandler(this.R_button_poista_tekijaClick);
        // 
        // r_button_poista_lista
        // 
        this.r_button_poista_lista.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_button_poista_lista.Location = new System.Drawing.Point(312, 351);
        this.r_button_poista_lista.Name = "r_button_poista_lista";
        this.r_button_poista_lista.Size = new System.Drawing.Size(38, 20);
        this.r_button_poista_lista.TabIndex = 50;
        this.r_button_poista_lista.Text = ">";
        this.r_button_poista_lista.UseVisualStyleBackColor = true;
        this.r_button_poista_lista.Click += new System.EventHandler(this.R_button_poista_listaClick);
        // 
        // r_label_ryhma_tekijat
        // 
        this.r_label_ryhma_tekijat.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_label_ryhma_tekijat.Location = new System.Drawing.Point(6, 167);
        this.r_label_ryhma_tekijat.Name = "r_label_ryhma_tekijat";
        this.r_label_ryhma_tekijat.Size = new System.Drawing.Size(300, 23);
        this.r_label_ryhma_tekijat.TabIndex = 63;
        this.r_label_ryhma_tekijat.Text = "ryhman tekijat";
        this.r_label_ryhma_tekijat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // r_button_sulje
        // 
        this.r_button_sulje.BackColor = System.Drawing.Color.RoyalBlue;
        this.r_button_sulje.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_button_sulje.Location = new System.Drawing.Point(581, 421);
        this.r_button_sulje.Name = "r_button_sulje";
        this.r_button_sulje.Size = new System.Drawing.Size(81, 28);
        this.r_button_sulje.TabIndex = 2;
        this.r_button_sulje.Text = "sulje";
        this.r_button_sulje.UseVisualStyleBackColor = false;
        this.r_button_sulje.Click += new System.EventHandler(this.Button_suljeClick);
        // 
        // r_button_lisaa_tekija
        // 
        this.r_button_lisaa_tekija.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_button_lisaa_tekija.Location = new System.Drawing.Point(312, 193);
        this.r_button_lisaa_tekija.Name = "r_button_lisaa_tekija";
        this.r_button_lisaa_tekija.Size = new System.Drawing.Size(38, 23);
        this.r_button_lisaa_tekija.TabIndex = 65;
        this.r_button_lisaa_tekija.Text = "<";
        this.r_button_lisaa_tekija.UseVisualStyleBackColor = true;
        this.r_button_lisaa_tekija.Click += new System.EventHandler(this.R_button_lisaa_tekijaClick);
        // 
        // r_combo_toimipiste
        // 
        this.r_combo_toimipiste.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.r_combo_toimipiste.FormattingEnabled = true;
        this.r_combo_toimipiste.Location = new System.Drawing.Point(174, 143);
        this.r_combo_toimipiste.Name = "r_combo_toimipiste";
        this.r_combo_toimipiste.Size = new System.Drawing.Size(300, 21);
        this.r_combo_toimipiste.TabIndex = 67;
        this.r_combo_toimipiste.SelectedIndexChanged += new System.EventHandler(this.Combo_toimipisteSelectedIndexChanged);
        // 
        // r_list_ryhma_tekijat
        // 
        this.r_list_ryhma_tekijat.FormattingEnabled = true;
        this.r_list_ryhma_tekijat.Location = new System.Drawing.Point(6, 193);
        this.r_list_ryhma_tekijat.Name = "r_list_ryhma_tekijat";
        this.r_list_ryhma_tekijat.Size = new System.Drawing.Size(300, 69);
        this.r_list_ryhma_tekijat.TabIndex = 61;
        // 
        // r_button_lisaa_lista
        // 
        this.r_button_lisaa_lista.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_button_lisaa_lista.Location = new System.Drawing.Point(312, 286);
        this.r_button_lisaa_lista.Name = "r_button_lisaa_lista";
        this.r_button_lisaa_lista.Size = new System.Drawing.Size(38, 20);
        this.r_button_lisaa_lista.TabIndex = 49;
        this.r_button_lisaa_lista.Text = "<";
        this.r_button_lisaa_lista.UseVisualStyleBackColor = true;
        this.r_button_lisaa_lista.Click += new System.EventHandler(this.R_button_lisaa_listaClick);
        // 
        // r_list_muut_listat
        // 
        this.r_list_muut_listat.FormattingEnabled = true;
        this.r_list_muut_listat.Location = new System.Drawing.Point(356, 288);
        this.r_list_muut_listat.Name = "r_list_muut_listat";
        this.r_list_muut_listat.Size = new System.Drawing.Size(300, 82);
        this.r_list_muut_listat.TabIndex = 47;
        this.r_list_muut_listat.SelectedIndexChanged += new System.EventHandler(this.R_list_muut_listatSelectedIndexChanged);
        // 
        // r_label_muut_listat
        // 
        this.r_label_muut_listat.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_label_muut_listat.Location = new System.Drawing.Point(356, 265);
        this.r_label_muut_listat.Name = "r_label_muut_listat";
        this.r_label_muut_listat.Size = new System.Drawing.Size(300, 20);
        this.r_label_muut_listat.TabIndex = 48;
        this.r_label_muut_listat.Text = "muut listat";
        this.r_label_muut_listat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // r_list_ryhma_listat
        // 
        this.r_list_ryhma_listat.FormattingEnabled = true;
        this.r_list_ryhma_listat.Location = new System.Drawing.Point(6, 288);
        this.r_list_ryhma_listat.Name = "r_list_ryhma_listat";
        this.r_list_ryhma_listat.Size = new System.Drawing.Size(300, 82);
        this.r_list_ryhma_listat.TabIndex = 2;
        this.r_list_ryhma_listat.SelectedIndexChanged += new System.EventHandler(this.R_list_ryhma_listatSelectedIndexChanged);
        // 
        // r_label_ryhma_listat
        // 
        this.r_label_ryhma_listat.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.r_label_ryhma_listat.Location = new System.Drawing.Point(6, 265);
        this.r_label_ryhma_listat.Name = "r_label_ryhma_listat";
        this.r_label_ryhma_listat.Size = new System.Drawing.Size(300, 20);
        this.r_label_ryhma_listat.TabIndex = 6;
        this.r_label_ryhma_listat.Text = "ryhmän listat";
        this.r_label_ryhma_listat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // tab_listat
        // 
        this.tab_listat.BackColor = System.Drawing.SystemColors.Control;
        this.tab_listat.Controls.Add(this.l_check_nayta_vanhat);
        this.tab_listat.Controls.Add(this.l_button_sulje);
        this.tab_listat.Controls.Add(this.l_label_ohje);
        this.tab_listat.Controls.Add(this.l_label_ryhmat);
        this.tab_listat.Controls.Add(this.l_list_ryhmat);
        this.tab_listat.Controls.Add(this.l_label_vaihtoehdot);
        this.tab_listat.Controls.Add(this.l_list_vaihtoehdot);
        this.tab_listat.Controls.Add(this.l_label_paattyy);
        this.tab_listat.Controls.Add(this.l_label_alkaa);
        this.tab_listat.Controls.Add(this.l_label_nimi);
        this.tab_listat.Controls.Add(this.l_date_paattyy);
        this.tab_listat.Controls.Add(this.l_date_alkaa);
        this.tab_listat.Controls.Add(this.l_text_nimi);
        this.tab_listat.Controls.Add(this.l_button_tallenna);
        this.tab_listat.Controls.Add(this.l_button_poista);
        this.tab_listat.Controls.Add(this.l_button_lisaa);
        this.tab_listat.Controls.Add(this.l_list_listat);
        this.tab_listat.Location = new System.Drawing.Point(4, 22);
        this.tab_listat.Name = "tab_listat";
        this.tab_listat.Padding = new System.Windows.Forms.Padding(3);
        this.tab_listat.Size = new System.Drawing.Size(668, 455);
        this.tab_listat.TabIndex = 1;
        this.tab_listat.Text = "listat";
        // 
        // l_check_nayta_vanhat
        // 
        this.l_check_nayta_vanhat.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.l_check_nayta_vanhat.Location = new System.Drawing.Point(312, 84);
        this.l_check_nayta_vanhat.Name = "l_check_nayta_vanhat";
        this.l_check_nayta_vanhat.Size = new System.Drawing.Size(342, 18);
        this.l_check_nayta_vanhat.TabIndex = 45;
        this.l_check_nayta_vanhat.Text = "l_check_nayta_vanhat";
        this.l_check_nayta_vanhat.UseVisualStyleBackColor = true;
        this.l_check_nayta_vanhat.CheckedChanged += new System.EventHandler(this.L_check_nayta_vanhatCheckedChanged);
        // 
        // l_button_sulje
        // 
        this.l_button_sulje.BackColor = System.Drawing.Color.RoyalBlue;
        this.l_button_sulje.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.l_button_sulje.Location = new System.Drawing.Point(581, 421);
        this.l_button_sulje.Name = "l_button_sulje";
        this.l_button_sulje.Size = new System.Drawing.Size(81, 28);
        this.l_button_sulje.TabIndex = 44;
        this.l_button_sulje.Text = "sulje";
        this.l_button_sulje.UseVisualStyleBackColor = false;
        this.l_button_sulje.Click += new System.EventHandler(this.Button_suljeClick);
        // 
        // l_label_ohje
        // 
        this.l_label_ohje.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.l_label_ohje.Location = new System.Drawing.Point(310, 105);
        this.l_label_ohje.Name = "l_label_ohje";
        this.l_label_ohje.Size = new System.Drawing.Size(344, 68);
        this.l_label_ohje.TabIndex = 43;
        this.l_label_ohje.Text = "Ohjeteksti kielitiedostosta";
        this.l_label_ohje.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // l_label_ryhmat
        // 
        this.l_label_ryhmat.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.l_label_ryhmat.Location = new System.Drawing.Point(6, 150);
        this.l_label_ryhmat.Name = "l_label_ryhmat";
        this.l_label_ryhmat.Size = new System.Drawing.Size(650, 23);
        this.l_label_ryhmat.TabIndex = 13;
        this.l_label_ryhmat.Text = "ryhmat";
        this.l_label_ryhmat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // l_list_ryhmat
        // 
        this.l_list_ryhmat.FormattingEnabled = true;
        this.l_list_ryhmat.Location = new System.Drawing.Point(6, 176);
        this.l_list_ryhmat.Name = "l_list_ryhmat";
        this.l_list_ryhmat.Size = new System.Drawing.Size(650, 82);
        this.l_list_ryhmat.TabIndex = 12;
        // 
        // l_label_vaihtoehdot
        // 
        this.l_label_vaihtoehdot.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.l_label_vaihtoehdot.Location = new System.Drawing.Point(6, 261);
        this.l_label_vaihtoehdot.Name = "l_label_vaihtoehdot";
        this.l_label_vaihtoehdot.Size = new System.Drawing.Size(650, 23);
        this.l_label_vaihtoehdot.TabIndex = 11;
        this.l_label_vaihtoehdot.Text = "vaihtoehdot";
        this.l_label_vaihtoehdot.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // l_list_vaihtoehdot
        // 
        this.l_list_vaihtoehdot.FormattingEnabled = true;
        this.l_list_vaihtoehdot.Location = new System.Drawing.Point(6, 287);
        this.l_list_vaihtoehdot.Name = "l_list_vaihtoehdot";
        this.l_list_vaihtoehdot.Size = new System.Drawing.Size(650, 82);
        this.l_list_vaihtoehdot.TabIndex = 10;
        // 
        // l_label_paattyy
        // 
        this.l_label_paattyy.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.l_label_paattyy.Location = new System.Drawing.Point(548, 58);
        this.l_label_paattyy.Name = "l_label_paattyy";
        this.l_label_paattyy.Size = new System.Drawing.Size(108, 20);
        this.l_label_paattyy.TabIndex = 9;
        this.l_label_paattyy.Text = "paattyy";
        this.l_label_paattyy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // l_label_alkaa
        // 
        this.l_label_alkaa.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.l_label_alkaa.Location = new System.Drawing.Point(548, 32);
        this.l_label_alkaa.Name = "l_label_alkaa";
        this.l_label_alkaa.Size = new System.Drawing.Size(108, 20);
        this.l_label_alkaa.TabIndex = 8;
        this.l_label_alkaa.Text = "alkaa";
        this.l_label_alkaa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // l_label_nimi
        // 
        this.l_label_nimi.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.l_label_nimi.Location = new System.Drawing.Point(548, 5);
        this.l_label_nimi.Name = "l_label_nimi";
        this.l_label_nimi.Size = new System.Drawing.Size(106, 20);
        this.l_label_nimi.TabIndex = 7;
        this.l_label_nimi.Text = "nimi";
        this.l_label_nimi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // l_date_paattyy
        // 
        this.l_date_paattyy.Location = new System.Drawing.Point(312, 58);
        this.l_date_paattyy.Name = "l_date_paattyy";
        this.l_date_paattyy.Size = new System.Drawing.Size(230, 20);
        this.l_date_paattyy.TabIndex = 6;
        // 
        // l_date_alkaa
        // 
        this.l_date_alkaa.Location = new System.Drawing.Point(312, 32);
        this.l_date_alkaa.Name = "l_date_alkaa";
        this.l_date_alkaa.Size = new System.Drawing.Size(230, 20);
        this.l_date_alkaa.TabIndex = 5;
        // 
        // l_text_nimi
        // 
        this.l_text_nimi.Location = new System.Drawing.Point(312, 6);
        this.l_text_nimi.Name = "l_text_nimi";
        this.l_text_nimi.Size = new System.Drawing.Size(230, 20);
        this.l_text_nimi.TabIndex = 4;
        // 
        // l_button_tallenna
        // 
        this.l_button_tallenna.BackColor = System.Drawing.Color.Lime;
        this.l_button_tallenna.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.l_button_tallenna.Location = new System.Drawing.Point(198, 120);
        this.l_button_tallenna.Name = "l_button_tallenna";
        this.l_button_tallenna.Size = new System.Drawing.Size(75, 23);
        this.l_button_tallenna.TabIndex = 3;
        this.l_button_tallenna.Text = "tallenna";
        this.l_button_tallenna.UseVisualStyleBackColor = false;
        this.l_button_tallenna.Click += new System.EventHandler(this.L_button_tallennaClick);
        // 
        // l_button_poista
        // 
        this.l_button_poista.BackColor = System.Drawing.Color.Red;
        this.l_button_poista.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.l_button_poista.Location = new System.Drawing.Point(117, 120);
        this.l_button_poista.Name = "l_button_poista";
        this.l_button_poista.Size = new System.Drawing.Size(75, 23);
        this.l_button_poista.TabIndex = 2;
        this.l_button_poista.Text = "poista";
        this.l_button_poista.UseVisualStyleBackColor = false;
        this.l_button_poista.Click += new System.EventHandler(this.L_button_poistaClick);
        // 
        // l_button_lisaa
        // 
        this.l_button_lisaa.BackColor = System.Drawing.Color.RoyalBlue;
        this.l_button_lisaa.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.l_button_lisaa.Location = new System.Drawing.Point(6, 120);
        this.l_button_lisaa.Name = "l_button_lisaa";
        this.l_button_lisaa.Size = new System.Drawing.Size(105, 23);
        this.l_button_lisaa.TabIndex = 1;
        this.l_button_lisaa.Text = "lisaa uusi";
        this.l_button_lisaa.UseVisualStyleBackColor = false;
        this.l_button_lisaa.Click += new System.EventHandler(this.L_button_lisaaClick);
        // 
        // l_list_listat
        // 
        this.l_list_listat.FormattingEnabled = true;
        this.l_list_listat.Location = new System.Drawing.Point(6, 6);
        this.l_list_listat.Name = "l_list_listat";
        this.l_list_listat.Size = new System.Drawing.Size(300, 108);
        this.l_list_listat.TabIndex = 0;
        this.l_list_listat.SelectedIndexChanged += new System.EventHandler(this.L_list_listatSelectedIndexChanged);
        // 
        // tab_vaihtoehdot
        // 
        this.tab_vaihtoehdot.BackColor = System.Drawing.SystemColors.Control;
        this.tab_vaihtoehdot.Controls.Add(this.v_group_rajaus);
        this.tab_vaihtoehdot.Controls.Add(this.v_combo_ryhma);
        this.tab_vaihtoehdot.Controls.Add(this.v_label_ryhma);
        this.tab_vaihtoehdot.Controls.Add(this.v_label_ryhma_ohje);
        this.tab_vaihtoehdot.Controls.Add(this.v_check_lukittu);
        this.tab_vaihtoehdot.Controls.Add(this.v_button_sulje);
        this.tab_vaihtoehdot.Controls.Add(this.v_label_ohje);
        this.tab_vaihtoehdot.Controls.Add(this.v_check_su);
        this.tab_vaihtoehdot.Controls.Add(this.v_check_la);
        this.tab_vaihtoehdot.Controls.Add(this.v_check_pe);
        this.tab_vaihtoehdot.Controls.Add(this.v_check_to);
        this.tab_vaihtoehdot.Controls.Add(this.v_check_ke);
        this.tab_vaihtoehdot.Controls.Add(this.v_check_ti);
        this.tab_vaihtoehdot.Controls.Add(this.v_check_ma);
        this.tab_vaihtoehdot.Controls.Add(this.v_check_nettivaraus);
        this.tab_vaihtoehdot.Controls.Add(this.v_label_viiva7);
        this.tab_vaihtoehdot.Controls.Add(this.v_label_viiva6);
        this.tab_vaihtoehdot.Controls.Add(this.v_label_viiva5);
        this.tab_vaihtoehdot.Controls.Add(this.v_label_viiva4);
        this.tab_vaihtoehdot.Controls.Add(this.v_label_viiva3);
        this.tab_vaihtoehdot.Controls.Add(this.v_label_viiva2);
        this.tab_vaihtoehdot.Controls.Add(this.v_label_viiva1);
        this.tab_vaihtoehdot.Controls.Add(this.v_label_su);
        this.tab_vaihtoehdot.Controls.Add(this.v_label_la);
        this.tab_vaihtoehdot.Controls.Add(this.v_label_pe);
        this.tab_vaihtoehdot.Controls.Add(this.v_label_to);
        this.tab_vaihtoehdot.Controls.Add(this.v_label_ke);
        this.tab_vaihtoehdot.Controls.Add(this.v_label_ti);
        this.tab_vaihtoehdot.Controls.Add(this.v_label_ma);
        this.tab_vaihtoehdot.Controls.Add(this.v_combo_ma_loppuu);
        this.tab_vaihtoehdot.Controls.Add(this.v_combo_ma_alkaa);
        this.tab_vaihtoehdot.Controls.Add(this.v_combo_ti_loppuu);
        this.tab_vaihtoehdot.Controls.Add(this.v_combo_ti_alkaa);
        this.tab_vaihtoehdot.Controls.Add(this.v_combo_ke_loppuu);
        this.tab_vaihtoehdot.Controls.Add(this.v_combo_ke_alkaa);
        this.tab_vaihtoehdot.Controls.Add(this.v_combo_to_loppuu);
        this.tab_vaihtoehdot.Controls.Add(this.v_combo_to_alkaa);
        this.tab_vaihtoehdot.Controls.Add(this.v_combo_pe_loppuu);
        this.tab_vaihtoehdot.Controls.Add(this.v_combo_pe_alkaa);
        this.tab_vaihtoehdot.Controls.Add(this.v_combo_la_loppuu);
        this.tab_vaihtoehdot.Controls.Add(this.v_combo_la_alkaa);
        this.tab_vaihtoehdot.Controls.Add(this.v_combo_su_loppuu);
        this.tab_vaihtoehdot.Controls.Add(this.v_combo_su_alkaa);
        this.tab_vaihtoehdot.Controls.Add(this.v_label_nimi);
        this.tab_vaihtoehdot.Controls.Add(this.v_text_nimi);
        this.tab_vaihtoehdot.Controls.Add(this.v_button_tallenna);
        this.tab_vaihtoehdot.Controls.Add(this.v_button_poista);
        this.tab_vaihtoehdot.Controls.Add(this.v_button_lisaa);
        this.tab_vaihtoehdot.Controls.Add(this.v_list_vaihtoehdot);
        this.tab_vaihtoehdot.Location = new System.Drawing.Point(4, 22);
        this.tab_vaihtoehdot.Name = "tab_vaihtoehdot";
        this.tab_vaihtoehdot.Padding = new System.Windows.Forms.Padding(3);
        this.tab_vaihtoehdot.Size = new System.Drawing.Size(668, 455);
        this.tab_vaihtoehdot.TabIndex = 2;
        this.tab_vaihtoehdot.Text = "vaihtoehdot";
        // 
        // v_group_rajaus
        // 
        this.v_group_rajaus.Controls.Add(this.v_text_haku);
        this.v_group_rajaus.Controls.Add(this.v_button_hae);
        this.v_group_rajaus.Controls.Add(this.v_combo_ryhmat);
        this.v_group_rajaus.Location = new System.Drawing.Point(6, 5);
        this.v_group_rajaus.Name = "v_group_rajaus";
        this.v_group_rajaus.Size = new System.Drawing.Size(300, 69);
        this.v_group_rajaus.TabIndex = 51;
        this.v_group_rajaus.TabStop = false;
        this.v_group_rajaus.Text = "Rajaus";
        // 
        // v_text_haku
        // 
        this.v_text_haku.Location = new System.Drawing.Point(6, 18);
        this.v_text_haku.Name = "v_text_haku";
        this.v_text_haku.Size = new System.Drawing.Size(225, 20);
        this.v_text_haku.TabIndex = 49;
        // 
        // v_button_hae
        // 
        this.v_button_hae.Location = new System.Drawing.Point(237, 17);
        this.v_button_hae.Name = "v_button_hae";
        this.v_button_hae.Size = new System.Drawing.Size(57, 23);
        this.v_button_hae.TabIndex = 50;
        this.v_button_hae.Text = "button1";
        this.v_button_hae.UseVisualStyleBackColor = true;
        this.v_button_hae.Click += new System.EventHandler(this.V_button_haeClick);
        // 
        // v_combo_ryhmat
        // 
        this.v_combo_ryhmat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.v_combo_ryhmat.FormattingEnabled = true;
        this.v_combo_ryhmat.Location = new System.Drawing.Point(6, 43);
        this.v_combo_ryhmat.Name = "v_combo_ryhmat";
        this.v_combo_ryhmat.Size = new System.Drawing.Size(288, 21);
        this.v_combo_ryhmat.TabIndex = 48;
        this.v_combo_ryhmat.SelectedIndexChanged += new System.EventHandler(this.V_combo_ryhmatSelectedIndexChanged);
        // 
        // v_combo_ryhma
        // 
        this.v_combo_ryhma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.v_combo_ryhma.FormattingEnabled = true;
        this.v_combo_ryhma.Location = new System.Drawing.Point(185, 425);
        this.v_combo_ryhma.Name = "v_combo_ryhma";
        this.v_combo_ryhma.Size = new System.Drawing.Size(209, 21);
        this.v_combo_ryhma.TabIndex = 47;
        // 
        // v_label_ryhma
        // 
        this.v_label_ryhma.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_label_ryhma.Location = new System.Drawing.Point(6, 423);
        this.v_label_ryhma.Name = "v_label_ryhma";
        this.v_label_ryhma.Size = new System.Drawing.Size(173, 23);
        this.v_label_ryhma.TabIndex = 46;
        this.v_label_ryhma.Text = "v_label_ryhma";
        this.v_label_ryhma.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // v_label_ryhma_ohje
        // 
        this.v_label_ryhma_ohje.Location = new System.Drawing.Point(6, 400);
        this.v_label_ryhma_ohje.Name = "v_label_ryhma_ohje";
        this.v_label_ryhma_ohje.Size = new System.Drawing.Size(554, 23);
        this.v_label_ryhma_ohje.TabIndex = 45;
        this.v_label_ryhma_ohje.Text = "v_label_ryhma_ohje";
        this.v_label_ryhma_ohje.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // v_check_lukittu
        // 
        this.v_check_lukittu.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_check_lukittu.Location = new System.Drawing.Point(312, 157);
        this.v_check_lukittu.Name = "v_check_lukittu";
        this.v_check_lukittu.Size = new System.Drawing.Size(344, 18);
        this.v_check_lukittu.TabIndex = 44;
        this.v_check_lukittu.Text = "lukitse";
        this.v_check_lukittu.UseVisualStyleBackColor = true;
        // 
        // v_button_sulje
        // 
        this.v_button_sulje.BackColor = System.Drawing.Color.RoyalBlue;
        this.v_button_sulje.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_button_sulje.Location = new System.Drawing.Point(581, 421);
        this.v_button_sulje.Name = "v_button_sulje";
        this.v_button_sulje.Size = new System.Drawing.Size(81, 28);
        this.v_button_sulje.TabIndex = 43;
        this.v_button_sulje.Text = "sulje";
        this.v_button_sulje.UseVisualStyleBackColor = false;
        this.v_button_sulje.Click += new System.EventHandler(this.Button_suljeClick);
        // 
        // v_label_ohje
        // 
        this.v_label_ohje.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_label_ohje.Location = new System.Drawing.Point(312, 9);
        this.v_label_ohje.Name = "v_label_ohje";
        this.v_label_ohje.Size = new System.Drawing.Size(344, 90);
        this.v_label_ohje.TabIndex = 42;
        this.v_label_ohje.Text = "Ohjeteksti kielitiedostosta";
        this.v_label_ohje.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // v_check_su
        // 
        this.v_check_su.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_check_su.Location = new System.Drawing.Point(312, 374);
        this.v_check_su.Name = "v_check_su";
        this.v_check_su.Size = new System.Drawing.Size(119, 20);
        this.v_check_su.TabIndex = 41;
        this.v_check_su.Text = "checkBox7";
        this.v_check_su.UseVisualStyleBackColor = true;
        this.v_check_su.CheckedChanged += new System.EventHandler(this.V_check_suCheckedChanged);
        // 
        // v_check_la
        // 
        this.v_check_la.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_check_la.Location = new System.Drawing.Point(312, 347);
        this.v_check_la.Name = "v_check_la";
        this.v_check_la.Size = new System.Drawing.Size(119, 20);
        this.v_check_la.TabIndex = 40;
        this.v_check_la.Text = "checkBox6";
        this.v_check_la.UseVisualStyleBackColor = true;
        this.v_check_la.CheckedChanged += new System.EventHandler(this.V_check_laCheckedChanged);
        // 
        // v_check_pe
        // 
        this.v_check_pe.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_check_pe.Location = new System.Drawing.Point(312, 320);
        this.v_check_pe.Name = "v_check_pe";
        this.v_check_pe.Size = new System.Drawing.Size(119, 20);
        this.v_check_pe.TabIndex = 39;
        this.v_check_pe.Text = "checkBox5";
        this.v_check_pe.UseVisualStyleBackColor = true;
        this.v_check_pe.CheckedChanged += new System.EventHandler(this.V_check_peCheckedChanged);
        // 
        // v_check_to
        // 
        this.v_check_to.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_check_to.Location = new System.Drawing.Point(312, 293);
        this.v_check_to.Name = "v_check_to";
        this.v_check_to.Size = new System.Drawing.Size(119, 20);
        this.v_check_to.TabIndex = 38;
        this.v_check_to.Text = "checkBox4";
        this.v_check_to.UseVisualStyleBackColor = true;
        this.v_check_to.CheckedChanged += new System.EventHandler(this.V_check_toCheckedChanged);
        // 
        // v_check_ke
        // 
        this.v_check_ke.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_check_ke.Location = new System.Drawing.Point(312, 266);
        this.v_check_ke.Name = "v_check_ke";
        this.v_check_ke.Size = new System.Drawing.Size(119, 20);
        this.v_check_ke.TabIndex = 37;
        this.v_check_ke.Text = "checkBox3";
        this.v_check_ke.UseVisualStyleBackColor = true;
        this.v_check_ke.CheckedChanged += new System.EventHandler(this.V_check_keCheckedChanged);
        // 
        // v_check_ti
        // 
        this.v_check_ti.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_check_ti.Location = new System.Drawing.Point(312, 239);
        this.v_check_ti.Name = "v_check_ti";
        this.v_check_ti.Size = new System.Drawing.Size(119, 20);
        this.v_check_ti.TabIndex = 36;
        this.v_check_ti.Text = "checkBox2";
        this.v_check_ti.UseVisualStyleBackColor = true;
        this.v_check_ti.CheckedChanged += new System.EventHandler(this.V_check_tiCheckedChanged);
        // 
        // v_check_ma
        // 
        this.v_check_ma.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_check_ma.Location = new System.Drawing.Point(312, 212);
        this.v_check_ma.Name = "v_check_ma";
        this.v_check_ma.Size = new System.Drawing.Size(119, 20);
        this.v_check_ma.TabIndex = 35;
        this.v_check_ma.Text = "checkBox1";
        this.v_check_ma.UseVisualStyleBackColor = true;
        this.v_check_ma.CheckedChanged += new System.EventHandler(this.V_check_maCheckedChanged);
        // 
        // v_check_nettivaraus
        // 
        this.v_check_nettivaraus.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_check_nettivaraus.Location = new System.Drawing.Point(312, 133);
        this.v_check_nettivaraus.Name = "v_check_nettivaraus";
        this.v_check_nettivaraus.Size = new System.Drawing.Size(344, 18);
        this.v_check_nettivaraus.TabIndex = 34;
        this.v_check_nettivaraus.Text = "nettivaraus";
        this.v_check_nettivaraus.UseVisualStyleBackColor = true;
        // 
        // v_label_viiva7
        // 
        this.v_label_viiva7.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_label_viiva7.Location = new System.Drawing.Point(133, 373);
        this.v_label_viiva7.Name = "v_label_viiva7";
        this.v_label_viiva7.Size = new System.Drawing.Size(46, 20);
        this.v_label_viiva7.TabIndex = 33;
        this.v_label_viiva7.Text = "-";
        this.v_label_viiva7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // v_label_viiva6
        // 
        this.v_label_viiva6.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_label_viiva6.Location = new System.Drawing.Point(133, 346);
        this.v_label_viiva6.Name = "v_label_viiva6";
        this.v_label_viiva6.Size = new System.Drawing.Size(46, 20);
        this.v_label_viiva6.TabIndex = 32;
        this.v_label_viiva6.Text = "-";
        this.v_label_viiva6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // v_label_viiva5
        // 
        this.v_label_viiva5.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_label_viiva5.Location = new System.Drawing.Point(133, 319);
        this.v_label_viiva5.Name = "v_label_viiva5";
        this.v_label_viiva5.Size = new System.Drawing.Size(46, 20);
        this.v_label_viiva5.TabIndex = 31;
        this.v_label_viiva5.Text = "-";
        this.v_label_viiva5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // v_label_viiva4
        // 
        this.v_label_viiva4.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_label_viiva4.Location = new System.Drawing.Point(133, 292);
        this.v_label_viiva4.Name = "v_label_viiva4";
        this.v_label_viiva4.Size = new System.Drawing.Size(46, 20);
        this.v_label_viiva4.TabIndex = 30;
        this.v_label_viiva4.Text = "-";
        this.v_label_viiva4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // v_label_viiva3
        // 
        this.v_label_viiva3.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_label_viiva3.Location = new System.Drawing.Point(133, 265);
        this.v_label_viiva3.Name = "v_label_viiva3";
        this.v_label_viiva3.Size = new System.Drawing.Size(46, 20);
        this.v_label_viiva3.TabIndex = 29;
        this.v_label_viiva3.Text = "-";
        this.v_label_viiva3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // v_label_viiva2
        // 
        this.v_label_viiva2.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_label_viiva2.Location = new System.Drawing.Point(133, 238);
        this.v_label_viiva2.Name = "v_label_viiva2";
        this.v_label_viiva2.Size = new System.Drawing.Size(46, 20);
        this.v_label_viiva2.TabIndex = 28;
        this.v_label_viiva2.Text = "-";
        this.v_label_viiva2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // v_label_viiva1
        // 
        this.v_label_viiva1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_label_viiva1.Location = new System.Drawing.Point(133, 211);
        this.v_label_viiva1.Name = "v_label_viiva1";
        this.v_label_viiva1.Size = new System.Drawing.Size(46, 20);
        this.v_label_viiva1.TabIndex = 27;
        this.v_label_viiva1.Text = "-";
        this.v_label_viiva1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
        // 
        // v_label_su
        // 
        this.v_label_su.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_label_su.Location = new System.Drawing.Point(437, 374);
        this.v_label_su.Name = "v_label_su";
        this.v_label_su.Size = new System.Drawing.Size(160, 20);
        this.v_label_su.TabIndex = 26;
        this.v_label_su.Text = "su";
        this.v_label_su.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // v_label_la
        // 
        this.v_label_la.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_label_la.Location = new System.Drawing.Point(437, 346);
        this.v_label_la.Name = "v_label_la";
        this.v_label_la.Size = new System.Drawing.Size(160, 20);
        this.v_label_la.TabIndex = 25;
        this.v_label_la.Text = "la";
        this.v_label_la.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // v_label_pe
        // 
        this.v_label_pe.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_label_pe.Location = new System.Drawing.Point(437, 319);
        this.v_label_pe.Name = "v_label_pe";
        this.v_label_pe.Size = new System.Drawing.Size(160, 20);
        this.v_label_pe.TabIndex = 24;
        this.v_label_pe.Text = "pe";
        this.v_label_pe.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // v_label_to
        // 
        this.v_label_to.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_label_to.Location = new System.Drawing.Point(437, 292);
        this.v_label_to.Name = "v_label_to";
        this.v_label_to.Size = new System.Drawing.Size(160, 20);
        this.v_label_to.TabIndex = 23;
        this.v_label_to.Text = "to";
        this.v_label_to.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // v_label_ke
        // 
        this.v_label_ke.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_label_ke.Location = new System.Drawing.Point(437, 265);
        this.v_label_ke.Name = "v_label_ke";
        this.v_label_ke.Size = new System.Drawing.Size(160, 20);
        this.v_label_ke.TabIndex = 22;
        this.v_label_ke.Text = "ke";
        this.v_label_ke.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // v_label_ti
        // 
        this.v_label_ti.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_label_ti.Location = new System.Drawing.Point(437, 238);
        this.v_label_ti.Name = "v_label_ti";
        this.v_label_ti.Size = new System.Drawing.Size(160, 20);
        this.v_label_ti.TabIndex = 21;
        this.v_label_ti.Text = "ti";
        this.v_label_ti.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // v_label_ma
        // 
        this.v_label_ma.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_label_ma.Location = new System.Drawing.Point(437, 211);
        this.v_label_ma.Name = "v_label_ma";
        this.v_label_ma.Size = new System.Drawing.Size(160, 20);
        this.v_label_ma.TabIndex = 20;
        this.v_label_ma.Text = "ma";
        this.v_label_ma.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // v_combo_ma_loppuu
        // 
        this.v_combo_ma_loppuu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.v_combo_ma_loppuu.FormattingEnabled = true;
        this.v_combo_ma_loppuu.Location = new System.Drawing.Point(185, 212);
        this.v_combo_ma_loppuu.Name = "v_combo_ma_loppuu";
        this.v_combo_ma_loppuu.Size = new System.Drawing.Size(121, 21);
        this.v_combo_ma_loppuu.TabIndex = 19;
        // 
        // v_combo_ma_alkaa
        // 
        this.v_combo_ma_alkaa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.v_combo_ma_alkaa.FormattingEnabled = true;
        this.v_combo_ma_alkaa.Location = new System.Drawing.Point(6, 212);
        this.v_combo_ma_alkaa.Name = "v_combo_ma_alkaa";
        this.v_combo_ma_alkaa.Size = new System.Drawing.Size(121, 21);
        this.v_combo_ma_alkaa.TabIndex = 18;
        // 
        // v_combo_ti_loppuu
        // 
        this.v_combo_ti_loppuu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.v_combo_ti_loppuu.FormattingEnabled = true;
        this.v_combo_ti_loppuu.Location = new System.Drawing.Point(185, 239);
        this.v_combo_ti_loppuu.Name = "v_combo_ti_loppuu";
        this.v_combo_ti_loppuu.Size = new System.Drawing.Size(121, 21);
        this.v_combo_ti_loppuu.TabIndex = 17;
        // 
        // v_combo_ti_alkaa
        // 
        this.v_combo_ti_alkaa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.v_combo_ti_alkaa.FormattingEnabled = true;
        this.v_combo_ti_alkaa.Location = new System.Drawing.Point(6, 239);
        this.v_combo_ti_alkaa.Name = "v_combo_ti_alkaa";
        this.v_combo_ti_alkaa.Size = new System.Drawing.Size(121, 21);
        this.v_combo_ti_alkaa.TabIndex = 16;
        // 
        // v_combo_ke_loppuu
        // 
        this.v_combo_ke_loppuu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.v_combo_ke_loppuu.FormattingEnabled = true;
        this.v_combo_ke_loppuu.Location = new System.Drawing.Point(185, 266);
        this.v_combo_ke_loppuu.Name = "v_combo_ke_loppuu";
        this.v_combo_ke_loppuu.Size = new System.Drawing.Size(121, 21);
        this.v_combo_ke_loppuu.TabIndex = 15;
        // 
        // v_combo_ke_alkaa
        // 
        this.v_combo_ke_alkaa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.v_combo_ke_alkaa.FormattingEnabled = true;
        this.v_combo_ke_alkaa.Location = new System.Drawing.Point(6, 266);
        this.v_combo_ke_alkaa.Name = "v_combo_ke_alkaa";
        this.v_combo_ke_alkaa.Size = new System.Drawing.Size(121, 21);
        this.v_combo_ke_alkaa.TabIndex = 14;
        // 
        // v_combo_to_loppuu
        // 
        this.v_combo_to_loppuu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.v_combo_to_loppuu.FormattingEnabled = true;
        this.v_combo_to_loppuu.Location = new System.Drawing.Point(185, 293);
        this.v_combo_to_loppuu.Name = "v_combo_to_loppuu";
        this.v_combo_to_loppuu.Size = new System.Drawing.Size(121, 21);
        this.v_combo_to_loppuu.TabIndex = 13;
        // 
        // v_combo_to_alkaa
        // 
        this.v_combo_to_alkaa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.v_combo_to_alkaa.FormattingEnabled = true;
        this.v_combo_to_alkaa.Location = new System.Drawing.Point(6, 293);
        this.v_combo_to_alkaa.Name = "v_combo_to_alkaa";
        this.v_combo_to_alkaa.Size = new System.Drawing.Size(121, 21);
        this.v_combo_to_alkaa.TabIndex = 12;
        // 
        // v_combo_pe_loppuu
        // 
        this.v_combo_pe_loppuu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.v_combo_pe_loppuu.FormattingEnabled = true;
        this.v_combo_pe_loppuu.Location = new System.Drawing.Point(185, 320);
        this.v_combo_pe_loppuu.Name = "v_combo_pe_loppuu";
        this.v_combo_pe_loppuu.Size = new System.Drawing.Size(121, 21);
        this.v_combo_pe_loppuu.TabIndex = 11;
        // 
        // v_combo_pe_alkaa
        // 
        this.v_combo_pe_alkaa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.v_combo_pe_alkaa.FormattingEnabled = true;
        this.v_combo_pe_alkaa.Location = new System.Drawing.Point(6, 320);
        this.v_combo_pe_alkaa.Name = "v_combo_pe_alkaa";
        this.v_combo_pe_alkaa.Size = new System.Drawing.Size(121, 21);
        this.v_combo_pe_alkaa.TabIndex = 10;
        // 
        // v_combo_la_loppuu
        // 
        this.v_combo_la_loppuu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.v_combo_la_loppuu.FormattingEnabled = true;
        this.v_combo_la_loppuu.Location = new System.Drawing.Point(185, 347);
        this.v_combo_la_loppuu.Name = "v_combo_la_loppuu";
        this.v_combo_la_loppuu.Size = new System.Drawing.Size(121, 21);
        this.v_combo_la_loppuu.TabIndex = 9;
        // 
        // v_combo_la_alkaa
        // 
        this.v_combo_la_alkaa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.v_combo_la_alkaa.FormattingEnabled = true;
        this.v_combo_la_alkaa.Location = new System.Drawing.Point(6, 347);
        this.v_combo_la_alkaa.Name = "v_combo_la_alkaa";
        this.v_combo_la_alkaa.Size = new System.Drawing.Size(121, 21);
        this.v_combo_la_alkaa.TabIndex = 8;
        // 
        // v_combo_su_loppuu
        // 
        this.v_combo_su_loppuu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.v_combo_su_loppuu.FormattingEnabled = true;
        this.v_combo_su_loppuu.Location = new System.Drawing.Point(185, 374);
        this.v_combo_su_loppuu.Name = "v_combo_su_loppuu";
        this.v_combo_su_loppuu.Size = new System.Drawing.Size(121, 21);
        this.v_combo_su_loppuu.TabIndex = 7;
        // 
        // v_combo_su_alkaa
        // 
        this.v_combo_su_alkaa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.v_combo_su_alkaa.FormattingEnabled = true;
        this.v_combo_su_alkaa.Location = new System.Drawing.Point(6, 374);
        this.v_combo_su_alkaa.Name = "v_combo_su_alkaa";
        this.v_combo_su_alkaa.Size = new System.Drawing.Size(121, 21);
        this.v_combo_su_alkaa.TabIndex = 6;
        // 
        // v_label_nimi
        // 
        this.v_label_nimi.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_label_nimi.Location = new System.Drawing.Point(548, 106);
        this.v_label_nimi.Name = "v_label_nimi";
        this.v_label_nimi.Size = new System.Drawing.Size(108, 20);
        this.v_label_nimi.TabIndex = 5;
        this.v_label_nimi.Text = "nimi";
        this.v_label_nimi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // v_text_nimi
        // 
        this.v_text_nimi.Location = new System.Drawing.Point(312, 107);
        this.v_text_nimi.Name = "v_text_nimi";
        this.v_text_nimi.Size = new System.Drawing.Size(230, 20);
        this.v_text_nimi.TabIndex = 4;
        // 
        // v_button_tallenna
        // 
        this.v_button_tallenna.BackColor = System.Drawing.Color.Lime;
        this.v_button_tallenna.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_button_tallenna.Location = new System.Drawing.Point(198, 181);
        this.v_button_tallenna.Name = "v_button_tallenna";
        this.v_button_tallenna.Size = new System.Drawing.Size(75, 23);
        this.v_button_tallenna.TabIndex = 3;
        this.v_button_tallenna.Text = "tallenna";
        this.v_button_tallenna.UseVisualStyleBackColor = false;
        this.v_button_tallenna.Click += new System.EventHandler(this.V_button_tallennaClick);
        // 
        // v_button_poista
        // 
        this.v_button_poista.BackColor = System.Drawing.Color.Red;
        this.v_button_poista.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_button_poista.Location = new System.Drawing.Point(117, 181);
        this.v_button_poista.Name = "v_button_poista";
        this.v_button_poista.Size = new System.Drawing.Size(75, 23);
        this.v_button_poista.TabIndex = 2;
        this.v_button_poista.Text = "poista";
        this.v_button_poista.UseVisualStyleBackColor = false;
        this.v_button_poista.Click += new System.EventHandler(this.V_button_poistaClick);
        // 
        // v_button_lisaa
        // 
        this.v_button_lisaa.BackColor = System.Drawing.Color.RoyalBlue;
        this.v_button_lisaa.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.v_button_lisaa.Location = new System.Drawing.Point(6, 181);
        this.v_button_lisaa.Name = "v_button_lisaa";
        this.v_button_lisaa.Size = new System.Drawing.Size(105, 23);
        this.v_button_lisaa.TabIndex = 1;
        this.v_button_lisaa.Text = "lisaa uusi";
        this.v_button_lisaa.UseVisualStyleBackColor = false;
        this.v_button_lisaa.Click += new System.EventHandler(this.V_button_lisaaClick);
        // 
        // v_list_vaihtoehdot
        // 
        this.v_list_vaihtoehdot.FormattingEnabled = true;
        this.v_list_vaihtoehdot.Location = new System.Drawing.Point(6, 80);
        this.v_list_vaihtoehdot.Name = "v_list_vaihtoehdot";
        this.v_list_vaihtoehdot.Size = new System.Drawing.Size(300, 95);
        this.v_list_vaihtoehdot.TabIndex = 0;
        this.v_list_vaihtoehdot.SelectedIndexChanged += new System.EventHandler(this.V_list_vaihtoehdotSelectedIndexChanged);
        // 
        // statusStrip1
        // 
        this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
        this.toolStripStatusLabel1});
        this.statusStrip1.Location = new System.Drawing.Point(0, 490);
        this.statusStrip1.Name = "statusStrip1";
        this.statusStrip1.Size = new System.Drawing.Size(693, 22);
        this.statusStrip1.TabIndex = 3;
        this.statusStrip1.Text = "statusStrip1";
        // 
        // toolStripStatusLabel1
        // 
        this.toolStripStatusLabel1.Name = "toolStripStatusLabel1";
        this.toolStripStatusLabel1.Size = new System.Drawing.Size(0, 17);
        // 
        // pictureBox1
        // 
        this.pictureBox1.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox1.Image")));
        this.pictureBox1.InitialImage = ((System.Drawing.Image)(resources.GetObject("pictureBox1.InitialImage")));
        this.pictureBox1.Location = new System.Drawing.Point(661, 2);
        this.pictureBox1.Name = "pictureBox1";
        this.pictureBox1.Size = new System.Drawing.Size(20, 20);
        this.pictureBox1.TabIndex = 109;
        this.pictureBox1.TabStop = false;
        this.pictureBox1.Click += new System.EventHandler(this.PictureBox1Click);
        // 
        // WorkGroupForm
        // 
        this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.ClientSize = new System.Drawing.Size(693, 512);
        this.Controls.Add(this.pictureBox1);
        this.Controls.Add(this.statusStrip1);
        this.Controls.Add(this.tabControl1);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
        this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.Name = "Tyoryhmalomake";
        this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
        this.Text = "Tyoryhmalomake";
        this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.TyoryhmalomakeFormClosing);
        this.tabControl1.ResumeLayout(false);
        this.tab_ryhmat.ResumeLayout(false);
        this.tab_ryhmat.PerformLayout();
        ((System.ComponentModel.ISupportInitialize)(this.r_numero)).EndInit();
        this.tab_listat.ResumeLayout(false);
        this.tab_listat.PerformLayout();
        this.tab_vaihtoehdot.ResumeLayout(false);
        this.tab_vaihtoehdot.PerformLayout();
        this.v_group_rajaus.ResumeLayout(false);
        this.v_group_rajaus.PerformLayout();
        this.statusStrip1.ResumeLayout(false);
        this.statusStrip1.PerformLayout();
        ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
        this.ResumeLayout(false);
        this.PerformLayout();
    }
}
