/*
 * Sets up the customer card form before and while it is opened. The constructor may first close
 * the other registered customer forms. It then registers the new form, builds the controls and
 * applies translated texts; the translation keys that exist decide which tabs and optional fields
 * survive, and settings and license flags choose the field layout and whether the export button
 * shows. Each Open… or alusta… entry point follows the same sequence: disable the form, remember
 * the calling form, show and repaint, create a CustomerFormPresenter overload matching its
 * arguments, adjust buttons, re-enable, and for most entry points finish with
 * paivitaValittuAsiakas. The static Comparison delegates at the end order records by their
 * Paivamaara, ascending or descending.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.Net.Mail;
using System.Net.Mime;
using System.Windows.Forms;

using asiakashallinta;
    public partial class CustomerForm : BrivavikForm
    {
        /// <summary>
        /// The calling form for each entry point is kept in its own field: liittyy for a visit,
        /// then the physio report, sales, invoice and referral forms. Only the field belonging to
        /// the entry point that was used is assigned.
        /// </summary>
        private VisitForm liittyy;
        private Fysioselvityslomake fysioselvityslomake;
        private SalesForm myyntilomake;
        private InvoiceForm laskulomake;
        /// <summary>
        /// Set only by the two invoice entry points, together with laskulomake, and passed on to
        /// the presenter unchanged.
        /// </summary>
        private Boolean lasku_maksaja;
        private DispatchForm lahetelomake;
        private DataTable ennustelista;
        /// <summary>
        /// A new presenter is created on every call to an Open… or alusta… method, replacing any
        /// earlier one.
        /// </summary>
        private CustomerFormPresenter kontrolleri;
        /// <summary>
        /// Cleared to null by OpenNew and OpenExistingCustomer before their presenter is built. The
        /// visit, report, sales, invoice and referral entry points leave it as it was.
        /// </summary>
        internal Asiakas asiakas;
        private Boolean FormShown;
        /// <summary>
        /// Filled in the constructor with the size the form has once the designer layout is built.
        /// </summary>
        private int edellinen_korkeus;
        private int edellinen_leveys;

        internal List<Arvio> asiakasarviot;
        private List<Lausunto> asiakaslausunnot;
        private List<Lahete> asiakaslahetteet;
        private List<Tyontekija> tyontekijalista;
        private List<Asiakasryhma> asiakasryhmalista;
        private List<Kaynti> kayntilista;

        private int kayntejaTulostettu = 0;
        private bool alkuTulostettu = false;
        private int sivuNumero = 1;

        private System.ComponentModel.IContainer components;
        private HelpProvider helpProvider1;
        private Label label_sahkoposti;
        private Label label_poistettu;
        private Button button_tulosta_varaukset;
        private ComboBox combo_asiakasryhma;
        private Label label_aryhma;
        private DateTimePicker date_tulostus_loppu;
        private DateTimePicker date_tulostus_alku;
        private CheckBox check_aikavali;
        private Label label_viiva;
        private TextBox text_laakari;
        private Label label_lahete_valittu;
        private Label label_laakari;
        private Label label_diagnoosit;
        private ListBox list_diagnoosit;
        private ListBox list_toimenpiteet;
        private Label label_toimenpiteet;
        private ListBox list_lahetteet;
        private Button button_nayta_lahete;
        private Button button_uusi_lahete;
        private GroupBox group_lahetteet;
        private TabPage tab_lahetteet;
        private RadioButton radio_yksityis;
        private RadioButton radio_yritys;
        private TextBox text_ytunnus;
        private TextBox text_ynimi;
        private Label label_ytunnus;
        private Label label_ynimi;
        private CheckBox check_tulosta_palvelu;
        private TextBox text_kaynti_teksti2;
        private TextBox text_kaynti_teksti1;
        private TextBox text_kaynti_palvelu;
        private TextBox text_kaynti_tyontekija;
        private Label label_kaynti_tiedot;
        private Label label_kaynti_tyontekija;
        private Label label_kaynti_palvelu;
        private Label label_kaynti_teksti1;
        private Label label_kaynti_teksti2;
        private Button button_avaa_kaynti;
        private ListBox boxi_kaynnit;
        private CheckBox check_kaynti_lisatiedot1;
        private CheckBox check_kaynti_lisatiedot2;
        private Label label_lausunto_tulostus;
        private TextBox text_lausunto_tyontekija;
        private Label label_lausunto_tyontekija;
        private Label label_lausunto_valittu;
        private RichTextBox richTextBox1;
        private Label label_lausonto;
        private ListBox list_lausunnot;
        private Button button_lausunto_avaa;
        private Button button_lausunto_uusi;
        private GroupBox group_lausunnot;
        private TabPage tab_lausunnot;
        private Label label_maksamattomia;
        private Label label_huomautus;
        private ListBox list_arviot2;
        private CheckBox check_tulosta_lisatiedot;
        private CheckBox check_tulosta_arvio;
        private CheckBox check_tulosta_kaynnit;
        private GroupBox group_tulostus;
        private TabPage tab_tulostus;
        private Button button_xlsm;
        private ListBox list_arviot;
        private Label label_viimeinen_arvio;
        private Button button_nayta_arvio;
        private Button button_lisaa_arvio;
        private Label label_tyontekija;
        private TextBox boxi_tyontekija;
        private TextBox boxi_asiakasryhma;
        private Label label_asiakasryhma;
        private TextBox boxi_arvioteksti4;
        private TextBox boxi_arvioteksti3;
        private TextBox boxi_arvioteksti2;
        private TextBox boxi_arvioteksti1;
        private Label label_arvioteksti3;
        private Label label_arvioteksti4;
        private Label label_arvioteksti2;
        private Label label_arvioteksti1;
        private CheckBox checkBox_luku1;
        private TextBox boxi_teksti1;
        private TextBox boxi_teksti2;
        private TextBox boxi_teksti3;
        private TextBox boxi_teksti4;
        private Label label_teksti4;
        private Label label_teksti3;
        private Label label_teksti1;
        private Label label_teksti2;
        private TextBox boxi_sahkoposti;
        private PrintDialog printDialog1;
        private Button nappula_tulosta;
        private ToolStripProgressBar toolStripProgressBar1;
        private Label label_asiakaslista;
        private Button nappula_kaynnin_lisays;
        private ToolStripStatusLabel toolStripStatusLabel1;
        private Label label_otsikko;
        private Label label_syntymavuosi;
        private Label label_puhelinnumero;
        private Label label_osoite;
        private Label label_sukunimi;
        private Label label_etunimi;
        private TextBox boxi_id;
        private ListBox boxi_asiakaslista;
        private TextBox boxi_syntymavuosi;
        private TextBox boxi_osoite;
        private TextBox boxi_puhelinnumero;
        private TextBox boxi_sukunimi;
        private TextBox boxi_etunimi;
        private Button nappula_tallenna;
        private Button nappula_peruuta;
        private Button nappula_poista;
        private GroupBox groupBox3;
        private TabPage tabPage3;
        private TabPage hierojatiedot;
        private TabPage asiakastiedot;
        private TabControl tabControl1;
        private Label label12;
        private GroupBox groupBox2;
        private GroupBox groupBox1;
        private CheckBox checkBox1;
        private StatusStrip statusStrip1;

        public CustomerForm()
        {

            // When the setting is on, opening any customer card first closes every card already
            // registered, so only one stays open.
            if (Settings.Sulje_asiakaskortit_uutta_avattaessa)
            {
                // Closing a form removes it from OpenForms, so the loop runs over a copy and
                // every open form is closed.
                foreach (CustomerForm avoin in OpenForms.ToArray())
                {
                    avoin.Show();
                    avoin.Close();
                }

            }


            // Registering only after the close loop keeps this new form out of the set being
            // closed. If the Add came first, the constructor would close its own form.
            OpenForms.Add(this);
            // Must run before paivitaTekstit and uusiNakyma, because the designer code creates the
            // controls those methods change. Called earlier, those fields would still be null.
            InitializeComponent();

            paivitaTekstit();

            // The alternative layout only moves controls that already exist. It runs after the
            // texts are set, so the labels it moves already carry their translated captions.
            if (Settings.Asiakaslomake_uusi_nakyma)
            {
                uusiNakyma();
            }

            edellinen_korkeus = this.Height;
            edellinen_leveys = this.Width;


            // The start of the print range defaults to one month back. AddMonths clamps the day to
            // the target month, so on 31 March the start becomes the last day of February.
            date_tulostus_alku.Value = DateTime.Now.AddMonths(-1);

            // Without export access the button is hidden rather than disabled, so it does not
            // appear at all.
            if (!LicenseForm.AllowExportAccess)
            {
                button_tulosta_varaukset.Visible = false;
            }
        }

        /// <summary>
        /// Assigns every caption from the Translator. An optional element survives only when its
        /// key exists in the current language: missing keys remove whole tabs from tabControl1 and
        /// hide single labels, boxes and checkboxes. Removing a tab detaches it from the
        /// TabControl, so it cannot be shown by setting Visible later.
        /// </summary>
        private void paivitaTekstit()
        {
            this.Text = Translator.Translate("Asiakaslomake", "form_otsikko");

            toolStripStatusLabel1.Text = Translator.Translate("Yleiset", "status_normaalitila");

            asiakastiedot.Text = Translator.Translate("Asiakaslomake", "tab_tiedot");
            // A removed tab takes all of its child controls with it. Code that fills those
            // controls still runs against them, but the user cannot see them.
            if (Translator.ContainsLanguage("Asiakaslomake", "tab_arvio"))
            {
                hierojatiedot.Text = Translator.Translate("Asiakaslomake", "tab_arvio");
            }
            else
            {
                tabControl1.Controls.Remove(hierojatiedot);
            }
            if (Translator.ContainsLanguage("Asiakaslomake", "tab_seuranta"))
            {
                tabPage3.Text = Translator.Translate("Asiakaslomake", "tab_seuranta");
            }
            else
            {
                tabControl1.Controls.Remove(tabPage3);
            }
            // This tab needs both the business-type license rule and the translation key; if
            // either is missing, the tab is removed.
            if (LicenseForm.UsesBusinessTypeRules && Translator.ContainsLanguage("Asiakaslomake", "tab_lausunnot"))
            {
                tab_lausunnot.Text = Translator.Translate("Asiakaslomake", "tab_lausunnot");
            }
            else
            {
                tabControl1.Controls.Remove(tab_lausunnot);
            }

            // This tab depends only on the license option, not on a translation key. Its four
            // captions are looked up only when the tab is kept.
            if (LicenseForm.Option2Enabled)
            {
                tab_lahetteet.Text = Translator.Translate("Asiakaslomake", "tab_lahetteet");
                group_lahetteet.Text = Translator.Translate("Asiakaslomake", "group_lahetteet");
                button_nayta_lahete.Text = Translator.Translate("Asiakaslomake", "button_nayta_lahete");
                button_uusi_lahete.Text = Translator.Translate("Asiakaslomake", "button_lisaa_lahete");
            }
            else
            {
                tabControl1.Controls.Remove(tab_lahetteet);
            }
            groupBox1.Text = Translator.Translate("Asiakaslomake", "group_tiedot");
            groupBox2.Text = Translator.Translate("Asiakaslomake", "group_arvio");
            groupBox3.Text = Translator.Translate("Asiakaslomake", "group_seuranta");
            group_lausunnot.Text = Translator.Translate("Asiakaslomake", "group_lausunnot");
            // The heading starts with the new-customer text key.
            label_otsikko.Text = Translator.Translate("Asiakaslomake", "label_otsikko_uusi");

            label_etunimi.Text = Translator.Translate("Asiakaslomake", "label_etunimi");
            label_sukunimi.Text = Translator.Translate("Asiakaslomake", "label_sukunimi");
            label_puhelinnumero.Text = Translator.Translate("Asiakaslomake", "label_puhelin");
            label_sahkoposti.Text = Translator.Translate("Asiakaslomake", "label_email");
            label_osoite.Text = Translator.Translate("Asiakaslomake", "label_osoite");
            label_syntymavuosi.Text = Translator.Translate("Asiakaslomake", "label_syntymavuosi");
            label_maksamattomia.Text = Translator.Translate("Asiakaslomake", "label_maksamattomia");
            radio_yksityis.Text = Translator.Translate("Asiakaslomake", "radio_yksityis");
            radio_yritys.Text = Translator.Translate("Asiakaslomake", "radio_yritys");
            label_ynimi.Text = Translator.Translate("Asiakaslomake", "label_ynimi");
            label_ytunnus.Text = Translator.Translate("Asiakaslomake", "label_ytunnus");

            // Each optional free-text field hides its label and its box together, so the box never
            // appears without a caption.
            if (Translator.ContainsLanguage("Asiakaslomake", "label_teksti1"))
            {
                label_teksti1.Text = Translator.Translate("Asiakaslomake", "label_teksti1");
            }
            else
            {
                label_teksti1.Visible = false;
                boxi_teksti1.Visible = false;
            }
            if (Translator.ContainsLanguage("Asiakaslomake", "label_teksti2"))
            {
                label_teksti2.Text = Translator.Translate("Asiakaslomake", "label_teksti2");
            }
            else
            {
                label_teksti2.Visible = false;
                boxi_teksti2.Visible = false;
            }
            if (Translator.ContainsLanguage("Asiakaslomake", "label_teksti3"))
            {
                label_teksti3.Text = Translator.Translate("Asiakaslomake", "label_teksti3");
            }
            else
            {
                label_teksti3.Visible = false;
                boxi_teksti3.Visible = false;
            }
            if (Translator.ContainsLanguage("Asiakaslomake", "label_teksti4"))
            {
                label_teksti4.Text = Translator.Translate("Asiakaslomake", "label_teksti4");
            }
            else
            {
                label_teksti4.Visible = false;
                boxi_teksti4.Visible = false;
            }

            label12.Text = Translator.Translate("Asiakaslomake", "label_id");
            label_asiakaslista.Text = Translator.Translate("Asiakaslomake", "label_asiakaslista");
            label_viimeinen_arvio.Text = Translator.Translate("Asiakaslomake", "label_viimeinen_arvio");
            label_tyontekija.Text = Translator.Translate("Asiakaslomake", "label_tyontekija");
            label_asiakasryhma.Text = Translator.Translate("Asiakaslomake", "label_asiakasryhma");
            // Both customer-group labels use the same key, so they always show the same text.
            label_aryhma.Text = Translator.Translate("Asiakaslomake", "label_asiakasryhma");



            // These captions come from the Arviolomake section, so they match the labels on that
            // form rather than on this one.
            label_arvioteksti1.Text = Translator.Translate("Arviolomake", "label_teksti1");
            label_arvioteksti2.Text = Translator.Translate("Arviolomake", "label_teksti2");
            label_arvioteksti3.Text = Translator.Translate("Arviolomake", "label_teksti3");
            label_arvioteksti4.Text = Translator.Translate("Arviolomake", "label_teksti4");
            button_nayta_arvio.Text = Translator.Translate("Asiakaslomake", "button_nayta_arvio");
            button_lisaa_arvio.Text = Translator.Translate("Asiakaslomake", "button_lisaa_arvio");



            label_kaynti_tiedot.Text = Translator.Translate("Asiakaslomake", "label_kaynti_tiedot");
            label_kaynti_tyontekija.Text = Translator.Translate("Asiakaslomake", "label_kaynti_tyontekija");
            label_kaynti_palvelu.Text = Translator.Translate("Asiakaslomake", "label_kaynti_palvelu");
            label_kaynti_teksti1.Text = Translator.Translate("Asiakaslomake", "label_kaynti_teksti1");
            label_kaynti_teksti2.Text = Translator.Translate("Asiakaslomake", "label_kaynti_teksti2");
            nappula_kaynnin_lisays.Text = Translator.Translate("Asiakaslomake", "button_lisaa_kaynti");
            button_avaa_kaynti.Text = Translator.Translate("Asiakaslomake", "button_nayta_kaynti");
            checkBox1.Text = Translator.Translate("Asiakaslomake", "check_salli_muokkaus");
            // Only the checkbox is hidden here. Unlike the text fields, there is no separate label
            // to hide with it.
            if (Translator.ContainsLanguage("Asiakaslomake", "check_luku1"))
            {
                checkBox_luku1.Text = Translator.Translate("Asiakaslomake", "check_luku1");
            }
            else
            {
                checkBox_luku1.Visible = false;
            }

            nappula_peruuta.Text = Translator.Translate("Asiakaslomake", "button_sulje");
            nappula_poista.Text = Translator.Translate("Asiakaslomake", "button_poista");
            nappula_tallenna.Text = Translator.Translate("Asiakaslomake", "button_tallenna");
            nappula_tulosta.Text = Translator.Translate("Asiakaslomake", "button_tulosta");
            button_xlsm.Text = Translator.Translate("Asiakaslomake", "button_xlsm");



            label_lausonto.Text = Translator.Translate("Asiakaslomake", "label_lausunto");
            label_lausunto_tyontekija.Text = Translator.Translate("Asiakaslomake", "label_lausunto_tyontekija");
            label_lausunto_valittu.Text = Translator.Translate("Asiakaslomake", "label_lausunto_valittu");
            button_lausunto_avaa.Text = Translator.Translate("Asiakaslomake", "button_nayta_lausunto");
            button_lausunto_uusi.Text = Translator.Translate("Asiakaslomake", "button_lisaa_lausunto");



            label_lahete_valittu.Text = Translator.Translate("Asiakaslomake", "label_lahete_valittu");
            label_laakari.Text = Translator.Translate("Asiakaslomake", "label_laakari");
            label_diagnoosit.Text = Translator.Translate("Asiakaslomake", "label_diagnoosit");
            label_toimenpiteet.Text = Translator.Translate("Asiakaslomake", "label_toimenpiteet");



            tab_tulostus.Text = Translator.Translate("Asiakaslomake", "tab_tulostus");
            group_tulostus.Text = Translator.Translate("Asiakaslomake", "group_tulostus");
            check_tulosta_lisatiedot.Text = Translator.Translate("Asiakaslomake", "check_tulosta_lisatiedot");
            check_tulosta_kaynnit.Text = Translator.Translate("Asiakaslomake", "check_tulosta_kaynnit");
            button_tulosta_varaukset.Text = Translator.Translate("Asiakaslomake", "button_tulosta_varaukset");
            check_tulosta_palvelu.Text = Translator.Translate("Asiakaslomake", "check_tulosta_palvelu");


            // The visit extra-info checkboxes take their text from the Kayntilomake section, so
            // they match that form's field labels.
            check_kaynti_lisatiedot1.Text = Translator.Translate("Kayntilomake", "label_teksti1");
            check_kaynti_lisatiedot2.Text = Translator.Translate("Kayntilomake", "label_teksti2");

            check_aikavali.Text = Translator.Translate("Asiakaslomake", "check_aikavali");


            // The assessment print checkbox and the second assessment list are hidden together
            // when the key is missing.
            if (Translator.ContainsLanguage("Asiakaslomake", "check_tulosta_arvio"))
            {
                check_tulosta_arvio.Text = Translator.Translate("Asiakaslomake", "check_tulosta_arvio");
            }
            else
            {
                check_tulosta_arvio.Visible = false;
                list_arviot2.Visible = false;
            }

            if (Translator.ContainsLanguage("Asiakaslomake", "label_tulosta_lausunto"))
            {
                label_lausunto_tulostus.Text = Translator.Translate("Asiakaslomake", "label_tulosta_lausunto");
            }
            else
            {
                label_lausunto_tulostus.Visible = false;
            }

            if (Translator.ContainsLanguage("Asiakaslomake", "label_huomautus"))
            {
                label_huomautus.Text = Translator.Translate("Asiakaslomake", "label_huomautus");
            }
            else
            {
                label_huomautus.Visible = false;
            }

        }

        /// <summary>
        /// Rearranges seven box-and-label pairs by giving the pairs in objektit the positions
        /// captured in paikat for the same row. Tracing it: rows 0, 1 and 6 keep their places; the
        /// birth-year pair moves to the phone position, address to email, phone to the old address
        /// position and email to the old birth-year position.
        /// </summary>
        private void uusiNakyma()
        {
            // All positions are copied into the array before anything moves. Point is a value
            // type, so these copies do not change as controls are moved, and later rows can still
            // read a slot that an earlier row has already taken over.
            Point[,] paikat = new Point[,]{
                { boxi_etunimi.Location, label_etunimi.Location},
                { boxi_sukunimi.Location, label_sukunimi.Location},
                { boxi_puhelinnumero.Location, label_puhelinnumero.Location},
                { boxi_sahkoposti.Location, label_sahkoposti.Location},
                { boxi_osoite.Location, label_osoite.Location},
                { boxi_syntymavuosi.Location, label_syntymavuosi.Location},
                { boxi_teksti1.Location, label_teksti1.Location}
            };
            Control[,] objektit = new Control[,] {
                {boxi_etunimi, label_etunimi},
                {boxi_sukunimi, label_sukunimi},
                {boxi_syntymavuosi, label_syntymavuosi},
                {boxi_osoite, label_osoite},
                {boxi_puhelinnumero, label_puhelinnumero},
                {boxi_sahkoposti, label_sahkoposti},
                {boxi_teksti1, label_teksti1}
            };

            // The bounds 7 and 2 are written out and must match both array sizes. Adding a pair
            // means changing paikat, objektit and this limit together.
            for (int i = 0; i < 7; i++)
            {
                for (int j = 0; j < 2; j++)
                {
                    // Column 0 holds the text box and column 1 its label, in both arrays.
                    objektit[i, j].Location = paikat[i, j];
                }

                //Järjestä tab-näppäimen mukainen järjestys
                objektit[i, 0].TabIndex = i+1;
            }
        }

        /// <summary>
        /// Prepares a blank card for a new customer. Unlike the other entry points, it does not
        /// call paivitaValittuAsiakas. The delete button is hidden because there is no stored
        /// record yet.
        /// </summary>
        public void OpenNew()
        {
            // The form stays disabled while it is shown and the presenter is built, so input
            // cannot reach half-initialized controls. The Refresh paints it before the presenter's
            // work starts.
            this.Enabled = false;
            asiakas = null;
            Show();
            this.Refresh();
            kontrolleri = new CustomerFormPresenter(this);
            nappula_poista.Visible = false;
            this.Enabled = true;
        }

        /// <summary>
        /// Opens a blank card and then pre-fills it from another customer record. The fields are
        /// written after OpenNew returns, so anything the presenter's constructor put into these
        /// boxes is overwritten. The company fields, customer group and checkbox are not copied. A
        /// null pohjatiedot throws on the first property read.
        /// </summary>
        public void OpenNewFromCustomer(Asiakas pohjatiedot)
        {
            OpenNew();
            boxi_etunimi.Text = pohjatiedot.Etunimi;
            boxi_sukunimi.Text = pohjatiedot.Sukunimi;
            boxi_puhelinnumero.Text = pohjatiedot.Puhelinnumero;
            boxi_osoite.Text = pohjatiedot.Osoite;
            boxi_sahkoposti.Text = pohjatiedot.Sahkoposti;
            boxi_teksti1.Text = pohjatiedot.Teksti1;
            boxi_teksti2.Text = pohjatiedot.Teksti2;
            boxi_teksti3.Text = pohjatiedot.Teksti3;
            boxi_teksti4.Text = pohjatiedot.Teksti4;
            // The birth-year box is filled from Teksti5 of the source record.
            boxi_syntymavuosi.Text = pohjatiedot.Teksti5;
        }

        /// <summary>
        /// Opens a stored customer. The record goes to the presenter, and the asiakas field is
        /// cleared beforehand. This is the only existing-customer entry point that leaves the
        /// delete and add-visit buttons visible.
        /// </summary>
        public void OpenExistingCustomer(Asiakas vanha)
        {
            this.Enabled = false;
            asiakas = null;
            Show();
            this.Refresh();
            kontrolleri = new CustomerFormPresenter(this, vanha);
            this.Enabled = true;

            // The unpaid-invoices label shows only when the customer's unpaid list is not empty,
            // for example a count of 2 shows it and 0 hides it. This runs after the form is
            // re-enabled and before the selected customer is refreshed.
            label_maksamattomia.Visible = vanha.onkoMaksamattomiaLaskuja().Count > 0;

            paivitaValittuAsiakas();
        }

        /// <summary>
        /// Opened from a visit form to choose or create the customer for it. The add-visit and
        /// delete buttons are hidden in this mode, as in every other linked mode below.
        /// </summary>
        public void OpenWithVisit(VisitForm kayntilomake)
        {
            this.Enabled = false;
            liittyy = kayntilomake;
            Show();
            this.Refresh();
            kontrolleri = new CustomerFormPresenter(this, kayntilomake);
            nappula_kaynnin_lisays.Visible = false;
            nappula_poista.Visible = false;
            this.Enabled = true;

            paivitaValittuAsiakas();
        }
        /// <summary>
        /// The same sequence as the visit entry point, but linked to a physio report form, which is
        /// passed to the presenter.
        /// </summary>
        public void alustaSelvitykseen(Fysioselvityslomake lomake)
        {
            this.Enabled = false;
            fysioselvityslomake = lomake;
            Show();
            this.Refresh();
            kontrolleri = new CustomerFormPresenter(this, lomake);
            nappula_kaynnin_lisays.Visible = false;
            nappula_poista.Visible = false;
            this.Enabled = true;

            paivitaValittuAsiakas();
        }

        /// <summary>
        /// The existing-customer variant of the visit link. Both the record and the visit form go
        /// to the presenter, and the unpaid-invoice label is updated as in OpenExistingCustomer.
        /// </summary>
        public void OpenExistingWithVisit(VisitForm kayntilomake, Asiakas vanha)
        {
            this.Enabled = false;
            liittyy = kayntilomake;
            Show();
            this.Refresh();
            kontrolleri = new CustomerFormPresenter(this, vanha, kayntilomake);
            nappula_kaynnin_lisays.Visible = false;
            nappula_poista.Visible = false;
            this.Enabled = true;

            label_maksamattomia.Visible = vanha.onkoMaksamattomiaLaskuja().Count > 0;

            paivitaValittuAsiakas();
        }
        /// <summary>
        /// The existing-customer variant of the physio report link, with the same unpaid-invoice
        /// check.
        /// </summary>
        public void alustaVanhaSelvitykseen(Fysioselvityslomake lomake, Asiakas vanha)
        {
            this.Enabled = false;
            fysioselvityslomake = lomake;
            Show();
            this.Refresh();
            kontrolleri = new CustomerFormPresenter(this, vanha, lomake);
            nappula_kaynnin_lisays.Visible = false;
            nappula_poista.Visible = false;
            this.Enabled = true;

            label_maksamattomia.Visible = vanha.onkoMaksamattomiaLaskuja().Count > 0;

            paivitaValittuAsiakas();
        }

        /// <summary>
        /// Linked to a sales form. Which presenter constructor runs is chosen by the argument
        /// types.
        /// </summary>
        public void OpenWithSalesForm(SalesForm mlomake)
        {
            this.Enabled = false;
            myyntilomake = mlomake;
            Show();
            this.Refresh();
            kontrolleri = new CustomerFormPresenter(this, mlomake);
            nappula_kaynnin_lisays.Visible = false;
            nappula_poista.Visible = false;
            this.Enabled = true;

            paivitaValittuAsiakas();
        }

        /// <summary>
        /// The existing-customer variant of the sales link.
        /// </summary>
        public void OpenExistingWithSalesForm(SalesForm mlomake, Asiakas vanha)
        {
            this.Enabled = false;
            myyntilomake = mlomake;
            Show();
            this.Refresh();
            kontrolleri = new CustomerFormPresenter(this, vanha, mlomake);
            nappula_kaynnin_lisays.Visible = false;
            nappula_poista.Visible = false;
            this.Enabled = true;

            label_maksamattomia.Visible = vanha.onkoMaksamattomiaLaskuja().Count > 0;

            paivitaValittuAsiakas();
        }

        /// <summary>
        /// Linked to an invoice form. The maksaja flag is both stored in lasku_maksaja and passed
        /// to the presenter.
        /// </summary>
        public void OpenWithInvoice(InvoiceForm llomake, Boolean maksaja)
        {
            this.Enabled = false;
            laskulomake = llomake;
            lasku_maksaja = maksaja;
            Show();
            this.Refresh();
            kontrolleri = new CustomerFormPresenter(this, llomake, maksaja);
            nappula_kaynnin_lisays.Visible = false;
            nappula_poista.Visible = false;
            this.Enabled = true;

            paivitaValittuAsiakas();
        }

        /// <summary>
        /// The existing-customer variant of the invoice link. The record, the invoice form and the
        /// maksaja flag all go to the presenter.
        /// </summary>
        public void OpenExistingWithInvoice(InvoiceForm llomake, Asiakas vanha, Boolean maksaja)
        {
            this.Enabled = false;
            laskulomake = llomake;
            lasku_maksaja = maksaja;
            Show();
            this.Refresh();
            kontrolleri = new CustomerFormPresenter(this, vanha, llomake, maksaja);
            nappula_kaynnin_lisays.Visible = false;
            nappula_poista.Visible = false;
            this.Enabled = true;

            label_maksamattomia.Visible = vanha.onkoMaksamattomiaLaskuja().Count > 0;

            paivitaValittuAsiakas();
        }

        /// <summary>
        /// Linked to a referral form.
        /// </summary>
        public void OpenWithReferral(DispatchForm llomake)
        {
            this.Enabled = false;
            lahetelomake = llomake;
            Show();
            this.Refresh();
            kontrolleri = new CustomerFormPresenter(this, llomake);
            nappula_kaynnin_lisays.Visible = false;
            nappula_poista.Visible = false;
            this.Enabled = true;

            paivitaValittuAsiakas();
        }

        /// <summary>
        /// The existing-customer variant of the referral link.
        /// </summary>
        public void OpenExistingWithReferral(DispatchForm llomake, Asiakas vanha)
        {
            this.Enabled = false;
            lahetelomake = llomake;
            Show();
            this.Refresh();
            kontrolleri = new CustomerFormPresenter(this, vanha, llomake);
            nappula_kaynnin_lisays.Visible = false;
            nappula_poista.Visible = false;
            this.Enabled = true;

            label_maksamattomia.Visible = vanha.onkoMaksamattomiaLaskuja().Count > 0;

            paivitaValittuAsiakas();
        }
        /// <summary>
        /// Unlocks the same set of controls that DisableEditing locks; a control added to one
        /// method must be added to the other. Text boxes switch ReadOnly so their contents stay
        /// readable, while the checkbox, combo box and buttons switch Enabled.
        /// </summary>
        public void EnableEditing()
        {
            boxi_etunimi.ReadOnly = false;
            boxi_sukunimi.ReadOnly = false;
            boxi_puhelinnumero.ReadOnly = false;
            boxi_osoite.ReadOnly = false;
            boxi_syntymavuosi.ReadOnly = false;
            boxi_teksti1.ReadOnly = false;
            boxi_teksti2.ReadOnly = false;
            boxi_teksti3.ReadOnly = false;
            boxi_teksti4.ReadOnly = false;
            boxi_sahkoposti.ReadOnly = false;
            checkBox_luku1.Enabled = true;
            combo_asiakasryhma.Enabled = true;
            text_ynimi.ReadOnly = false;
            text_ytunnus.ReadOnly = false;
            button_lisaa_arvio.Enabled = true;
            button_lausunto_uusi.Enabled = true;
            nappula_kaynnin_lisays.Enabled = true;
            button_uusi_lahete.Enabled = true;

        }
        /// <summary>
        /// Exact mirror of EnableEditing, locking the customer data fields and the buttons that add
        /// assessments, statements, visits and referrals.
        /// </summary>
        public void DisableEditing()
        {

            boxi_etunimi.ReadOnly = true;
            boxi_sukunimi.ReadOnly = true;
            boxi_puhelinnumero.ReadOnly = true;
            boxi_osoite.ReadOnly = true;
            boxi_syntymavuosi.ReadOnly = true;
            boxi_teksti1.ReadOnly = true;
            boxi_teksti2.ReadOnly = true;
            boxi_teksti3.ReadOnly = true;
            boxi_teksti4.ReadOnly = true;
            boxi_sahkoposti.ReadOnly = true;
            checkBox_luku1.Enabled = false;
            combo_asiakasryhma.Enabled = false;
            text_ynimi.ReadOnly = true;
            text_ytunnus.ReadOnly = true;
            button_lisaa_arvio.Enabled = false;
            button_lausunto_uusi.Enabled = false;
            nappula_kaynnin_lisays.Enabled = false;
            button_uusi_lahete.Enabled = false;
        }

        /// <summary>
        /// Ascending by date, in the form List&lt;T&gt;.Sort accepts. For 1 January and 1 February
        /// it returns a negative value, so January comes first. List.Sort is not stable, so records
        /// with equal dates may come out in either order.
        /// </summary>
        private static Comparison<Arvio> ArvioOrder = delegate(Arvio arvio1, Arvio arvio2)
        {
            return DateTime.Compare(arvio1.Paivamaara, arvio2.Paivamaara);
        };
        /// <summary>
        /// The same ascending date order for statements; the parameter names are reused from the
        /// assessment comparer.
        /// </summary>
        private static Comparison<Lausunto> LausuntoOrder = delegate(Lausunto arvio1, Lausunto arvio2)
        {
            return DateTime.Compare(arvio1.Paivamaara, arvio2.Paivamaara);
        };
        /// <summary>
        /// The same ascending date order for referrals.
        /// </summary>
        private static Comparison<Lahete> LaheteOrder = delegate(Lahete arvio1, Lahete arvio2)
        {
            return DateTime.Compare(arvio1.Paivamaara, arvio2.Paivamaara);
        };
        /// <summary>
        /// Descending: the arguments are passed to DateTime.Compare in swapped order, so 1 February
        /// sorts before 1 January.
        /// </summary>
        private static Comparison<Arvio> ArvioOrderSecond = delegate(Arvio arvio1, Arvio arvio2)
        {
            return DateTime.Compare(arvio2.Paivamaara, arvio1.Paivamaara);
        };
        /// <summary>
        /// Ascending date order for visits.
        /// </summary>
        private static Comparison<Kaynti> KayntiOrder = delegate(Kaynti kaynti1, Kaynti kaynti2)
        {
            return DateTime.Compare(kaynti1.Paivamaara, kaynti2.Paivamaara);
        };
        /// <summary>
        /// Descending date order for visits, again by swapping the arguments, which puts the newest
        /// visit first.
        /// </summary>
        private static Comparison<Kaynti> KayntiOrderSecond = delegate(Kaynti kaynti1, Kaynti kaynti2)
        {
            return DateTime.Compare(kaynti2.Paivamaara, kaynti1.Paivamaara);
        };
    }
