/*
 * Builds and fills a settings dialog for the MainForm that opens it. The constructor lists the
 * selectable languages and preselects the current one, then sets captions, loads the saved values
 * and logo, and locks the fields, in that order. paivitaTekstit gives almost every visible caption
 * its text through Translator.Translate, using the section "Asetuksetlomake" and a key for each
 * control. Two license flags choose between a normal and a demo text, and the options of the
 * grid's permission column are added only once per form instance. valitseValilehti lets a caller
 * open the dialog on a given tab by index.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

public partial class SettingsForm : Form
{
    // Ids of the checklist items after the twelve fixed ones (0-11).
    private const int LIST_VARAUSNAKYMA_POISTETUT = 12;
    private const int LIST_ASIAKASLOMAKE_UUSI_NAKYMA = 13;
    private const int LIST_NAYTA_LISAVARIT = 14;
    private const int LIST_NAYTA_TAUKOJEN_LISATIEDOT = 15;

    private System.ComponentModel.IContainer components;
    /// <summary>
    /// The MainForm instance given to the constructor. It is stored here, but no code shown in this
    /// file reads it.
    /// </summary>
    private MainForm paa_ikkuna;
    /// <summary>
    /// Starts as the value of Settings.BookingFont, read in the constructor before
    /// InitializeComponent runs. It is a working value held in the form, kept apart from the
    /// Settings property itself.
    /// </summary>
    private Font temp_font;
    private Image yrityksenLogo;
    /// <summary>
    /// The language id that is active when the dialog opens. The constructor compares it with each
    /// Translator's Id to decide which combo entry to preselect.
    /// </summary>
    private int alkuperainen_kieli;
    /// <summary>
    /// Holds the two translated options of the grid's combo column, in the order they are added to
    /// that column: index 0 first, index 1 second. The list being empty is what tells
    /// paivitaTekstit that the column has not been filled yet.
    /// </summary>
    private List<string> combo_arvot = new List<string>();

    /// <summary>
    /// Opens with the saved settings filled in and locked; checkBox1 unlocks them.
    /// </summary>
    public SettingsForm(MainForm paa_ikkuna)
    {
        this.paa_ikkuna = paa_ikkuna;
        // The current language is read before any control exists. The combo can only be matched
        // against this id, because the combo's positions are not language ids.
        alkuperainen_kieli = Translator.CurrentLanguage;
        temp_font = Settings.BookingFont;
        // Creates the controls. The language loop and all four calls below use controls, so this
        // call must come before them or they would hit null fields.
        InitializeComponent();
        // Only languages whose Type is 0 are offered. A skipped language takes no slot in the
        // combo, so a combo index is only the position among the listed languages and cannot be
        // used as a language id.
        foreach (Translator kieli in Translator.Languages)
        {
            if (kieli.Type == 0)
            {
                comboBox_kieli.Items.Add(kieli.Name);
                // Items.Count - 1 is the index of the item just added, so the selection lands on
                // the matching language. Example: if the current language is the third Type 0
                // entry, its Add makes Count 3 and SelectedIndex becomes 2. If no Type 0 language
                // has the current id, nothing is selected and SelectedIndex stays at -1.
                if (kieli.Id == alkuperainen_kieli)
                    comboBox_kieli.SelectedIndex = comboBox_kieli.Items.Count - 1;
            }
        }
        // Captions are set before the saved values and the logo are loaded, and locking the fields
        // is the last step of construction.
        paivitaTekstit();
        taytaTekstiKentat();
        showLogo();
        alaSalliMuokkausta();
    }


    private void paivitaTekstit()
    {
        // Every lookup in this method uses the section "Asetuksetlomake". Only the key changes, so
        // a missing or renamed key affects just that one control's text.
        this.Text = Translator.Translate("Asetuksetlomake", "form_otsikko");

        label_palvelinosoite.Text = Translator.Translate("Asetuksetlomake", "label_palvelinosoite");
        label_tietokanta.Text = Translator.Translate("Asetuksetlomake", "label_tietokanta");
        label_kayttajatunnus.Text = Translator.Translate("Asetuksetlomake", "label_kayttajatunnus");
        label_salasana.Text = Translator.Translate("Asetuksetlomake", "label_salasana");
        label_salasana_uudelleen.Text = Translator.Translate("Asetuksetlomake", "label_salasana_uudelleen");
        label_vanha_kayttajatunnus.Text = Translator.Translate("Asetuksetlomake", "label_vanha_kayttajatunnus");
        label_vanha_salasana.Text = Translator.Translate("Asetuksetlomake", "label_vanha_salasana");
        label_uusi_kayttajatunnus.Text = Translator.Translate("Asetuksetlomake", "label_uusi_kayttajatunnus");
        label_uusi_salasana.Text = Translator.Translate("Asetuksetlomake", "label_uusi_salasana");
        label_uusi_salasana_uudelleen.Text = Translator.Translate("Asetuksetlomake", "label_uusi_salasana_uudelleen");

        label_kieli.Text = Translator.Translate("Asetuksetlomake", "label_kieli");
        label_solunleveys.Text = Translator.Translate("Asetuksetlomake", "label_solunleveys");
        label_tuote_alv.Text = Translator.Translate("Asetuksetlomake", "label_tuote_alv");
        label_palvelu_alv.Text = Translator.Translate("Asetuksetlomake", "label_palvelu_alv");
        // The key does not follow the control's name here: label15 reads "label_turvallisuustaso".
        // Renaming the control in the designer needs no change to the key, and the key must stay
        // matched to the translation data.
        label15.Text = Translator.Translate("Asetuksetlomake", "label_turvallisuustaso");

        label_fontti.Text = Translator.Translate("Asetuksetlomake", "label_fontti");
        label_logo.Text = Translator.Translate("Asetuksetlomake", "label_logo");

        // These keys are shorter than the control names ("label_vyksikko", "label_vkorko"). The
        // key has to be looked up as written, not built from the control name.
        label_varausyksikko.Text = Translator.Translate("Asetuksetlomake", "label_vyksikko");
        label_varausyksikko_ohje.Text = Translator.Translate("Asetuksetlomake", "label_vyksikko_ohje");
        label_muokattavat.Text = Translator.Translate("Asetuksetlomake", "label_muokattavat");
        label_vkorko.Text = Translator.Translate("Asetuksetlomake", "label_vkorko");

        label_tekija_jarj.Text = Translator.Translate("Asetuksetlomake", "label_tekija_jarj");

        label_turvallisuus.Text = Translator.Translate("Asetuksetlomake", "label_turvallisuus");

        label_omavastuu.Text = Translator.Translate("Asetuksetlomake", "label_kelan_omavastuu");
        label_voimassaolo.Text = Translator.Translate("Asetuksetlomake", "label_lahetteen_voimassaolo");

        checkBox1.Text = Translator.Translate("Asetuksetlomake", "check_salli_muokkaus");
        // These three checkboxes use keys with a "radio_taso_" prefix, numbered 0 to 2 in the
        // order shown.
        checkbox_ei_suojausta.Text = Translator.Translate("Asetuksetlomake", "radio_taso_0");
        checkbox_ei_kirjautumista.Text = Translator.Translate("Asetuksetlomake", "radio_taso_1");
        checkbox_kirjautuminen.Text = Translator.Translate("Asetuksetlomake", "radio_taso_2");

        radiobutton_pystytaso.Text = Translator.Translate("Asetuksetlomake", "radio_pysty");
        radiobutton_vaakataso.Text = Translator.Translate("Asetuksetlomake", "radio_vaaka");
        radiobutton_paiva.Text = Translator.Translate("Asetuksetlomake", "radio_paiva");
        radiobutton_viikko.Text = Translator.Translate("Asetuksetlomake", "radio_viikko");

        tabPage1.Text = Translator.Translate("Asetuksetlomake", "tab_yhteys");
        tabPage2.Text = Translator.Translate("Asetuksetlomake", "tab_yleiset");
        tabPage3.Text = Translator.Translate("Asetuksetlomake", "tab_paakayttaja");
        tab_varit.Text = Translator.Translate("Asetuksetlomake", "tab_varit");
        tab_ulkoasu.Text = Translator.Translate("Asetuksetlomake", "tab_ulkoasu");
        tab_logo.Text = Translator.Translate("Asetuksetlomake", "tab_logo");
        tab_muokattavat.Text = Translator.Translate("Asetuksetlomake", "tab_muokattavat");
        tab_turvallisuus.Text = Translator.Translate("Asetuksetlomake", "tab_turvallisuus");
        tab_kela.Text = Translator.Translate("Asetuksetlomake", "tab_kela");

        groupBox1.Text = Translator.Translate("Asetuksetlomake", "group_yhteys");
        groupBox2.Text = Translator.Translate("Asetuksetlomake", "group_yleiset");
        groupBox3.Text = Translator.Translate("Asetuksetlomake", "group_paakayttaja");
        groupBox4.Text = Translator.Translate("Asetuksetlomake", "group_varausnakyma");
        groupBox5.Text = Translator.Translate("Asetuksetlomake", "group_viikkonakyma");
        group_varit.Text = Translator.Translate("Asetuksetlomake", "group_varit");
        group_ulkoasu.Text = Translator.Translate("Asetuksetlomake", "group_ulkoasu");
        group_logo.Text = Translator.Translate("Asetuksetlomake", "group_logo");
        group_muokattavat.Text = Translator.Translate("Asetuksetlomake", "group_muokattavat");
        group_turvallisuus.Text = Translator.Translate("Asetuksetlomake", "group_turvallisuus");

        // The cancel button takes the "button_sulje" text. The key is chosen by what the button
        // shows, not by the control's name.
        nappula_peruuta.Text = Translator.Translate("Asetuksetlomake", "button_sulje");
        nappula_tallenna.Text = Translator.Translate("Asetuksetlomake", "button_tallenna");
        button_fontti.Text = Translator.Translate("Asetuksetlomake", "button_fontti");
        button_logo_valitse.Text = Translator.Translate("Asetuksetlomake", "button_logo_valitse");
        button_logo_poista.Text = Translator.Translate("Asetuksetlomake", "button_logo_poista");

        check_muokattava1.Text = Translator.Translate("Asetuksetlomake", "check_muokattava1");
        check_muokattava2.Text = Translator.Translate("Asetuksetlomake", "check_muokattava2");
        check_0alv.Text = Translator.Translate("Asetuksetlomake", "check_0alv");
        group_vapaasti.Text = Translator.Translate("Asetuksetlomake", "group_vapaasti_valittavat");
        // All three labels share one key. Changing that one translation changes the text of all
        // three.
        label_normaali1.Text = Translator.Translate("Asetuksetlomake", "label_normaalivarit");
        label_normaali2.Text = Translator.Translate("Asetuksetlomake", "label_normaalivarit");
        label_normaali3.Text = Translator.Translate("Asetuksetlomake", "label_normaalivarit");
        label_bic.Text = Translator.Translate("Asetuksetlomake", "label_bic");
        label_lasku_fontti.Text = Translator.Translate("Asetuksetlomake", "label_lasku_fontti");
        labelKorvausprosentti.Text = Translator.Translate("Asetuksetlomake", "label_korvausprosentti");
        labelMaksuhuomautus.Text = Translator.Translate("Asetuksetlomake", "label_maksuhuomautusviesti");

        check_kryptaa_kanta.Text = Translator.Translate("Asetuksetlomake", "check_turv_kryptaa");
        check_vaadi_kirjautuminen.Text = Translator.Translate("Asetuksetlomake", "check_vaadi_kirjautuminen");

        text_varaus.Text = Translator.Translate("Asetuksetlomake", "vari_varaus");
        text_nettivaraus.Text = Translator.Translate("Asetuksetlomake", "vari_nettivaraus");
        text_ei_saapunut.Text = Translator.Translate("Asetuksetlomake", "vari_ei_saapunut");
        text_tauko.Text = Translator.Translate("Asetuksetlomake", "vari_tauko");
        text_ruokatauko.Text = Translator.Translate("Asetuksetlomake", "vari_ruokatauko");
        text_poissaolo.Text = Translator.Translate("Asetuksetlomake", "vari_poissaolo");
        text_tyoryhma.Text = Translator.Translate("Asetuksetlomake", "vari_tyoryhma");
        text_kiinni.Text = Translator.Translate("Asetuksetlomake", "vari_kiinni");
        text_tausta.Text = Translator.Translate("Asetuksetlomake", "vari_tausta");
        text_tyhja.Text = Translator.Translate("Asetuksetlomake", "vari_tyhja");
        text_valinta.Text = Translator.Translate("Asetuksetlomake", "vari_valinta");
        text_reunat.Text = Translator.Translate("Asetuksetlomake", "vari_reunat");
        text_lasku.Text = Translator.Translate("Asetuksetlomake", "vari_lasku");
        text_maksettu.Text = Translator.Translate("Asetuksetlomake", "vari_maksettu");
        text_kaynti_varaus.Text = Translator.Translate("Asetuksetlomake", "vari_kaynti");

        // The twenty background buttons all use one key. A single translation entry therefore
        // controls all of their texts.
        button_tausta_varaus.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_nettivaraus.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_ei_saapunut.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_tauko.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_ruokatauko.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_poissaolo.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_tyoryhma.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_kiinni.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_tausta.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_tyhja.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_valinta.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_reunat.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_lasku.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_maksettu.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_muokattava1.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_muokattava2.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_kaynti.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_vapaa1.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_vapaa2.Text = Translator.Translate("Asetuksetlomake", "button_tausta");
        button_tausta_vapaa3.Text = Translator.Translate("Asetuksetlomake", "button_tausta");

        // Only sixteen text buttons are listed, against twenty background buttons. The rows
        // kiinni, tausta, tyhja and reunat get a background button caption but no text button
        // caption here.
        button_teksti_varaus.Text = Translator.Translate("Asetuksetlomake", "button_teksti");
        button_teksti_nettivaraus.Text = Translator.Translate("Asetuksetlomake", "button_teksti");
        button_teksti_ei_saapunut.Text = Translator.Translate("Asetuksetlomake", "button_teksti");
        button_teksti_tauko.Text = Translator.Translate("Asetuksetlomake", "button_teksti");
        button_teksti_ruokatauko.Text = Translator.Translate("Asetuksetlomake", "button_teksti");
        button_teksti_poissaolo.Text = Translator.Translate("Asetuksetlomake", "button_teksti");
        button_teksti_tyoryhma.Text = Translator.Translate("Asetuksetlomake", "button_teksti");
        button_teksti_valinta.Text = Translator.Translate("Asetuksetlomake", "button_teksti");
        button_teksti_lasku.Text = Translator.Translate("Asetuksetlomake", "button_teksti");
        button_teksti_maksettu.Text = Translator.Translate("Asetuksetlomake", "button_teksti");
        button_teksti_muokattava1.Text = Translator.Translate("Asetuksetlomake", "button_teksti");
        button_teksti_muokattava2.Text = Translator.Translate("Asetuksetlomake", "button_teksti");
        button_teksti_kaynti.Text = Translator.Translate("Asetuksetlomake", "button_teksti");
        button_teksti_vapaa1.Text = Translator.Translate("Asetuksetlomake", "button_teksti");
        button_teksti_vapaa2.Text = Translator.Translate("Asetuksetlomake", "button_teksti");
        button_teksti_vapaa3.Text = Translator.Translate("Asetuksetlomake", "button_teksti");

        // These six boxes show saved values from Settings, not translations. Each call to this
        // method writes them again from Settings, which replaces anything typed into them that has
        // not been saved.
        text_vapaa1_on.Text = Settings.Vapaa1_on;
        text_vapaa2_on.Text = Settings.Vapaa2_on;
        text_vapaa3_on.Text = Settings.Vapaa3_on;
        text_vapaa1_ei.Text = Settings.Vapaa1_ei;
        text_vapaa2_ei.Text = Settings.Vapaa2_ei;
        text_vapaa3_ei.Text = Settings.Vapaa3_ei;

        tab_ytiedot.Text = Translator.Translate("Asetuksetlomake", "tab_ytiedot");
        group_ytiedot.Text = Translator.Translate("Asetuksetlomake", "group_ytiedot");
        group_tilinumerot.Text = Translator.Translate("Asetuksetlomake", "group_tilinumerot");

        label_ynimi.Text = Translator.Translate("Asetuksetlomake", "label_ynimi");
        label_yosoite.Text = Translator.Translate("Asetuksetlomake", "label_yosoite");
        label_ypnumero.Text = Translator.Translate("Asetuksetlomake", "label_ypnumero");
        label_yppaikka.Text = Translator.Translate("Asetuksetlomake", "label_yppaikka");
        label_ypuhelin.Text = Translator.Translate("Asetuksetlomake", "label_ypuhelin");
        label_yfax.Text = Translator.Translate("Asetuksetlomake", "label_yfax");
        label_yemail.Text = Translator.Translate("Asetuksetlomake", "label_yemail");
        label_ywww.Text = Translator.Translate("Asetuksetlomake", "label_ywww");
        label_ytunnus.Text = Translator.Translate("Asetuksetlomake", "label_ytunnus");
        label_pankki.Text = Translator.Translate("Asetuksetlomake", "label_pankki");
        label_tilinumero.Text = Translator.Translate("Asetuksetlomake", "label_tilinumero");
        label_ohje_vapaasti_valittavat.Text = Translator.Translate("Asetuksetlomake", "label_vapaasti_valittavat");
        label_saie.Text = Translator.Translate("Asetuksetlomake", "label_saie");
        label_viive.Text = Translator.Translate("Asetuksetlomake", "label_viive");

        radio_tiukka.Text = Translator.Translate("Asetuksetlomake", "radio_tiukka");
        radio_kevyt.Text = Translator.Translate("Asetuksetlomake", "radio_kevyt");
        label_nimet_naytto.Text = Translator.Translate("Asetuksetlomake", "label_nimet_naytto");
        label_nimet_haku.Text = Translator.Translate("Asetuksetlomake", "label_nimet_haku");
        label_tyovuorokesto.Text = Translator.Translate("Asetuksetlomake", "label_tyovuorokesto");

        tabLaskutus.Text = Translator.Translate("Asetuksetlomake", "tab_laskutus");

        groupSahkoposti.Text = Translator.Translate("Asetuksetlomake", "group_sahkoposti");
        label_mail_ohje.Text = Translator.Translate("Asetuksetlomake", "label_mail_ohje");
        label_mail_palvelin.Text = Translator.Translate("Asetuksetlomake", "label_mail_palvelin");
        label_mail_portti.Text = Translator.Translate("Asetuksetlomake", "label_mail_portti");
        label_mail_kayttajatunnus.Text = Translator.Translate("Asetuksetlomake", "label_mail_kayttajatunnus");
        label_mail_salasana.Text = Translator.Translate("Asetuksetlomake", "label_mail_salasana");
        label_mail_lahettaja.Text = Translator.Translate("Asetuksetlomake", "label_mail_lahettaja");

        // The license flag picks between two keys for the same label. Only the text changes here;
        // nothing in this method enables or disables any control.
        if (LicenseForm.SalliViestinta)
        {
            label_viestinta.Text = Translator.Translate("Asetuksetlomake", "label_viestinta");
        }
        else
        {
            label_viestinta.Text = Translator.Translate("Asetuksetlomake", "label_viestinta_demo");
        }

        tab_viestinta.Text = Translator.Translate("Asetuksetlomake", "tab_viestinta");
        group_viestinta.Text = Translator.Translate("Asetuksetlomake", "group_viestinta");
        check_muistio.Text = Translator.Translate("Asetuksetlomake", "check_muistio");
        check_pikaviestin.Text = Translator.Translate("Asetuksetlomake", "check_pikaviestin");
        check_nayta_viestit.Text = Translator.Translate("Asetuksetlomake", "check_nayta_viestit");
        label_nimimerkki.Text = Translator.Translate("Asetuksetlomake", "label_nimimerkki");
        label_pikav_viive.Text = Translator.Translate("Asetuksetlomake", "label_pikav_viive");

        // The three checkboxes share the key "check_vapaa", so all three show the same caption.
        check_vapaa1.Text = Translator.Translate("Asetuksetlomake", "check_vapaa");
        check_vapaa2.Text = Translator.Translate("Asetuksetlomake", "check_vapaa");
        check_vapaa3.Text = Translator.Translate("Asetuksetlomake", "check_vapaa");

        label_maksuaika.Text = Translator.Translate("Asetuksetlomake", "label_maksuaika");

        // The "as" cast gives null if column 2 is not a DataGridViewComboBoxColumn. The first
        // Items.Add below would then throw. This only matters on the pass where combo_arvot is
        // still empty, because later passes do not touch combo_sara.
        DataGridViewComboBoxColumn combo_sara = dataGridView1.Columns[2] as DataGridViewComboBoxColumn;
        // The column is filled only while the list is empty. A later call therefore adds no
        // duplicate items, but the items keep the language that was active on the first call.
        if (combo_arvot.Count == 0)
        {
            combo_arvot.Add(Translator.Translate("Asetuksetlomake", "turv_salli_kaikki"));
            combo_arvot.Add(Translator.Translate("Asetuksetlomake", "turv_salli_omat"));
            // The items are added in list order, so combo_arvot[i] and the column's item i are the
            // same string. Code that compares a cell value with combo_arvot relies on this order.
            combo_sara.Items.Add(combo_arvot[0]);
            combo_sara.Items.Add(combo_arvot[1]);
        }

        group_etayhteys.Text = Translator.Translate("Asetuksetlomake", "group_etayhteys");
        label_etayhteys_portti.Text = Translator.Translate("Asetuksetlomake", "label_etayhteys_portti");
        check_etayhteys.Text = Translator.Translate("Asetuksetlomake", "check_etayhteys");

        tab_pankki.Text = Translator.Translate("Asetuksetlomake", "tab_pankki");
        group_pankki.Text = Translator.Translate("Asetuksetlomake", "group_pankki");
        group_pankki_valinta.Text = Translator.Translate("Asetuksetlomake", "group_pankki_valittu");
        // As with label_viestinta, the license flag selects between the normal key and its "_demo"
        // variant for the bank instructions.
        if (LicenseForm.SalliKonekTiliotePankista)
        {
            label_pankki_ohje.Text = Translator.Translate("Asetuksetlomake", "label_pankki_ohje");
        }
        else
        {
            label_pankki_ohje.Text = Translator.Translate("Asetuksetlomake", "label_pankki_ohje_demo");
        }
        label_pankki_asiakasnumero.Text = Translator.Translate("Asetuksetlomake", "label_pankki_asiakasnumero");
        label_pankki_aineistoryhma.Text = Translator.Translate("Asetuksetlomake", "label_pankki_aineistoryhma");
        label_pankki_client_sert.Text = Translator.Translate("Asetuksetlomake", "label_pankki_client_sert");
        label_pankki_server_sert.Text = Translator.Translate("Asetuksetlomake", "label_pankki_server_sert");
        label_pankki_portti.Text = Translator.Translate("Asetuksetlomake", "label_pankki_portti");
        check_pankki_edistynyt.Text = Translator.Translate("Asetuksetlomake", "check_pankki_edistynyt");
        check_pankki_debug.Text = Translator.Translate("Asetuksetlomake", "check_pankki_debug");
        // The caption comes from Settings data, not from Translator: it is the first field of the
        // first entry in Settings.Pankit. At least one entry with one element must exist, or the
        // indexing throws.
        radio_pankki_1.Text = Settings.Pankit[0][0];
    }

    /// <summary>
    /// Selects a tab in tabControl1 by its position in the tab order, starting at 0. The number
    /// refers to that position, not to a named page.
    /// </summary>
    public void valitseValilehti(int numero)
    {
        // Any exception from setting SelectedIndex is caught and dropped. An index the control
        // rejects leaves the current tab selected and gives the caller no error.
        try
        {
            tabControl1.SelectedIndex = numero;
        }
        catch (Exception) { }
    }

}
