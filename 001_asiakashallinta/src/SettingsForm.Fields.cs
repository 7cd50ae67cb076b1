/*
 * Fills the settings form's controls from the static Settings values, locks those controls for
 * read-only viewing, previews the language chosen in a combo, and lets the user pick background
 * colours through colour dialogs. taytaTekstiKentat copies each setting into its control, and
 * alaSalliMuokkausta turns off editing of those same controls without changing what they show.
 * Language choice writes Translator.CurrentLanguage straight away so the form's texts can be
 * redrawn, and the FormClosed handler puts back alkuperainen_kieli on every way the form closes.
 * The colour buttons change only the preview boxes' colours; nothing in this code writes a chosen
 * colour back to Settings.
 */
using NHibernate;
using NHibernate.Criterion;
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;
using asiakashallinta;

public partial class SettingsForm : Form {
    /// <summary>
    /// Switches every settings editor to a view-only state and never reverses it. Text fields
    /// mostly get ReadOnly = true, so their text stays shown and selectable. Other controls, and
    /// some text fields, get Enabled = false, which blocks all input. The coloured preview boxes
    /// such as text_varaus are not touched, because they stay read-only through their buttons being
    /// disabled. A control added to the form stays editable in this state unless it is also listed
    /// here.
    /// </summary>
    private void alaSalliMuokkausta() {
        boxi_tietokanta.ReadOnly = true;
        boxi_kayttajatunnus.ReadOnly = true;
        boxi_palvelinosoite.ReadOnly = true;
        boxi_salasana.ReadOnly = true;
        boxi_salasana_uudelleen.ReadOnly = true;
        // These old and new credential fields are disabled rather than made read-only, so they
        // cannot be focused at all, not even to select text.
        boxi_vanha_kayttajatunnus.Enabled = false;
        boxi_vanha_salasana.Enabled = false;
        boxi_uusi_kayttajatunnus.Enabled = false;
        boxi_uusi_salasana.Enabled = false;
        boxi_uusi_salasana_uudelleen.Enabled = false;

        // Disabled radio buttons keep their Checked state, so the orientation and view loaded by
        // taytaTekstiKentat still show.
        radiobutton_pystytaso.Enabled = false;
        radiobutton_vaakataso.Enabled = false;
        radiobutton_paiva.Enabled = false;
        radiobutton_viikko.Enabled = false;

        comboBox_kieli.Enabled = false;

        checkbox_ei_suojausta.Enabled = false;
        checkbox_ei_kirjautumista.Enabled = false;
        checkbox_kirjautuminen.Enabled = false;

        solunleveys.Enabled = false;
        numeric_tuote_alv.Enabled = false;
        numeric_palvelu_alv.Enabled = false;
        button_fontti.Enabled = false;
        radio_kevyt.Enabled = false;
        radio_tiukka.Enabled = false;
        combo_viive.Enabled = false;
        combo_varausyksikko.Enabled = false;
        button_logo_poista.Enabled = false;
        button_logo_valitse.Enabled = false;
        combo_nimet_naytto.Enabled = false;
        combo_nimet_haku.Enabled = false;
        check_muokattava1.Enabled = false;
        check_muokattava2.Enabled = false;
        text_muokattava1.ReadOnly = true;
        text_muokattava2.ReadOnly = true;
        numeric_tyovuorokesto.Enabled = false;
        numeric_vkorko.Enabled = false;
        combo_tekija_jarj.Enabled = false;
        solunkorkeus.Enabled = false;
        check_kryptaa_kanta.Enabled = false;
        numericMaksuaika.Enabled = false;
        check_0alv.Enabled = false;
        text_0alv.ReadOnly = true;
        check_vaadi_kirjautuminen.Enabled = false;
        check_etayhteys.Enabled = false;
        text_etayhteys_portti.ReadOnly = true;
        numeric_lasku_fontti.Enabled = false;
        numericKorvausprosentti.Enabled = false;
        numericUpDown_omavastuu.Enabled = false;
        numericUpDown_voimassaolo.Enabled = false;
        textMaksuhuomautus.Enabled = false;

        check_muistio.Enabled = false;
        check_pikaviestin.Enabled = false;
        text_nimimerkki.Enabled = false;
        combo_pikav_viive.Enabled = false;
        check_nayta_viestit.Enabled = false;
        // Disabling whole list and grid controls keeps each item's check state and each cell's
        // value visible while blocking changes to any of them.
        checkedListBox1.Enabled = false;
        dataGridView1.Enabled = false;
        checkedListBox3.Enabled = false;

        text_ynimi.ReadOnly = true;
        text_yosoite.ReadOnly = true;
        text_ypnumero.ReadOnly = true;
        text_yppaikka.ReadOnly = true;
        text_ypuhelin.ReadOnly = true;
        text_yfax.ReadOnly = true;
        text_yemail.ReadOnly = true;
        text_ywww.ReadOnly = true;
        text_ytunnus.ReadOnly = true;

        text_vapaa1_on.ReadOnly = true;
        text_vapaa1_ei.ReadOnly = true;
        text_vapaa2_on.ReadOnly = true;
        text_vapaa2_ei.ReadOnly = true;
        text_vapaa3_on.ReadOnly = true;
        text_vapaa3_ei.ReadOnly = true;

        text_mail_palvelin.Enabled = false;
        text_mail_kayttajatunnus.Enabled = false;
        text_mail_portti.Enabled = false;
        text_mail_salasana.Enabled = false;
        text_mail_lahettaja.Enabled = false;

        text_tili1_pankki.ReadOnly = true;
        text_tili2_pankki.ReadOnly = true;
        text_tili3_pankki.ReadOnly = true;
        text_tili4_pankki.ReadOnly = true;
        text_tili1_numero.ReadOnly = true;
        text_tili2_numero.ReadOnly = true;
        text_tili3_numero.ReadOnly = true;
        text_tili4_numero.ReadOnly = true;
        text_tili1_bic.ReadOnly = true;
        text_tili2_bic.ReadOnly = true;
        text_tili3_bic.ReadOnly = true;
        text_tili4_bic.ReadOnly = true;

        // There are twenty background buttons but only sixteen text-colour buttons. Closed,
        // background, empty and borders have no text colour, which matches the sixteen ForeColor
        // assignments in taytaTekstiKentat.
        button_tausta_varaus.Enabled = false;
        button_tausta_nettivaraus.Enabled = false;
        button_tausta_ei_saapunut.Enabled = false;
        button_tausta_tauko.Enabled = false;
        button_tausta_ruokatauko.Enabled = false;
        button_tausta_poissaolo.Enabled = false;
        button_tausta_tyoryhma.Enabled = false;
        button_tausta_kiinni.Enabled = false;
        button_tausta_tausta.Enabled = false;
        button_tausta_tyhja.Enabled = false;
        button_tausta_valinta.Enabled = false;
        button_tausta_reunat.Enabled = false;
        button_tausta_lasku.Enabled = false;
        button_tausta_maksettu.Enabled = false;
        button_tausta_muokattava1.Enabled = false;
        button_tausta_muokattava2.Enabled = false;
        button_tausta_kaynti.Enabled = false;
        button_tausta_vapaa1.Enabled = false;
        button_tausta_vapaa2.Enabled = false;
        button_tausta_vapaa3.Enabled = false;
        button_teksti_varaus.Enabled = false;
        button_teksti_nettivaraus.Enabled = false;
        button_teksti_ei_saapunut.Enabled = false;
        button_teksti_tauko.Enabled = false;
        button_teksti_ruokatauko.Enabled = false;
        button_teksti_poissaolo.Enabled = false;
        button_teksti_tyoryhma.Enabled = false;
        button_teksti_valinta.Enabled = false;
        button_teksti_lasku.Enabled = false;
        button_teksti_maksettu.Enabled = false;
        button_teksti_muokattava1.Enabled = false;
        button_teksti_muokattava2.Enabled = false;
        button_teksti_kaynti.Enabled = false;
        button_teksti_vapaa1.Enabled = false;
        button_teksti_vapaa2.Enabled = false;
        button_teksti_vapaa3.Enabled = false;

        check_vapaa1.Enabled = false;
        check_vapaa2.Enabled = false;
        check_vapaa3.Enabled = false;

        // Disabling a group box also disables every control inside it in WinForms, so the bank
        // choice radio buttons placed in it need no lines of their own.
        group_pankki_valinta.Enabled = false;
        text_pankki_aineistoryhma.Enabled = false;
        text_pankki_asiakasnumero.Enabled = false;
        text_pankki_client_cert.Enabled = false;
        text_pankki_server_cert.Enabled = false;
        check_pankki_edistynyt.Enabled = false;
        check_pankki_debug.Enabled = false;
        text_pankki_portti.Enabled = false;

    }

    /// <summary>
    /// Copies each current setting into its control, so the form opens showing the stored values.
    /// The same password goes into both the password box and the repeat box, so the two start out
    /// equal.
    /// </summary>
    private void taytaTekstiKentat() {
        boxi_palvelinosoite.Text = Settings.Server;
        boxi_tietokanta.Text = Settings.Database;
        boxi_kayttajatunnus.Text = Settings.UserId;
        boxi_salasana.Text = Settings.Password;
        boxi_salasana_uudelleen.Text = Settings.Password;
        text_ynimi.Text = Settings.CompanyName;
        text_yosoite.Text = Settings.CompanyAddress;
        text_ypnumero.Text = Settings.CompanyPostCode;
        text_yppaikka.Text = Settings.CompanyPostPlace;
        text_ypuhelin.Text = Settings.CompanyPhone;
        text_yfax.Text = Settings.CompanyFax;
        text_yemail.Text = Settings.CompanyEmail;
        text_ywww.Text = Settings.CompanyWeb;
        text_ytunnus.Text = Settings.CompanyBusinessId;
        text_tili1_pankki.Text = Settings.Account1Bank;
        text_tili2_pankki.Text = Settings.Account2Bank;
        text_tili3_pankki.Text = Settings.Account3Bank;
        // Account 4's bank and number, and all four BIC codes, come from Tili-named properties,
        // while accounts 1 to 3 use Account-named ones. Keep each text box paired with the
        // property that matches its number.
        text_tili4_pankki.Text = Settings.Tili4_pankki;
        text_tili1_numero.Text = Settings.Account1Number;
        text_tili2_numero.Text = Settings.Account2Number;
        text_tili3_numero.Text = Settings.Account3Number;
        text_tili4_numero.Text = Settings.Tili4_numero;
        text_tili1_bic.Text = Settings.Tili1_bic;
        text_tili2_bic.Text = Settings.Tili2_bic;
        text_tili3_bic.Text = Settings.Tili3_bic;
        text_tili4_bic.Text = Settings.Tili4_bic;

        // Each preview box shows one cell type's look: BackColor comes from the background
        // setting, and the ForeColor block below sets the matching text colour.
        text_varaus.BackColor = Settings.BookingBackColor;
        text_nettivaraus.BackColor = Settings.WebBookingBackColor;
        text_ei_saapunut.BackColor = Settings.BackColorNotArrived;
        text_tauko.BackColor = Settings.BackColorBreak;
        text_ruokatauko.BackColor = Settings.BackColorLunchBreak;
        text_poissaolo.BackColor = Settings.BackColorAbsence;
        text_tyoryhma.BackColor = Settings.BackColorStaffGroup;
        text_kiinni.BackColor = Settings.BackColorClosed;
        text_tausta.BackColor = Settings.BackColorBackground;
        text_tyhja.BackColor = Settings.BackColorEmpty;
        text_valinta.BackColor = Settings.BackColorSelection;
        text_reunat.BackColor = Settings.BackColorBorders;
        text_lasku.BackColor = Settings.BackColorInvoice;
        text_maksettu.BackColor = Settings.BackColorPaid;
        text_muokattava1.BackColor = Settings.BackColorEditable1;
        text_muokattava2.BackColor = Settings.BackColorEditable2;
        text_kaynti_varaus.BackColor = Settings.BackColorVisit;
        // Only the _on boxes of the three vapaa entries get colours; the _ei boxes keep their
        // designer colours.
        text_vapaa1_on.BackColor = Settings.Tausta_vapaa1;
        text_vapaa2_on.BackColor = Settings.Tausta_vapaa2;
        text_vapaa3_on.BackColor = Settings.Tausta_vapaa3;

        text_varaus.ForeColor = Settings.TextBooking;
        text_nettivaraus.ForeColor = Settings.TextWebBooking;
        text_ei_saapunut.ForeColor = Settings.TextNotArrived;
        text_tauko.ForeColor = Settings.TextBreak;
        text_ruokatauko.ForeColor = Settings.TextLunchBreak;
        text_poissaolo.ForeColor = Settings.TextAbsence;
        text_tyoryhma.ForeColor = Settings.TextStaffGroup;
        text_valinta.ForeColor = Settings.TextSelection;
        text_lasku.ForeColor = Settings.TextInvoice;
        text_maksettu.ForeColor = Settings.TextPaid;
        text_muokattava1.ForeColor = Settings.TextEditable1;
        text_muokattava2.ForeColor = Settings.TextEditable2;
        text_kaynti_varaus.ForeColor = Settings.TextVisit;
        text_vapaa1_on.ForeColor = Settings.Teksti_vapaa1;
        text_vapaa2_on.ForeColor = Settings.Teksti_vapaa2;
        text_vapaa3_on.ForeColor = Settings.Teksti_vapaa3;
        // SelectedIndex is set straight from an integer setting, so the value must lie between -1
        // and the item count minus one, or an ArgumentOutOfRangeException is thrown. For example,
        // NameDisplayMode 2 needs at least three items.
        combo_nimet_naytto.SelectedIndex = Settings.NameDisplayMode;
        combo_nimet_haku.SelectedIndex = Settings.NameSearchMode;
        check_vapaa1.Checked = Settings.Vapaa1_kaytossa;
        check_vapaa2.Checked = Settings.Vapaa2_kaytossa;
        check_vapaa3.Checked = Settings.Vapaa3_kaytossa;
        check_vaadi_kirjautuminen.Checked = Settings.Turv_tyontekijan_kirjautuminen;
        check_etayhteys.Checked = Settings.Etahallinta_yhteys;
        // Concatenating with "" turns the port number into text, so 8080 becomes "8080".
        text_etayhteys_portti.Text = "" + Settings.Etahallinta_portti;
        textMaksuhuomautus.Text = Settings.Maksuhuomautus_viesti;
        // Each boolean picks one radio button of a pair. True gives the landscape option and false
        // the portrait one; the week and day views work the same way.
        if (Settings.LandscapeView) {
            radiobutton_vaakataso.Checked = true;
        } else {
            radiobutton_pystytaso.Checked = true;
        }
        if (Settings.WeekView) {
            radiobutton_viikko.Checked = true;
        } else {
            radiobutton_paiva.Checked = true;
        }
        // SecurityLevel 0 and 1 have their own boxes, and any other value, including negative ones
        // or values above 2, checks the login box. Only the matching box is set to true here; the
        // other two are not cleared by this code.
        if (Settings.SecurityLevel == 0) {
            checkbox_ei_suojausta.Checked = true;
        } else if (Settings.SecurityLevel == 1) {
            checkbox_ei_kirjautumista.Checked = true;
        } else {
            checkbox_kirjautuminen.Checked = true;
        }

        // NumericUpDown.Value throws ArgumentOutOfRangeException when the value is outside the
        // control's Minimum to Maximum range, so each stored number must fit its control's range.
        solunleveys.Value = Settings.CellWidth;
        solunkorkeus.Value = Settings.CellHeight;
        numeric_tuote_alv.Value = Settings.ProductVat;
        numeric_palvelu_alv.Value = Settings.ServiceVat;
        numeric_vkorko.Value = (decimal)Settings.LatePaymentRate;
        numericMaksuaika.Value = Settings.Laskun_maksuaika;
        numeric_lasku_fontti.Value = Settings.Laskun_tulostuksen_fonttikoko;
        // The cast binds before the multiplication, so the stored fraction is turned into a
        // decimal and then shown as a percentage. For example, 0.15 becomes 15.
        numericKorvausprosentti.Value = (Decimal) Settings.Korvausprosentti*100;
        numericUpDown_omavastuu.Value = Settings.Omavastuu;
        numericUpDown_voimassaolo.Value = Settings.Voimassaolo;
        check_0alv.Checked = Settings.Nayta_laskulla_0alv;
        text_0alv.Text = Settings.Laskun_teksti_0alv;
        check_kryptaa_kanta.Checked = Settings.SecurityEncryptDatabase;

        check_muokattava1.Checked = Settings.ShowEditable1;
        check_muokattava2.Checked = Settings.ShowEditable2;

        text_muokattava1.Text = Settings.Editable1;
        text_muokattava2.Text = Settings.Editable2;

        // The font text is built from the form's temp_font field rather than from a Settings
        // property.
        text_fontti.Text = AppUtilities.DescribeFont(temp_font);
        // Selects the item whose string equals the setting written as text. For example, a delay
        // of 500 selects the item "500". If no item matches, such as 750 when there is no "750"
        // item, the loop ends and SelectedIndex stays as it was. A non-string item gives null
        // through "as" and never matches.
        for (int w = 0; w < combo_viive.Items.Count; w++) {
            String temp = combo_viive.Items[w] as String;
            if (temp == Settings.DatabaseThreadDelay.ToString()) {
                combo_viive.SelectedIndex = w;
                break;
            }
        }
        // Same exact string match for the booking unit. A value with no matching item leaves the
        // current selection unchanged.
        for (int w = 0; w < combo_varausyksikko.Items.Count; w++) {
            String temp = combo_varausyksikko.Items[w] as String;
            if (temp == Settings.BookingUnit.ToString()) {
                combo_varausyksikko.SelectedIndex = w;
                break;
            }
        }
        // Same exact string match for the message delay.
        for (int w = 0; w < combo_pikav_viive.Items.Count; w++) {
            String temp = combo_pikav_viive.Items[w] as String;
            if (temp == Settings.Viestin_viive.ToString()) {
                combo_pikav_viive.SelectedIndex = w;
                break;
            }
        }
        // True selects the light database thread mode (radio_kevyt) and false selects the strict
        // one (radio_tiukka).
        if (Settings.DatabaseThread) {
            radio_kevyt.Checked = true;
        } else {
            radio_tiukka.Checked = true;
        }

        check_muistio.Checked = Settings.Muistio;
        check_pikaviestin.Checked = Settings.Pikaviestin;
        text_nimimerkki.Text = Settings.Viestin_nimi;
        check_nayta_viestit.Checked = Settings.Nayta_pikaviestit;
        numeric_tyovuorokesto.Value = Settings.ShiftListDuration;
        // Like the name combos, StaffOrder must be a valid index into combo_tekija_jarj's items.
        combo_tekija_jarj.SelectedIndex = Settings.StaffOrder;
        // The first bank option is always selected on load; no setting decides which option starts
        // checked.
        radio_pankki_1.Checked = true;
        text_mail_palvelin.Text = Settings.Mail_palvelin;
        text_mail_portti.Text = "" + Settings.Mail_portti;
        text_mail_kayttajatunnus.Text = Settings.Mail_kayttaja;
        text_mail_salasana.Text = Settings.Mail_salasana;
        text_mail_lahettaja.Text = Settings.Mail_lahettaja;

        text_pankki_asiakasnumero.Text = Settings.Pankki_asiakasnumero;
        text_pankki_aineistoryhma.Text = Settings.Pankki_aineistoryhma;
        text_pankki_client_cert.Text = Settings.Pankki_client_cert_serial;
        text_pankki_server_cert.Text = Settings.Pankki_server_cert_serial;
        text_pankki_portti.Text = "" + Settings.Pankki_portti;
        check_pankki_debug.Checked = Settings.Pankki_debug;

        // Clearing first means a second call rebuilds the list instead of adding the items again.
        // The first ApuLuokka argument is the item's integer id, and Add's second argument sets
        // its checked state.
        checkedListBox1.Items.Clear();
        checkedListBox1.Items.Add(new ApuLuokka(0, Translator.Translate("Asetuksetlomake", "check_korosta_nyky")), Settings.HighlightNow);
        checkedListBox1.Items.Add(new ApuLuokka(1, Translator.Translate("Asetuksetlomake", "check_nayta_lisatiedot")), Settings.ShowBookingDetails);
        checkedListBox1.Items.Add(new ApuLuokka(2, Translator.Translate("Asetuksetlomake", "check_nayta_poissaolot")), Settings.ShowAbsencesInDayView);
        checkedListBox1.Items.Add(new ApuLuokka(3, Translator.Translate("Asetuksetlomake", "check_nayta_htunnus")), Settings.ShowHId);
        checkedListBox1.Items.Add(new ApuLuokka(4, Translator.Translate("Asetuksetlomake", "check_varita_varausvalikko")), Settings.ColorBookingMenu);
        checkedListBox1.Items.Add(new ApuLuokka(5, Translator.Translate("Asetuksetlomake", "check_nayta_tyoryhma")), Settings.ShowStaffGroup);
        checkedListBox1.Items.Add(new ApuLuokka(6, Translator.Translate("Asetuksetlomake", "check_nopeuta_varitysta")), Settings.Nopeuta_vnakyman_varitysta);
        checkedListBox1.Items.Add(new ApuLuokka(7, Translator.Translate("Asetuksetlomake", "check_poistetut_suluissa")), Settings.Poistettu_kaksi_suluissa);
        checkedListBox1.Items.Add(new ApuLuokka(8, Translator.Translate("Asetuksetlomake", "check_poistetut_suluissa_vn")), Settings.Poistettu_sulut_vnakyma);
        checkedListBox1.Items.Add(new ApuLuokka(9, Translator.Translate("Asetuksetlomake", "check_palvelut_pikav")), Settings.Palvelut_pikavarauksessa);
        checkedListBox1.Items.Add(new ApuLuokka(10, Translator.Translate("Asetuksetlomake", "check_nayta_ikonipalkki")), Settings.Nayta_ikonipalkki);
        checkedListBox1.Items.Add(new ApuLuokka(11, Translator.Translate("Asetuksetlomake", "check_piilota_tekija_toissa")), Settings.Piilota_tekija_toissa);
        // This item is added only when LicenseForm.SalliPoistettujenNaytto is true. The items
        // after it therefore sit one position earlier when it is missing, but their ids stay the
        // same.
        if (LicenseForm.SalliPoistettujenNaytto)
            checkedListBox1.Items.Add(new ApuLuokka(LIST_VARAUSNAKYMA_POISTETUT, Translator.Translate("Asetuksetlomake", "check_vnakyma_poistetut")), Settings.Varausnakyma_poistetut);
        checkedListBox1.Items.Add(new ApuLuokka(LIST_ASIAKASLOMAKE_UUSI_NAKYMA, Translator.Translate("Asetuksetlomake", "check_asiakaslomake_uusi_nakyma")), Settings.Asiakaslomake_uusi_nakyma);
        checkedListBox1.Items.Add(new ApuLuokka(LIST_NAYTA_LISAVARIT, Translator.Translate("Asetuksetlomake", "check_varausnakyma_lisavarit")), Settings.Nayta_solujen_lisavarit);
        checkedListBox1.Items.Add(new ApuLuokka(LIST_NAYTA_TAUKOJEN_LISATIEDOT, Translator.Translate("Asetuksetlomake", "check_taukojen_lisatiedot")), Settings.Nayta_taukojen_lisatiedot);


        // Second options list, rebuilt the same way with ids 0 to 11 in order, so here the id
        // matches the position.
        checkedListBox3.Items.Clear();
        checkedListBox3.Items.Add(new ApuLuokka(0, Translator.Translate("Asetuksetlomake", "check_pikavaraus")), Settings.QuickBooking);
        checkedListBox3.Items.Add(new ApuLuokka(1, Translator.Translate("Asetuksetlomake", "check_paivitykset")), Settings.CheckUpdates);
        checkedListBox3.Items.Add(new ApuLuokka(2, Translator.Translate("Asetuksetlomake", "check_vuoroton_varaus")), Settings.AllowUngroupedBooking);
        checkedListBox3.Items.Add(new ApuLuokka(3, Translator.Translate("Asetuksetlomake", "check_salli_pikavuorot")), Settings.AllowQuickShifts);
        checkedListBox3.Items.Add(new ApuLuokka(4, Translator.Translate("Asetuksetlomake", "check_gridin_pystymuokkaus")), Settings.Muokkaa_rivin_korkeutta_vaakanakymassa);
        checkedListBox3.Items.Add(new ApuLuokka(5, Translator.Translate("Asetuksetlomake", "check_sulje_hakulomake_avattaessa")), Settings.Sulje_hakulomake_varausta_avattaessa);
        checkedListBox3.Items.Add(new ApuLuokka(6, Translator.Translate("Asetuksetlomake", "check_sulje_ahakulomake_avattaessa")), Settings.Sulje_hakulomake_asiakasta_avattaessa);
        checkedListBox3.Items.Add(new ApuLuokka(7, Translator.Translate("Asetuksetlomake", "check_sulje_asiakaslomake_avattaessa")), Settings.Sulje_asiakaskortit_uutta_avattaessa);
        checkedListBox3.Items.Add(new ApuLuokka(8, Translator.Translate("Asetuksetlomake", "check_akortin_muutokset_vlomakkeelta")), Settings.Asiakaskortin_muutokset_varauslomakkeelta);
        checkedListBox3.Items.Add(new ApuLuokka(9, Translator.Translate("Asetuksetlomake", "check_salli_varaus_kaksoisklik")), Settings.Salli_ajanvaraus_kaksoisklikkauksella);
        checkedListBox3.Items.Add(new ApuLuokka(10, Translator.Translate("Asetuksetlomake", "check_nayta_help_painike")), Settings.Nayta_help_painike);
        checkedListBox3.Items.Add(new ApuLuokka(11, Translator.Translate("Asetuksetlomake", "check_beta_update")), Settings.Update_hae_beta_versiot);

        // Builds one grid row per permission. Column 0 holds the security setting's value, column
        // 1 its translated label, column 2 reads "own" when the matching Turv_tyontekijan flag is
        // true and "all" otherwise, and column 3 holds a fixed id from 0 to 10. The same array is
        // filled again before each Add.
        dataGridView1.Rows.Clear();
        Object[] rivi = new Object[4];
        rivi[0] = Settings.SecurityChangeBooking;
        rivi[1] = Translator.Translate("Asetuksetlomake", "turv_muutokset_ajanvaraus");
        rivi[2] = Settings.Turv_tyontekijan_muutokset_ajanvaraus ? Translator.Translate("Asetuksetlomake", "turv_salli_omat") : Translator.Translate("Asetuksetlomake", "turv_salli_kaikki");
        rivi[3] = 0;
        dataGridView1.Rows.Add(rivi);
        rivi[0] = Settings.SecurityChangeSettings;
        rivi[1] = Translator.Translate("Asetuksetlomake", "turv_muutokset_asetukset");
        // The settings-change row always shows the "all" text; unlike the other rows, it has no
        // employee-specific flag behind it.
        rivi[2] = Translator.Translate("Asetuksetlomake", "turv_salli_kaikki");
        rivi[3] = 1;
        dataGridView1.Rows.Add(rivi);
        rivi[0] = Settings.SecurityChangeCustomerCards;
        rivi[1] = Translator.Translate("Asetuksetlomake", "turv_muutokset_asiakaskortisto");
        rivi[2] = Settings.Turv_tyontekijan_muutokset_asiakaskortisto ? Translator.Translate("Asetuksetlomake", "turv_salli_omat") : Translator.Translate("Asetuksetlomake", "turv_salli_kaikki");
        rivi[3] = 2;
        dataGridView1.Rows.Add(rivi);
        rivi[0] = Settings.SecurityChangeBilling;
        rivi[1] = Translator.Translate("Asetuksetlomake", "turv_muutokset_laskutus");
        rivi[2] = Settings.Turv_tyontekijan_muutokset_laskutus ? Translator.Translate("Asetuksetlomake", "turv_salli_omat") : Translator.Translate("Asetuksetlomake", "turv_salli_kaikki");
        rivi[3] = 3;
        dataGridView1.Rows.Add(rivi);
        rivi[0] = Settings.SecurityDeleteStaff;
        rivi[1] = Translator.Translate("Asetuksetlomake", "turv_poista_tekija");
        rivi[2] = Settings.Turv_tyontekijan_poista_tekija ? Translator.Translate("Asetuksetlomake", "turv_salli_omat") : Translator.Translate("Asetuksetlomake", "turv_salli_kaikki");
        rivi[3] = 4;
        dataGridView1.Rows.Add(rivi);
        rivi[0] = Settings.SecurityDeleteSite;
        rivi[1] = Translator.Translate("Asetuksetlomake", "turv_poista_toimipiste");
        rivi[2] = Settings.Turv_tyontekijan_poista_toimipiste ? Translator.Translate("Asetuksetlomake", "turv_salli_omat") : Translator.Translate("Asetuksetlomake", "turv_salli_kaikki");
        rivi[3] = 5;
        dataGridView1.Rows.Add(rivi);
        rivi[0] = Settings.Turv_tyovuorot;
        rivi[1] = Translator.Translate("Asetuksetlomake", "turv_tyovuorot");
        rivi[2] = Settings.Turv_tyontekijan_tyovuorot ? Translator.Translate("Asetuksetlomake", "turv_salli_omat") : Translator.Translate("Asetuksetlomake", "turv_salli_kaikki");
        rivi[3] = 6;
        dataGridView1.Rows.Add(rivi);
        rivi[0] = Settings.Turv_tyovuorot_lom;
        rivi[1] = Translator.Translate("Asetuksetlomake", "turv_tyovuorot_lom");
        rivi[2] = Settings.Turv_tyontekijan_tyovuorot_lom ? Translator.Translate("Asetuksetlomake", "turv_salli_omat") : Translator.Translate("Asetuksetlomake", "turv_salli_kaikki");
        rivi[3] = 7;
        dataGridView1.Rows.Add(rivi);
        rivi[0] = Settings.Turv_asiakas_valilehdet;
        rivi[1] = Translator.Translate("Asetuksetlomake", "turv_asiakas_valil");
        rivi[2] = Settings.Turv_tyontekijan_asiakas_valilehdet ? Translator.Translate("Asetuksetlomake", "turv_salli_omat") : Translator.Translate("Asetuksetlomake", "turv_salli_kaikki");
        rivi[3] = 8;
        dataGridView1.Rows.Add(rivi);
        rivi[0] = Settings.Turv_katselu_ajanvaraus;
        rivi[1] = Translator.Translate("Asetuksetlomake", "turv_katselu_ajanvaraus");
        rivi[2] = Settings.Turv_tyontekijan_katselu_ajanvaraus ? Translator.Translate("Asetuksetlomake", "turv_salli_omat") : Translator.Translate("Asetuksetlomake", "turv_salli_kaikki");
        rivi[3] = 9;
        dataGridView1.Rows.Add(rivi);
        rivi[0] = Settings.Turv_katselu_asiakaskortisto;
        rivi[1] = Translator.Translate("Asetuksetlomake", "turv_katselu_asiakaskortisto");
        rivi[2] = Settings.Turv_tyontekijan_katselu_asiakaskortisto ? Translator.Translate("Asetuksetlomake", "turv_salli_omat") : Translator.Translate("Asetuksetlomake", "turv_salli_kaikki");
        rivi[3] = 10;
        dataGridView1.Rows.Add(rivi);


        // Sorting by the translated label in column 1 makes the row order depend on the language.
        // A row's position may therefore differ from its id, so column 3 is what identifies each
        // row after sorting.
        this.dataGridView1.Sort(this.dataGridView1.Columns[1], System.ComponentModel.ListSortDirection.Ascending);
        // Every fill leaves checkBox1 unchecked, whatever state it had before.
        checkBox1.Checked = false;
    }
    /// <summary>
    /// Closes without copying any control back to Settings; AsetuksetlomakeFormClosed still runs
    /// afterwards.
    /// </summary>
    private void Nappula_peruutaClick(object sender, EventArgs e) {
        Close();
    }
    /// <summary>
    /// The combo lists only languages whose Type is 0, so its index is counted over that
    /// filtered sequence and not over Translator.Languages as a whole. The combo items must
    /// therefore be in the same order as those languages. For example, index 2 selects the third
    /// type-0 language, however many other languages come before it. If no language matches, the
    /// language stays as it was and the texts are not refreshed.
    /// </summary>
    private void ComboBox_kieliSelectedIndexChanged(object sender, EventArgs e) {
        int temp = 0;
        foreach (Translator kaleriks in Translator.Languages) {
            if (kaleriks.Type == 0) {
                if (temp == comboBox_kieli.SelectedIndex) {
                    // The language is changed for the whole program at once so the form's texts
                    // can be redrawn in it. AsetuksetlomakeFormClosed sets it back when the form
                    // closes.
                    Translator.CurrentLanguage = kaleriks.Id;
                    paivitaTekstit();
                    break;
                }
                temp++;
            }
        }
    }
    /// <summary>
    /// Runs on every close, cancel included, and restores the language that was active before any
    /// preview from the language combo. It then calls paa_ikkuna.paivitaTyovuoromaaritteet.
    /// </summary>
    private void AsetuksetlomakeFormClosed(object sender, FormClosedEventArgs e) {
        Translator.CurrentLanguage = alkuperainen_kieli;
        paa_ikkuna.paivitaTyovuoromaaritteet();
    }
    /// <summary>
    /// The dialog opens on the preview box's current colour, and only OK changes it. The choice
    /// only recolours the preview box; Settings is not written here.
    /// </summary>
    private void Button_tausta_varausClick(object sender, EventArgs e) {
        ColorDialog vari = new ColorDialog();
        vari.Color = text_varaus.BackColor;
        if (vari.ShowDialog() == DialogResult.OK) {
            this.text_varaus.BackColor = vari.Color;
        }
    }
    /// <summary>
    /// Same pattern for the web booking colour. Cancelling the dialog leaves the preview colour as
    /// it was.
    /// </summary>
    private void Button_tausta_nettivarausClick(object sender, EventArgs e) {
        ColorDialog vari = new ColorDialog();
        vari.Color = text_nettivaraus.BackColor;
        if (vari.ShowDialog() == DialogResult.OK) {
            this.text_nettivaraus.BackColor = vari.Color;
        }
    }
}
