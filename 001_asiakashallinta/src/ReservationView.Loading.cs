/*
 * Builds and refreshes a booking grid control: it fills the staff picker according to the user's
 * permission level, sets every label, tooltip and menu text from the current language, and loads a
 * DataTable of bookings into the grid. The constructor and RefreshView run the same sequence:
 * InitializeComponent, paivitaTekstit, grid colours and font from Settings, landscape or week
 * setup, RefreshStaffList, then the context menu and the date label. RefreshView also calls
 * VapautaKaikki first and keeps the chosen date across the rebuild. In week view
 * LoadReservationsGrid reads the staff picker, so RefreshStaffList has to run before bookings are
 * loaded.
 */
using System;
using System.Data;
using System.Windows.Forms;
using System.Collections.Generic;
using System.Diagnostics;
using MySql.Data.MySqlClient;
using log4net;
using System.Data.SqlClient;
using System.Drawing;
using System.Drawing.Printing;

using asiakashallinta;
    public partial class ReservationView : UserControl
    {
        /// <summary>
        /// Set to true in the constructor; RefreshView does not reset it.
        /// </summary>
        public bool UpdatesEnabled;
        /// <summary>
        /// Starts as true in the constructor.
        /// </summary>
        private bool paivitaSolunKoko;
		/// <summary>
		/// Starts as today's date in the constructor.
		/// </summary>
		private DateTime poissaoloPaiva;
		
		/// <summary>
        /// Päivitetään työntekijät comboboxiin.
        /// </summary>
        public void RefreshStaffList()
        {
            // The selected position is kept so that the rebuilt list can select the same slot
            // again. With no selection (-1) the first entry is used instead.
            int indeksi = comboBox_Asiakaspalvelija.SelectedIndex; //talletetaan suoritettaessa lomake uudelleen
            if (indeksi < 0)
            {
                indeksi = 0;
            }
            comboBox_Asiakaspalvelija.Items.Clear();
            // The permission level sets what goes in the list. Level 2 adds every employee of this
            // office who is not deleted. Level 1 adds only the logged-in employee, and only if
            // that employee belongs to this office. Any other level leaves the list empty.
            if (Kayttooikeudet.AjanvarauksenTarkastelu(0) == 2)//varaus näkyy faktassa
            {
                foreach (Tyontekija tekija in ServiceFactory.GetEmployees())
                {
                    // Only a Poistettu value of exactly 1 counts as deleted. The office match uses
                    // the toimipiste field, so that field must already be set.
                    if ((tekija.Poistettu != 1) //Tekijä ei ole poistettu
                        && (toimipiste == tekija.Toimipiste_id))
                    {
                        comboBox_Asiakaspalvelija.Items.Add(tekija);
                    }
                }
            }
            else if (Kayttooikeudet.AjanvarauksenTarkastelu(0) == 1 &&
                ServiceFactory.KirjautunutTyontekija != null && ServiceFactory.KirjautunutTyontekija.Toimipiste_id == toimipiste)//näkee vain omat varaukset
            {
                comboBox_Asiakaspalvelija.Items.Add(ServiceFactory.KirjautunutTyontekija);
            }
            // If the list is empty, nothing is selected, and the combobox keeps the -1 index it
            // got from Clear.
            if (comboBox_Asiakaspalvelija.Items.Count > 0)
            {
                // The index is reset to the first entry rather than clamped to the last. For
                // example, a saved index 3 with only 2 entries left selects index 0.
                if (indeksi >= comboBox_Asiakaspalvelija.Items.Count)
                {
                    indeksi = 0;
                }
                comboBox_Asiakaspalvelija.SelectedIndex = indeksi;
            }
        }

        /// <summary>
        /// Ladataan kielen mukaan tarvittavat stringit, jotta kieltä voidaan vaihtaa vapaasti
        /// </summary>
        private void paivitaTekstit()
        {
            // The names start on Sunday, which matches DayOfWeek numbering (Sunday = 0), so a
            // day's enum value can index the array directly.
            string[] temp = {	Translator.Translate("Yleiset", "sunnuntai"),
							Translator.Translate("Yleiset", "maanantai"),
							Translator.Translate("Yleiset", "tiistai"),
							Translator.Translate("Yleiset", "keskiviikko"),
							Translator.Translate("Yleiset", "torstai"),
							Translator.Translate("Yleiset", "perjantai"),
							Translator.Translate("Yleiset", "lauantai")};
            // viikonpaivat is static, so every call replaces the day names for all ReservationView
            // instances at once.
            viikonpaivat = temp;
            // laitetaan muut tekstit paikoilleen
            label_asiakaspalvelija.Text = Translator.Translate("Varausnakyma", "label_asiakaspalvelija");
            label_aika.Text             = Translator.Translate("Varausnakyma", "label_aika");
            label_eiauki.Text           = Translator.Translate("Varausnakyma", "label_ei_auki");
            check_automaattivieritys.Text = Translator.Translate("Varausnakyma", "check_vieritys");
            nappula_paivita.Text        = Translator.Translate("Varausnakyma", "button_paivita");
            button_tulosta.Text         = Translator.Translate("Varausnakyma", "button_tulosta");
            // These two entries and the Vapaa entries below take their text straight from
            // Settings, without translation.
            valikko_muokattava1.Text    = Settings.Editable1;
            valikko_muokattava2.Text    = Settings.Editable2;

            //tooltipit
            toolTip1.SetToolTip(check_automaattivieritys, Translator.Translate("Varausnakyma", "tooltip_vieritys"));
            // päivämäärä / viikkonäkymä riippuu näkymistilasta
            if (!Settings.WeekView)
            {
                // Which texts are used depends on Settings.WeekView at the time of the call. After
                // the mode changes, this method has to run again, as RefreshView does.
                label_paivamaara.Text = Translator.Translate("Varausnakyma", "label_paivamaara");
                toolTip1.SetToolTip(dateTimePicker1, Translator.Translate("Varausnakyma", "tooltip_valitse_paiva"));
                toolTip1.SetToolTip(nappula_taakse, Translator.Translate("Varausnakyma", "tooltip_edellinen"));
                toolTip1.SetToolTip(nappula_eteen, Translator.Translate("Varausnakyma", "tooltip_seuraava"));
                button_nakyma.Text          = Translator.Translate("Varausnakyma", "button_viikkonakyma");
            }
            else
            {
                label_paivamaara.Text = Translator.Translate("Varausnakyma", "label_paivamaara_viikko");
                toolTip1.SetToolTip(dateTimePicker1, Translator.Translate("Varausnakyma", "tooltip_valitse_viikko"));
                toolTip1.SetToolTip(nappula_taakse, Translator.Translate("Varausnakyma", "tooltip_edellinen_viikko"));
                toolTip1.SetToolTip(nappula_eteen, Translator.Translate("Varausnakyma", "tooltip_seuraava_viikko"));
                button_nakyma.Text          = Translator.Translate("Varausnakyma", "button_paivanakyma");
            }

            toolTip1.SetToolTip(nappula_vaihda_nykyhetkeen, Translator.Translate("Varausnakyma", "tooltip_nykyhetki"));
            toolTip1.SetToolTip(nappula_paivita, Translator.Translate("Varausnakyma", "tooltip_paivita"));

            // varausvalikon tekstit
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_varaa_aika"))
            {
                // Same pattern for each menu entry: if the current language has no key for it, the
                // entry is hidden instead of showing fallback text. This method only ever sets
                // Visible to false, so an entry only reappears after InitializeComponent has built
                // a fresh menu.
                Varausvalikko_varaa_valittuihin.Visible = false;
            }
            else
            {
                Varausvalikko_varaa_valittuihin.Text = Translator.Translate("Varausnakyma", "valikko_varaa_aika");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_varaa_tauko"))
            {
                Varausvalikko_varaa_tauko.Visible = false;
            }
            else
            {
                Varausvalikko_varaa_tauko.Text = Translator.Translate("Varausnakyma", "valikko_varaa_tauko");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_varaa_ruokatauko"))
            {
                varausvalikko_varaa_ruokatauko.Visible = false;
            }
            else
            {
                varausvalikko_varaa_ruokatauko.Text = Translator.Translate("Varausnakyma", "valikko_varaa_ruokatauko");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_avaa_varaus"))
            {
                Varausvalikko_avaa.Visible = false;
            }
            else
            {
                Varausvalikko_avaa.Text = Translator.Translate("Varausnakyma", "valikko_avaa_varaus");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_poista_varaus"))
            {
                Varausvalikko_poista.Visible = false;
            }
            else
            {
                Varausvalikko_poista.Text = Translator.Translate("Varausnakyma", "valikko_poista_varaus");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_leikkaa"))
            {
                Varausvalikko_leikkaa.Visible = false;
            }
            else
            {
                Varausvalikko_leikkaa.Text = Translator.Translate("Varausnakyma", "valikko_leikkaa");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_liimaa"))
            {
                Varausvalikko_liimaa.Visible = false;
            }
            else
            {
                Varausvalikko_liimaa.Text = Translator.Translate("Varausnakyma", "valikko_liimaa");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_ei_saapunut"))
            {
                varausvalikko_eisaapunut.Visible = false;
            }
            else
            {
                varausvalikko_eisaapunut.Text = Translator.Translate("Varausnakyma", "valikko_ei_saapunut");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_vahvista_netti"))
            {
                varausvalikko_vahvistaNettivaraus.Visible = false;
            }
            else
            {
                varausvalikko_vahvistaNettivaraus.Text = Translator.Translate("Varausnakyma", "valikko_vahvista_netti");
            }

            // työntekijävalikon tekstit
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_luo_kaynti"))
            {
                luoKayntiToolStripMenuItem.Visible = false;
            }
            else
            {
                luoKayntiToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "valikko_luo_kaynti");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_laskuta_varaus"))
            {
                laskutaVarausToolStripMenuItem.Visible = false;
            }
            else
            {
                laskutaVarausToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "valikko_laskuta_varaus");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_merkitse_maksetuksi"))
            {
                merkitseMaksetuksiToolStripMenuItem.Visible = false;
            }
            else
            {
                merkitseMaksetuksiToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "valikko_merkitse_maksetuksi");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_tyovuorot"))
            {
                tyovuorotToolStripMenuItem.Visible = false;
            }
            else
            {
                tyovuorotToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "valikko_tyovuorot");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_lisamerkinnat"))
            {
                lisatiedotToolStripMenuItem.Visible = false;
            }
            else
            {
                lisatiedotToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "valikko_lisamerkinnat");
            }
            // This entry is also hidden when Settings.Piilota_tekija_toissa is set, whatever the
            // language contains.
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_tyovuoro_tekijalle_yksink") || Settings.Piilota_tekija_toissa)
            {
                asetaTyovuoroYksinkToolStripMenuItem.Visible = false;
            }
            else
            {
                asetaTyovuoroYksinkToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "valikko_tyovuoro_tekijalle_yksink");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_tyovuoro_tekijalle"))
            {
                asetaTyovuoroToolStripMenuItem.Visible = false;
            }
            else
            {
                asetaTyovuoroToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "valikko_tyovuoro_tekijalle");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_poista_lista_ryhma"))
            {
                poistaRyhmanListatToolStripMenuItem.Visible = false;
            }
            else
            {
                poistaRyhmanListatToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "valikko_poista_lista_ryhma");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_tyovuoro_ryhmalle"))
            {
                asetaRyhmaVuoroToolStripMenuItem.Visible = false;
                // The group picker is hidden together with its menu entry, because it has no use
                // without it.
                comboTyoryhmat.Visible = false;
            }
            else
            {
                asetaRyhmaVuoroToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "valikko_tyovuoro_ryhmalle");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_poista_lista_tekija"))
            {
                poistaTekijanListatToolStripMenuItem.Visible = false;
            }
            else
            {
                poistaTekijanListatToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "valikko_poista_lista_tekija");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_tvehto_tekijalle"))
            {
                asetaVaihtoehtoToolStripMenuItem.Visible = false;
            }
            else
            {
                asetaVaihtoehtoToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "valikko_tvehto_tekijalle");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_tvehto_ryhmalle"))
            {
                asetaVehtoRyhmalleToolStripMenuItem.Visible = false;
            }
            else
            {
                asetaVehtoRyhmalleToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "valikko_tvehto_ryhmalle");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_tvehto_kopio_tekijalle"))
            {
                kopioiVehtoTekijalleToolStripMenuItem.Visible = false;
            }
            else
            {
                kopioiVehtoTekijalleToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "valikko_tvehto_kopio_tekijalle");
            }
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_tvehto_kopio_ryhmalle"))
            {
                kopioiVehtoRyhmalleToolStripMenuItem.Visible = false;
            }
            else
            {
                kopioiVehtoRyhmalleToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "valikko_tvehto_kopio_ryhmalle");
            }
            // The alternative picker is hidden only when all four alternative entries lack a key.
            // If any one of them is available, the picker stays.
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_tvehto_tekijalle")
                && !Translator.ContainsLanguage("Varausnakyma", "valikko_tvehto_ryhmalle")
                && !Translator.ContainsLanguage("Varausnakyma", "valikko_tvehto_kopio_tekijalle")
                && !Translator.ContainsLanguage("Varausnakyma", "valikko_tvehto_kopio_ryhmalle"))
            {
                combo_vaihtoehto.Visible = false;
            }

            // Muuta välikon tekstit
            if (!Translator.ContainsLanguage("Varausnakyma", "valikko_tallenna_lisatiedot"))
            {
                // The text box, its save entry and the separator above them are hidden as a group,
                // so no empty separator is left behind.
                toolStripTextBox_varauksen_lisatiedot.Visible = false;
                toolStripMenuItem_tallenna_lisat.Visible = false;
                toolStripSeparator11.Visible = false;
            }
            else
            {
                toolStripMenuItem_tallenna_lisat.Text = Translator.Translate("Varausnakyma", "valikko_tallenna_lisatiedot");
            }

            // jos on otetty käyttöön muokattavia kenttiä.
            vapaa1ToolStripMenuItem.Text = Settings.Vapaa1_on;
            // These texts come from Settings on each call, so a change in the settings shows up on
            // the next paivitaTekstit.
            vapaa2ToolStripMenuItem.Text = Settings.Vapaa2_on;
            vapaa3ToolStripMenuItem.Text = Settings.Vapaa3_on;

            // tool tipit valikkoon
            Varausvalikko_varaa_valittuihin.ToolTipText    = Translator.Translate("Varausnakyma", "tooltip_varaa_aika");
            // Tooltips are set even on entries that were hidden above; for a hidden entry this has
            // no visible effect.
            Varausvalikko_avaa.ToolTipText                 = Translator.Translate("Varausnakyma", "tooltip_avaa_varaus");
            Varausvalikko_poista.ToolTipText               = Translator.Translate("Varausnakyma", "tooltip_poista_varaus");
            Varausvalikko_leikkaa.ToolTipText              = Translator.Translate("Varausnakyma", "tooltip_leikkaa");
            Varausvalikko_liimaa.ToolTipText               = Translator.Translate("Varausnakyma", "tooltip_liimaa");
            varausvalikko_eisaapunut.ToolTipText           = Translator.Translate("Varausnakyma", "tooltip_ei_saapunut");
            varausvalikko_vahvistaNettivaraus.ToolTipText  = Translator.Translate("Varausnakyma", "tooltip_nettivaraus");
        }

        /// <summary>
        /// Gives outside code direct access to the booking grid control itself.
        /// </summary>
        public DataGridView ReservationGrid
        {
            get { return dataGridView_Varaukset; }
        }
        /// <summary>
        /// Returns the table from the last successful LoadReservationsGrid, and null before that.
        /// An empty or one-column table clears the grid but leaves this value as it was.
        /// </summary>
        public DataTable ReservationTable
        {
            get { return varauksettaulu; }
        }
        public DataTable StaffTable
        {
            get { return tekijattaulu; }
        }

        /// <summary>
        /// Static and filled by paivitaTekstit, so all instances share one set of day names in the
        /// current language.
        /// </summary>
        private static string[] viikonpaivat;
        private DataTable varauksettaulu;
        private DataTable tekijattaulu;
        /// <summary>
        /// Set only by the constructor. RefreshStaffList filters employees by it, and the
        /// controller receives the same value.
        /// </summary>
        private int toimipiste;                 /// Mitä toimipistettä ollaan varaamassa? Tietokannan id!
        /// <summary>
        /// Static, so a cut booking stays available across every ReservationView instance and
        /// across RefreshView rebuilds.
        /// </summary>
        private static Varaus leikattu;         /// Taulu johon leikataan varaukset
        /// <summary>
        /// Static for the same reason as leikattu: the cut state is shared by all instances.
        /// </summary>
        private static LeikePoyta leikepoyta;   /// Leikataanko koko pöytä?
        private int Alkulataus;
        private List<LaskutettuVaraus> laskutetut;
        private List<LaskutettuVaraus> kayntivaraukset;
        
        /// <summary>
        /// Public and static, so these two lists are shared by every instance and can be reached
        /// without one.
        /// </summary>
        public static List<LaskutettuVaraus> asiakkaan_varaukset;
		public static List<LaskutettuVaraus> asiakkaan_kaynnit;
		
		// MUITA MUUTTUJIA
        private DataGridViewPrinter MyDataGridViewPrinter;
        /// <summary>
        /// Kept together with MyDataGridViewPrinter as the printing pair for the booking grid.
        /// </summary>
        private PrintDocument MyPrintDocument;

        /// <summary>
        /// Tyontekija jolta on painettu hiirenoikeaa. Käytetään tympesaja-lista funktioissa
        /// </summary>
        private DataGridViewCell tyontekijaSolu;
        private Tyontekija poissaoloTyontekija;
        private Poissaolo vanhaPoissaolo;
        public void RefreshView()
        {
            // Docking is turned off while the controls are rebuilt and set back to Fill near the
            // end of this method.
            this.Dock = DockStyle.None;
            // The date is saved first because InitializeComponent creates a new picker; it is
            // written back after the staff list is filled.
            DateTime tallettuPaiva = dateTimePicker1.Value;
                             
            // VapautaKaikki runs before InitializeComponent. All the text and styling that follows
            // is applied to the controls InitializeComponent has just created.
            VapautaKaikki();
            InitializeComponent();
            paivitaTekstit();
            // The new grid takes the colours and font of the settings, as in the constructor.
            dataGridView_Varaukset.BackgroundColor = Settings.BackColorBackground;
            dataGridView_Varaukset.DefaultCellStyle.BackColor = Settings.BackColorEmpty;
            dataGridView_Varaukset.DefaultCellStyle.SelectionBackColor = Settings.BackColorSelection;
            dataGridView_Varaukset.DefaultCellStyle.SelectionForeColor = Settings.TextSelection;
            dataGridView_Varaukset.GridColor = Settings.BackColorBorders;
            dataGridView_Varaukset.DefaultCellStyle.Font = Settings.BookingFont;
            // Row resizing is allowed by default. Only the landscape layout replaces this with its
            // own setting.
            dataGridView_Varaukset.AllowUserToResizeRows = true;
            if (Settings.LandscapeView)
            {
                alustaVaakanakyma();
                dataGridView_Varaukset.AllowUserToResizeRows = Settings.Muokkaa_rivin_korkeutta_vaakanakymassa;        // ilmeisesti pitää erikseen määrätä tekstin koossa
            }
            if (Settings.WeekView)
            {
                alustaViikkonakyma();
            }
            else
            {
                // In day view the staff picker is hidden, but RefreshStaffList below still fills
                // it.
                comboBox_Asiakaspalvelija.Visible = false;
            }
            // toimipiste and kontrolleri are not changed here, so the refreshed view keeps the
            // same office and the same controller as before.
            RefreshStaffList();
            dateTimePicker1.Value = tallettuPaiva;
            this.Dock = DockStyle.Fill;
            dataGridView_Varaukset.ContextMenuStrip = Varausvalikko;
            paivitaPaivaLabel(dateTimePicker1.Value.Date);
            // Scroll bars of the control itself are turned off, as in the constructor.
            this.HScroll = false;
            this.VScroll = false;
            nappula_paivita.Enabled = true;
        }
        public ReservationView(int toimipiste_id, AppContext vllk)
        {
            // The flags are set before any UI work, so they already hold these values when the
            // controls are built.
            UpdatesEnabled = true;
            paivitaSolunKoko = true;
            poissaoloPaiva = DateTime.Today;
            InitializeComponent();
            paivitaTekstit();
            dataGridView_Varaukset.BackgroundColor = Settings.BackColorBackground;
            dataGridView_Varaukset.DefaultCellStyle.BackColor = Settings.BackColorEmpty;
            dataGridView_Varaukset.DefaultCellStyle.SelectionBackColor = Settings.BackColorSelection;
            dataGridView_Varaukset.DefaultCellStyle.SelectionForeColor = Settings.TextSelection;
            dataGridView_Varaukset.GridColor = Settings.BackColorBorders;
            dataGridView_Varaukset.DefaultCellStyle.Font = Settings.BookingFont;
            dataGridView_Varaukset.AllowUserToResizeRows = true;
            if (Settings.LandscapeView)
            {
                alustaVaakanakyma();
                dataGridView_Varaukset.AllowUserToResizeRows = Settings.Muokkaa_rivin_korkeutta_vaakanakymassa;        // ilmeisesti pitää erikseen määrätä tekstin koossa
            }
            if (Settings.WeekView)
            {
                alustaViikkonakyma();
            }
            else
            {
                comboBox_Asiakaspalvelija.Visible = false;
            }
            // huom! dockfill
            this.Dock = DockStyle.Fill;
            // The office id has to be assigned before RefreshStaffList runs, because that method
            // compares each employee's Toimipiste_id against it. Without it, the default 0 would
            // be used.
            toimipiste = toimipiste_id;
			
            RefreshStaffList();
            // The controller is created last, after the staff list is filled, and gets this view,
            // the AppContext and the office id.
            kontrolleri = new ReservationViewController(this, vllk, toimipiste);
            dataGridView_Varaukset.ContextMenuStrip = Varausvalikko;
            paivitaPaivaLabel(dateTimePicker1.Value.Date);
            this.HScroll = false;
            this.VScroll = false;
        }



        /// <summary>
        /// Palautetaan valittu päivämäärä.
        /// </summary>
        /// <returns>Haluttu päivämäärä.</returns>
        public DateTime GetSelectedDate()
        {
            // Only the date part is returned, so the time of day in the picker never reaches the
            // caller.
            return dateTimePicker1.Value.Date;
        }
        /// <summary>
        /// Asetetaan varaukset uudet ruudukkoon
        /// </summary>
        /// <param name="asetettava">Päivityksessä käytetty taulu</param>
        public void LoadReservationsGrid(DataTable asetettava)
        {
        	
            log.Info("Debug: EnterFunc Varausnakyma.asetaVarauksetGridiin");
            // The grid is wiped in three cases: the table has no rows, it has at most one column
            // (so nothing beyond the time column), or week view has no staff in the picker. On
            // this early return, label_eiauki and varauksettaulu are left unchanged.
            if (asetettava.Rows.Count == 0 || asetettava.Columns.Count <= 1 || (Settings.WeekView && comboBox_Asiakaspalvelija.Items.Count == 0))
            {
                // Pyyhitään ruudukko.
                dataGridView_Varaukset.DataSource = null;
                // DataSource is cleared first, so that the rows and columns can be cleared even if
                // the grid is bound.
                dataGridView_Varaukset.Rows.Clear();
                dataGridView_Varaukset.Columns.Clear();
                return;
            }
            // The no-bookings label is hidden only when a usable table arrives.
            label_eiauki.Visible = false;
            // Stored for ReservationTable before the layout is chosen, so both layouts leave the
            // same table there.
            varauksettaulu = asetettava;
            
            // The landscape layout binds the table directly, and each column header is read as a
            // time slot.
            if (Settings.LandscapeView)
            {
                // Setting the source to null first makes the grid bind again even when the same
                // table object is passed in twice.
                dataGridView_Varaukset.DataSource = null;
                dataGridView_Varaukset.DataSource = asetettava;
                if (Settings.HighlightNow)
                {
                    foreach (DataGridViewColumn sarake in dataGridView_Varaukset.Columns)
                    {
                        try
                        {
                            // The header is read as hours from characters 0–1 and minutes from
                            // characters 3–4; for example, "09:30" gives 9 h 30 min. A header that
                            // does not fit this shape throws, the exception is swallowed, and that
                            // column is simply not highlighted.
                            string aikarivi = Convert.ToString(sarake.HeaderCell.Value);
                            int tunti = Convert.ToInt32(aikarivi.Substring(0, 2));
                            int minuutti = Convert.ToInt32(aikarivi.Substring(3, 2));
                            TimeSpan aika = new TimeSpan(tunti, minuutti, 0);
                            TimeSpan nykyhetki = new TimeSpan(DateTime.Now.Hour, DateTime.Now.Minute, 0);
                            TimeSpan intervalli = new TimeSpan(0, Settings.BookingUnit, 0);
                            // The current time is rounded down to a multiple of BookingUnit, one
                            // minute at a time. For example, with a 15-minute unit, 10:07 steps
                            // down to 10:00. If BookingUnit is 0, the % throws
                            // DivideByZeroException, which the catch swallows, so nothing is
                            // highlighted.
                            while (nykyhetki.Minutes % Settings.BookingUnit != 0)
                            {
                                nykyhetki = nykyhetki.Subtract(new TimeSpan(0, 1, 0));
                            }
                            // IsBetween receives the slot start, the rounded current time and the
                            // slot end (start plus one unit). On a match, that column's divider is
                            // widened to 2 to mark the current slot.
                            if (AppUtilities.IsBetween(aika, nykyhetki, aika.Add(intervalli)))
                            {
                                sarake.DividerWidth = 2;
                            }
                        }
                        catch (Exception r)
                        {
                        }
                    }
                }
            }
            else
            {
                // The width of the first column is saved so that the rebuilt columns can reuse it.
                // It stays 0 when the grid has no columns yet, for example on the first load.
                int sarakeleveys = 0;           // koitetaan aseta samaa leveyttä kuin aiemmin oli.
                if (dataGridView_Varaukset.Columns.Count > 0)
                {
                    sarakeleveys = dataGridView_Varaukset.Columns[0].Width;
                }
                // In the standing layout, cells are custom DataGridViewBrivavikCell objects added by
                // hand, so any earlier binding and all rows and columns must be removed first.
                dataGridView_Varaukset.DataSource = null;
                // Rows and columns are cleared after unbinding, because the cells of the standing
                // layout are added by hand.
                dataGridView_Varaukset.Rows.Clear();
                dataGridView_Varaukset.Columns.Clear();
                // Every table column except "aika" becomes a grid column. The column name becomes
                // the grid column Name, and the Caption becomes its header.
                foreach (DataColumn varauspaiva in asetettava.Columns)
                {
                    if (!(varauspaiva.ColumnName.Equals("aika")))
                    {
                        DataGridViewBrivavikColumn brivavikColumn1 = new DataGridViewBrivavikColumn();
                        brivavikColumn1.Name = varauspaiva.ColumnName;
                        brivavikColumn1.HeaderText = varauspaiva.Caption;
                        dataGridView_Varaukset.Columns.Add(brivavikColumn1);
                    }
                }
				
                foreach (DataRow tyontekijaVaraukset in asetettava.Rows)
                {
                    DataGridViewRow uusiRivi = new DataGridViewRow();
                    // Values are copied by position from 0 up to the second-to-last item, so the
                    // cells line up with the grid columns only when "aika" is the table's last
                    // column. For example, with columns A, B and aika, indices 0 and 1 are copied.
                    for (int t = 0; t < tyontekijaVaraukset.ItemArray.Length - 1; t++)
                    {
                        // Each cell gets a reference to the booking grid when it is created.
                        DataGridViewBrivavikCell solu = new DataGridViewBrivavikCell(dataGridView_Varaukset);
                        solu.Value = tyontekijaVaraukset[t];
                        uusiRivi.Cells.Add(solu);
                    }
                    DataGridViewRowHeaderCell uusiRiviOtsikko = new DataGridViewRowHeaderCell();
                    // The "aika" value becomes the row header text. It is then parsed the same way
                    // as the landscape headers, but a match here marks the row divider instead of
                    // the column divider.
                    string aikaOtsikko = tyontekijaVaraukset["aika"].ToString();
                    uusiRiviOtsikko.Value = aikaOtsikko;
                    if (Settings.HighlightNow)
                    {
                        try
                        {
                            int rivintunti = Convert.ToInt32(aikaOtsikko.Substring(0, 2));
                            int rivinminuutti = Convert.ToInt32(aikaOtsikko.Substring(3, 2));
                            TimeSpan aika = new TimeSpan(rivintunti, rivinminuutti, 0);
                            TimeSpan nykyhetki = new TimeSpan(DateTime.Now.Hour, DateTime.Now.Minute, 0);
                            TimeSpan intervalli = new TimeSpan(0, Settings.BookingUnit, 0);
                            while (nykyhetki.Minutes % Settings.BookingUnit != 0)
                            {
                                nykyhetki = nykyhetki.Subtract(new TimeSpan(0, 1, 0));
                            }
                            if (AppUtilities.IsBetween(aika, nykyhetki, aika.Add(intervalli)))
                            {
                                uusiRivi.DividerHeight = 2;
                            }
                        }
                        catch (Exception r)
                        {
                        }
                    }
                    uusiRivi.HeaderCell = uusiRiviOtsikko;
                    dataGridView_Varaukset.Rows.Add(uusiRivi);
                }
                // Row headers get a fixed width, whatever the width before the load.
                dataGridView_Varaukset.RowHeadersWidth = 71;
                // The saved width is applied to every new column. For example, a previous
                // first-column width of 120 gives all columns 120. With a saved width of 0, the
                // grid's default widths stay.
                if (sarakeleveys > 0)
                {
                    foreach (DataGridViewColumn sarake in dataGridView_Varaukset.Columns)
                    {
                        if (sarake.Width != sarakeleveys)
                        {
                            sarake.Width = sarakeleveys;
                        }
                    }
                }
                // Row headers are turned on here explicitly, because they carry the time labels in
                // this layout.
                dataGridView_Varaukset.RowHeadersVisible = true;

            }
            log.Info("Debug: ExitFunc Varausnakyma.asetaVarauksetGridiin");
        }
        /// <summary>
        /// Created once in the constructor. RefreshView keeps the same instance.
        /// </summary>
        private ReservationViewController kontrolleri;
        /// <summary>
        /// Sorts shifts by the weekday of Voimassaolo_alkaa only, Sunday first because of DayOfWeek
        /// numbering. Two shifts that start on the same weekday compare as equal, whatever their
        /// actual dates.
        /// </summary>
        private static System.Comparison<Tyovuorolista> ShiftComparer = delegate(Tyovuorolista x, Tyovuorolista y)
{
return x.Voimassaolo_alkaa.DayOfWeek.CompareTo(y.Voimassaolo_alkaa.DayOfWeek);
};
        /// <summary>
        /// Lomakekomponentit
        /// </summary>
        private System.ComponentModel.IContainer components;
        /// <summary>
        /// paivitaTekstit hides this text box, the save entry and separator 11 together when the
        /// language has no key for saving extra details.
        /// </summary>
        private ToolStripTextBox toolStripTextBox_varauksen_lisatiedot;
        private ToolStripMenuItem toolStripMenuItem_tallenna_lisat;
        private ToolStripSeparator toolStripSeparator11;
        private ToolStripMenuItem varausvalikko_vahvistaNettivaraus;
        private ToolStripMenuItem vapaa3ToolStripMenuItem;
        private ToolStripMenuItem vapaa2ToolStripMenuItem;
        private ToolStripMenuItem vapaa1ToolStripMenuItem;
        private ToolStripMenuItem lisatiedotToolStripMenuItem;
        private ToolStripComboBox pikavarausPalvelut;
        private ToolStripMenuItem poistaRyhmanListatToolStripMenuItem;
        private ToolStripMenuItem poistaTekijanListatToolStripMenuItem;
        private ToolStripMenuItem asetaTyovuoroYksinkToolStripMenuItem;
        private ToolStripMenuItem kopioiVehtoRyhmalleToolStripMenuItem;
        private ToolStripMenuItem kopioiVehtoTekijalleToolStripMenuItem;
        private ToolStripMenuItem asetaVehtoRyhmalleToolStripMenuItem;
        private ToolStripSeparator toolStripSeparator10;
        private ToolStripMenuItem asetaVaihtoehtoToolStripMenuItem;
        /// <summary>
        /// Hidden only when none of the four alternative-entry keys exists in the current language.
        /// </summary>
        private ToolStripComboBox combo_vaihtoehto;
        private Button button_nakyma;
        private ToolStripComboBox comboTyoryhmat;
        private ToolStripMenuItem asetaRyhmaVuoroToolStripMenuItem;
        private ToolStripSeparator toolStripSeparator9;
        private ToolStripMenuItem tyovuorotToolStripMenuItem;
        private ToolStripSeparator toolStripSeparator8;
        private ToolStripMenuItem asetaTyovuoroToolStripMenuItem;
        private ToolStripMenuItem varaaValitulleToolStripMenuItem;
        private ToolStripMenuItem valikko_muokattava2;
        private ToolStripMenuItem valikko_muokattava1;
        private Button button_tulosta;
        private ToolTip toolTip1;
        private ContextMenuStrip tekijaValikko;
        private ToolStripMenuItem merkitsePoissaolevaksiToolStripMenuItem;
        private ToolStripMenuItem luoKayntiToolStripMenuItem;
        private ToolStripMenuItem merkitseMaksetuksiToolStripMenuItem;
        private ToolStripMenuItem laskutaVarausToolStripMenuItem;
        /// <summary>
        /// Holds Tyontekija objects added by RefreshStaffList. In week view, LoadReservationsGrid
        /// treats an empty list as nothing to show.
        /// </summary>
        private ComboBox comboBox_Asiakaspalvelija;
        private ToolStripMenuItem Varausvalikko_varaa_tauko;
        private ToolStripMenuItem nappula_pikavaraus_vanha;
        private ToolStripMenuItem varausvalikko_varaa_ruokatauko;
        private ToolStripComboBox boxi_liitetaanko_korttiin;
        private ToolStripComboBox ennusteBoxi;
        private Button nappula_eteen;
        private Button nappula_taakse;
        private Label label_eiauki;
        private Label label_paiva;
        private ToolStripSeparator toolStripSeparator4;
        private ToolStripSeparator toolStripSeparator5;
        private ToolStripSeparator toolStripSeparator7;
        private ToolStripSeparator toolStripSeparator6;
        private ToolStripSeparator toolStripSeparator3;
        private ToolStripSeparator toolStripSeparator2;
        private ToolStripSeparator toolStripSeparator1;
		private Button nappula_vaihda_nykyhetkeen;
		private ToolStripMenuItem varausvalikko_eisaapunut;
		private ToolStripMenuItem varaaPikavarausToolStripMenuItem;
		private ContextMenuStrip pikaVarausValikko;
		private ToolStripTextBox pikaVaraus;
		private CheckBox check_automaattivieritys;
		private Timer timer1;
		private ToolStripMenuItem Varausvalikko_leikkaa;
		private ToolStripMenuItem Varausvalikko_liimaa;
		private ToolStripMenuItem Varausvalikko_poista;
		private ToolStripMenuItem Varausvalikko_avaa;
		private ToolStripMenuItem Varausvalikko_varaa_valittuihin;
		private ContextMenuStrip Varausvalikko;
		private DataGridView dataGridView_Tekijat;
		/// <summary>
		/// Exposed through ReservationGrid. The constructor and RefreshView both attach
		/// Varausvalikko to it as its context menu.
		/// </summary>
		private DataGridView dataGridView_Varaukset;
		private Button nappula_paivita;
		private Label label_paivamaara;
		/// <summary>
		/// GetSelectedDate reads from this picker, and RefreshView carries its value across the
		/// rebuild.
		/// </summary>
		private DateTimePicker dateTimePicker1;
		private Label label_aika;
		private Label label_asiakaspalvelija;
    }
