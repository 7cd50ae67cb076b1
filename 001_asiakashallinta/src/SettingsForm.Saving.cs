/*
 * Saves the settings form and unlocks it for editing. The save handler first reads every control
 * into locals, then asks for confirmation and checks the connection and alternate-credential
 * fields. It then writes all values into the static Settings store and calls Settings.Save().
 * After saving it may show a restart notice, reapplies colours and font to each open reservation
 * grid, reconnects when connection values changed, and refills the fields through
 * taytaTekstiKentat. The order matters: the change flags are computed from Settings before
 * Settings is overwritten, and every failed check returns before any setting is written, so a
 * rejected save leaves Settings as it was. salliMuokkausMuuttui uses checkBox1 to switch between
 * salliMuokkaus, which unlocks the controls, and alaSalliMuokkausta.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Utils.MessageBoxExLib;

public partial class SettingsForm : Form
{
    /// <summary>
    /// Click handler for the save button. It gathers all values before showing the confirmation
    /// box, so nothing the user does while that box is open reaches the saved settings. It returns
    /// early, without writing, when the user declines or when a validation message is shown.
    /// </summary>
    private void Nappula_tallennaClick(object sender, EventArgs e)
    {
        // Set to true further down only if the background-thread option or the security level
        // differs from the stored value. When true, a restart notice is shown and reminders are
        // refreshed after saving.
        bool vaatiiKatkaisun = false;

        // The connection fields are trimmed before they are compared and saved. A value typed as "
        // db " is stored as "db", and it counts as unchanged if "db" is already stored. Leading
        // and trailing spaces in passwords are dropped the same way.
        string palvelinosoite = boxi_palvelinosoite.Text.Trim();
        string tietokanta = boxi_tietokanta.Text.Trim();
        string kayttaja = boxi_kayttajatunnus.Text.Trim();
        string salasana = boxi_salasana.Text.Trim();
        string salasana2 = boxi_salasana_uudelleen.Text.Trim();

        string vanha_kayttaja = boxi_vanha_kayttajatunnus.Text.Trim();
        string vanha_salasana = boxi_vanha_salasana.Text.Trim();

        string uusi_kayttaja = boxi_uusi_kayttajatunnus.Text.Trim();
        string uusi_salasana = boxi_uusi_salasana.Text.Trim();
        string uusi_salasana2 = boxi_uusi_salasana_uudelleen.Text.Trim();

        // tarkistetaan onko tietokannan mikä parametri muuttunut
        bool tietokannan_parametri_muuttunut = false;
        // This must run before the new values are assigned to Settings, which happens after
        // confirmation. Otherwise the flag could never become true. string.Equals here is
        // case-sensitive, so changing only the letter case of the server name still counts as a
        // change and later forces a reconnect. The stored values must be non-null, because Equals
        // is called on them.
        if (!Settings.Database.Equals(tietokanta) || !Settings.UserId.Equals(kayttaja) || !Settings.Password.Equals(salasana) || !Settings.Server.Equals(palvelinosoite))
        {
            tietokannan_parametri_muuttunut = true;
        }

        int kirjautuminen;
        // The first checked box wins. "ei_suojausta" gives level 0, "ei_kirjautumista" gives 1,
        // and the remaining case gives 2. If both of the first two boxes were checked, the result
        // would still be 0.
        if (checkbox_ei_suojausta.Checked == true)
        {
            kirjautuminen = 0;
        }
        else if (checkbox_ei_kirjautumista.Checked == true)
        {
            kirjautuminen = 1;
        }
        else
        {
            kirjautuminen = 2;
        }

        // Each flag is picked by list and position in checkedListBox1 or checkedListBox3. These
        // positional numbers are the only link between a flag and its list item, so reordering the
        // items in a list means updating the numbers here.
        bool ylatila = onkoChecked(checkedListBox3, 0);
        bool vaakataso = radiobutton_vaakataso.Checked;
        bool viikko = radiobutton_viikko.Checked;
        bool sarakkeet_leveys = onkoChecked(checkedListBox3, 1);
        bool nayta_siivoustilat = onkoChecked(checkedListBox1, 0);
        bool nayta_tyoaikapankki = onkoChecked(checkedListBox3, 2);

        bool taustakuva = radio_kevyt.Checked;

        bool muuta_pvm_ei_pvvko = onkoChecked(checkedListBox1, 1);
        bool onko_tyovuorokesto = onkoChecked(checkedListBox1, 2);
        bool tarkkaviiva = onkoChecked(checkedListBox1, 3);
        // Convert.ToInt32 on a decimal rounds to the nearest integer and sends exact halves to the
        // even neighbour. For example, 6.5 gives 6 and 7.5 gives 8.
        int tyovuorokesto = Convert.ToInt32(numeric_tyovuorokesto.Value);
        bool poistettu_yleiset = onkoChecked(checkedListBox1, 4);
        int tekija_jarjestys = combo_tekija_jarj.SelectedIndex;
        bool poistettu_tyovuoropohja = onkoChecked(checkedListBox1, 5);
        bool tulosta_boldattu = onkoChecked(checkedListBox3, 3);

        bool kryptaa_kanta = check_kryptaa_kanta.Checked;
        bool nimea_ikkunat_uudelleen = onkoChecked(checkedListBox1, 6);
        bool sallituotteiden_poisto = onkoChecked(checkedListBox1, 7);
        bool varausten_poisto = onkoChecked(checkedListBox1, 8);
        bool asiakasnakyman_kaksoisklikkaus = onkoChecked(checkedListBox3, 4);
        bool ajanvarauskamera_esto = onkoChecked(checkedListBox1, 9);
        bool muistio = check_muistio.Checked;
        bool pikaviestin = check_pikaviestin.Checked;
        string nimimerkki = text_nimimerkki.Text;
        bool pikaviestin_ilmoitus = check_nayta_viestit.Checked;
        bool sulje_haku_varausta_avattaessa = onkoChecked(checkedListBox3, 5);
        bool nayta_ikonipalkki = onkoChecked(checkedListBox1, 10);
        bool sulje_haku_asiakasta_avattaessa = onkoChecked(checkedListBox3, 6);
        bool piilotettu_tekija_toissa = onkoChecked(checkedListBox1, 11);
        // An explicit (int) cast from decimal truncates instead of rounding. A value of 14.9
        // becomes 14, unlike the Convert.ToInt32 conversions used for the other numeric boxes.
        int maksuaika = (int)numericMaksuaika.Value;

        bool nayta_poistetut = false;
        // When the license does not allow showing deleted items, the checkbox is not read. The
        // flag stays false here, and the stored setting is not overwritten further down, so it
        // keeps its earlier value.
        if (LicenseForm.SalliPoistettujenNaytto)
        {
            nayta_poistetut = onkoChecked(checkedListBox1, LIST_VARAUSNAKYMA_POISTETUT);
        }

        bool asiakaslomake_uusi_nakyma = onkoChecked(checkedListBox1, LIST_ASIAKASLOMAKE_UUSI_NAKYMA);
        bool nayta_lisavarit = onkoChecked(checkedListBox1, LIST_NAYTA_LISAVARIT);
        bool nayta_taukojen_lisatiedot = onkoChecked(checkedListBox1, LIST_NAYTA_TAUKOJEN_LISATIEDOT);
        bool sulje_asiakaskortit_uutta_avattaessa = onkoChecked(checkedListBox3, 7);
        bool asiakaslomake_varauslomakkeen_kautta = onkoChecked(checkedListBox3, 8);
        bool salli_varaus_kaksoisklikkauksella = onkoChecked(checkedListBox3, 9);
        int lasku_fontti = (int)numeric_lasku_fontti.Value;
        bool nayta_laskulla_help = onkoChecked(checkedListBox3, 10);
        bool etsi_varmasti_beta = onkoChecked(checkedListBox3, 11);
        // The control holds a percentage, and the stored value is a fraction. For example, 25 is
        // stored as 0.25.
        decimal prosentti = numericKorvausprosentti.Value / 100;
        string maksuhuomautus = textMaksuhuomautus.Text;

        // onkoCheckedTurv is called with positions 0 through 10, and each result maps in this
        // order to one Settings property below. turvVainTyontekija is called with 0 and with 2
        // through 10, so position 1 is not read.
        bool turv_asiakkaat = onkoCheckedTurv(0);
        bool turv_tyovuorot = onkoCheckedTurv(1);
        bool turv_tyovuorot_lomat = onkoCheckedTurv(2);
        bool turv_asiakasvalilehdet = onkoCheckedTurv(3);
        bool turv_katselu_ajanvaraus = onkoCheckedTurv(4);
        bool turv_katselu_asiakaskortisto = onkoCheckedTurv(5);
        bool turv_tyontek_muutok_ajanvaraus = onkoCheckedTurv(6);
        bool turv_tyontek_muutok_asiakaskortisto = onkoCheckedTurv(7);
        bool turv_tyontek_muutok_laskutus = onkoCheckedTurv(8);
        bool turv_tyontek_poista_tekija = onkoCheckedTurv(9);
        bool turv_tyontek_poista_toimipiste = onkoCheckedTurv(10);

        bool turv_tt_muutokset_ajanvaraus = turvVainTyontekija(0);
        bool turv_tt_muutokset_asiakaskortisto = turvVainTyontekija(2);
        bool turv_tt_muutokset_laskutus = turvVainTyontekija(3);
        bool turv_tt_poista_tekija = turvVainTyontekija(4);
        bool turv_tt_poista_toimipiste = turvVainTyontekija(5);
        bool turv_tt_tyovuorot = turvVainTyontekija(6);
        bool turv_tt_tyovuorot_lom = turvVainTyontekija(7);
        bool turv_tt_asiakas_valilehdet = turvVainTyontekija(8);
        bool turv_tt_katselu_ajanvaraus = turvVainTyontekija(9);
        bool turv_tt_katselu_asiakaskortisto = turvVainTyontekija(10);

        bool vaadi_kirjautuminen = check_vaadi_kirjautuminen.Checked;

        string mail_palvelin = text_mail_palvelin.Text;
        int mail_portti;
        // Convert.ToInt32 throws on text that is empty, not numeric, or outside the int range. In
        // those cases the currently stored mail port is kept, so an invalid entry silently leaves
        // the old port in place.
        try
        {
            mail_portti = Convert.ToInt32(text_mail_portti.Text);
        }
        catch (Exception)
        {
            mail_portti = Settings.Mail_portti;
        }
        string mail_kayttaja = text_mail_kayttajatunnus.Text;
        string mail_salasana = text_mail_salasana.Text;
        string mail_lahettaja = text_mail_lahettaja.Text;

        // These are the fallbacks used when a combo box has no selection or its item does not
        // parse as an integer.
        int viiveaika = 30;
        int varausyksikko = LIST_NAYTA_TAUKOJEN_LISATIEDOT;
        int pikavarausviive = 1;

        if (combo_viive.SelectedIndex >= 0)
        {
            try
            {
                // If the selected item is not a string, the "as" cast yields null, and
                // Convert.ToInt32(null) returns 0 without throwing. Text that does not parse
                // throws, the exception is swallowed, and the fallback of 30 stays.
                viiveaika = Convert.ToInt32(combo_viive.SelectedItem as string);
            }
            catch (Exception) { }
        }
        if (combo_varausyksikko.SelectedIndex >= 0)
        {
            try
            {
                // Same pattern as the delay combo box: a failed parse keeps the default assigned
                // above, and a non-string item gives 0.
                varausyksikko = Convert.ToInt32(combo_varausyksikko.SelectedItem as string);
            }
            catch (Exception) {}
        }
        if (combo_pikav_viive.SelectedIndex >= 0)
        {
            try
            {
                // Same pattern again: a failed parse keeps 1, and a non-string item gives 0.
                pikavarausviive = Convert.ToInt32(combo_pikav_viive.SelectedItem as string);
            }
            catch (Exception) { }
        }

        int solunleveys_value = Convert.ToInt32(solunleveys.Value);
        int solunkorkeus_value = Convert.ToInt32(solunkorkeus.Value);

        int tuotealv = Convert.ToInt32(numeric_tuote_alv.Value);
        int palvelualv = Convert.ToInt32(numeric_palvelu_alv.Value);

        // Selected index 0 and no selection (-1) both store 0. Any higher index is stored as-is,
        // so selecting the third entry stores 2. The order of the combo box items therefore
        // defines the stored mode numbers. The same rule applies to the search mode below.
        int naytto = 0;
        if (combo_nimet_naytto.SelectedIndex > 0)
        {
            naytto = combo_nimet_naytto.SelectedIndex;
        }

        int haku = 0;
        if (combo_nimet_haku.SelectedIndex > 0)
        {
            haku = combo_nimet_haku.SelectedIndex;
        }

        string ynimi = text_ynimi.Text.Trim();
        string yosoite = text_yosoite.Text.Trim();
        string ypnumero = text_ypnumero.Text.Trim();
        string yppaikka = text_yppaikka.Text.Trim();
        string ypuhelin = text_ypuhelin.Text.Trim();
        string yfax = text_yfax.Text.Trim();
        string yemail = text_yemail.Text.Trim();
        string ywww = text_ywww.Text.Trim();
        string ytunnus = text_ytunnus.Text.Trim();

        string tili1_pankki = text_tili1_pankki.Text.Trim();
        string tili2_pankki = text_tili2_pankki.Text.Trim();
        string tili3_pankki = text_tili3_pankki.Text.Trim();
        string tili4_pankki = text_tili4_pankki.Text.Trim();
        string tili1_numero = text_tili1_numero.Text.Trim();
        string tili2_numero = text_tili2_numero.Text.Trim();
        string tili3_numero = text_tili3_numero.Text.Trim();
        string tili4_numero = text_tili4_numero.Text.Trim();
        string tili1_bic = text_tili1_bic.Text.Trim();
        string tili2_bic = text_tili2_bic.Text.Trim();
        string tili3_bic = text_tili3_bic.Text.Trim();
        string tili4_bic = text_tili4_bic.Text.Trim();

        bool muokattava1_kaytossa = check_muokattava1.Checked;
        bool muokattava2_kaytossa = check_muokattava2.Checked;
        string muokattava1_teksti = text_muokattava1.Text.Trim();
        string muokattava2_teksti = text_muokattava2.Text.Trim();

        // The decimal from the numeric box is narrowed to float. Values with many decimal places
        // may not be stored exactly.
        float vkorko = (float)numeric_vkorko.Value;

        bool etayhteys = check_etayhteys.Checked;
        int etayhteysportti;
        // If the port text does not parse, 4040 is used. Unlike the mail port, this does not fall
        // back to the stored value.
        try
        {
            etayhteysportti = Convert.ToInt32(text_etayhteys_portti.Text);
        }
        catch (Exception)
        {
            etayhteysportti = 4040;
        }

        int pankki_kaytossa;
        if (radio_pankki_1.Checked == true)
        {
            pankki_kaytossa = 0;
        }
        else pankki_kaytossa = 0;

        // All spaces are removed from the certificate serial fields, so "01 A2 FF" is stored as
        // "01A2FF". Other whitespace, such as tabs, is kept.
        string pankki_client_cert = text_pankki_client_cert.Text.Replace(" ", "");
        string pankki_server_cert = text_pankki_server_cert.Text.Replace(" ", "");

        string pankki_asiakasnumero = text_pankki_asiakasnumero.Text;
        string pankki_aineistoryhma = text_pankki_aineistoryhma.Text;

        int pankki_portti;
        // Same parsing pattern as the remote-connection port. Text that is empty or not numeric
        // gives 8888.
        try
        {
            pankki_portti = Convert.ToInt32(text_pankki_portti.Text);
        }
        catch (Exception)
        {
                pankki_portti = 8888;
        }

        bool pankki_debug = check_pankki_debug.Checked;

        // varmistetaan

        MessageBoxEx varmistusBoxi = ServiceFactory.CreateConfirmMessageBox();
        // The confirmation text normally uses the generic key. It is swapped for the
        // security-level message when the chosen level differs from the stored one, so the user is
        // warned before that change.
        varmistusBoxi.Caption = Translator.Translate("Asetuksetlomake", "varmistus_otsikko");
        varmistusBoxi.Text = Translator.Translate("Asetuksetlomake", "varmistus");
        if (kirjautuminen != Settings.SecurityLevel)
        {
            varmistusBoxi.Text = Translator.Translate("Asetuksetlomake", "varmistus_suojaustaso");
        }
        // Show returns a string, and only "kylla" continues. Any other result leaves all settings,
        // alternate credentials and connections unchanged, and the fields are not refilled.
        if (varmistusBoxi.Show() == "kylla")
        {
            // All five connection fields are required only when the license allows online use.
            // Without it, empty connection values are accepted, but the two password entries must
            // still match.
            if (LicenseForm.AllowOnline)
            {
                if (palvelinosoite.Length == 0 || tietokanta.Length == 0 || kayttaja.Length == 0 || salasana.Length == 0 || salasana2.Length == 0)
                {
                    MessageBoxEx messageBoxExLib = ServiceFactory.CreateMessageBox();
                    messageBoxExLib.Caption = Translator.Translate("Asetuksetlomake", "virhe_otsikko"); //Virhe
                    messageBoxExLib.Text = Translator.Translate("Asetuksetlomake", "kaikkia_kenttia_ei_taytetty");
                    messageBoxExLib.Show();
                    return;
                }
            }
            // The two password fields are compared after trimming, so a trailing space typed in
            // only one of them does not cause a mismatch.
            if (salasana != salasana2)
            {
                MessageBoxEx messageBoxExLib = ServiceFactory.CreateMessageBox();
                messageBoxExLib.Caption = Translator.Translate("Asetuksetlomake", "virhe_otsikko"); //Virhe
                messageBoxExLib.Text = Translator.Translate("Asetuksetlomake", "salasanat_eivat_tasmaa");
                messageBoxExLib.Show();
                return;
            }

            // The alternate credentials change only when a new user name is entered. The old user
            // name and password must exactly match the stored ones, and the new password must be
            // non-empty and typed the same way twice. With an empty new user name, the old and new
            // credential fields are ignored.
            if (uusi_kayttaja.Length > 0)
            {
                if (Settings.AltPassword != vanha_salasana || Settings.AltUserId != vanha_kayttaja)
                {
                    MessageBoxEx messageBoxExLib = ServiceFactory.CreateMessageBox();
                    messageBoxExLib.Caption = Translator.Translate("Asetuksetlomake", "virhe_otsikko"); //Virhe
                    messageBoxExLib.Text = Translator.Translate("Asetuksetlomake", "vanhat_tunnukset_vaarat");
                    messageBoxExLib.Show();
                    return;
                }
                if (uusi_salasana != uusi_salasana2 || uusi_salasana == "")
                {
                    MessageBoxEx messageBoxExLib = ServiceFactory.CreateMessageBox();
                    messageBoxExLib.Caption = Translator.Translate("Asetuksetlomake", "virhe_otsikko"); //Virhe
                    messageBoxExLib.Text = Translator.Translate("Asetuksetlomake", "uudet_salasanat_virhe");
                    messageBoxExLib.Show();
                    return;
                }

                // These are the only assignments made before the remaining checks finish. Because
                // every failing branch has already returned, reaching this point means the whole
                // save will go ahead. The values are stored together with everything else through
                // Settings.Save() below.
                Settings.AltUserId = uusi_kayttaja;
                Settings.AltPassword = uusi_salasana;
            }

            // This must be compared before DatabaseThread and SecurityLevel are overwritten a few
            // lines below. Otherwise the restart notice would never appear.
            if (Settings.DatabaseThread != taustakuva || Settings.SecurityLevel != kirjautuminen)
            {
                vaatiiKatkaisun = true;
            }

            Settings.Password = salasana;
            Settings.Server = palvelinosoite;
            Settings.Database = tietokanta;
            Settings.UserId = kayttaja;

            Settings.SecurityLevel = kirjautuminen;
            Settings.QuickBooking = ylatila;
            Settings.WeekView = viikko;
            Settings.BookingUnit = varausyksikko;

            // The language is taken from Translator's current language, not read from
            // comboBox_kieli here.
            Settings.Language = Translator.CurrentLanguage;
            Settings.CellWidth = solunleveys_value;
            Settings.CellHeight = solunkorkeus_value;
            Settings.CheckUpdates = sarakkeet_leveys;

            Settings.ProductVat = tuotealv;
            Settings.ServiceVat = palvelualv;

            // temp_font is a field of the form, not a control value read in this method.
            Settings.BookingFont = temp_font;

            Settings.LandscapeView = vaakataso;
            Settings.DatabaseThread = taustakuva;
            Settings.DatabaseThreadDelay = viiveaika;
            Settings.NameDisplayMode = naytto;
            Settings.NameSearchMode = haku;

            // These read the controls again rather than the locals gathered earlier. The results
            // are the same, because nothing between the two reads changes those controls.
            Settings.ShowEditable1 = check_muokattava1.Checked;
            Settings.ShowEditable2 = check_muokattava2.Checked;
            Settings.Editable1 = text_muokattava1.Text.Trim();
            Settings.Editable2 = text_muokattava2.Text.Trim();

            Settings.ShowAbsencesInDayView = onko_tyovuorokesto;
            Settings.ShiftListDuration = tyovuorokesto;
            Settings.LatePaymentRate = vkorko;
            Settings.ShowHId = tarkkaviiva;
            Settings.StaffOrder = tekija_jarjestys;
            Settings.AllowQuickShifts = tulosta_boldattu;

            Settings.Nopeuta_vnakyman_varitysta = nimea_ikkunat_uudelleen;
            Settings.Poistettu_kaksi_suluissa = sallituotteiden_poisto;
            Settings.Poistettu_sulut_vnakyma = varausten_poisto;
            Settings.Muokkaa_rivin_korkeutta_vaakanakymassa = asiakasnakyman_kaksoisklikkaus;
            Settings.Palvelut_pikavarauksessa = ajanvarauskamera_esto;
            Settings.Nayta_pikaviestit = pikaviestin_ilmoitus;
            Settings.Sulje_hakulomake_varausta_avattaessa = sulje_haku_varausta_avattaessa;
            Settings.Nayta_ikonipalkki = nayta_ikonipalkki;
            Settings.Sulje_hakulomake_asiakasta_avattaessa = sulje_haku_asiakasta_avattaessa;
            Settings.Piilota_tekija_toissa = piilotettu_tekija_toissa;

            Settings.Laskun_maksuaika = maksuaika;
            Settings.Nayta_laskulla_0alv = check_0alv.Checked;
            Settings.Laskun_teksti_0alv = text_0alv.Text;

            // The same license check as when the value was gathered. Without the permission, the
            // stored value is kept.
            if (LicenseForm.SalliPoistettujenNaytto)
            {
                Settings.Varausnakyma_poistetut = nayta_poistetut;
            }

            Settings.Asiakaslomake_uusi_nakyma = asiakaslomake_uusi_nakyma;
            Settings.Nayta_solujen_lisavarit = nayta_lisavarit;
            Settings.Nayta_taukojen_lisatiedot = nayta_taukojen_lisatiedot;
            Settings.Sulje_asiakaskortit_uutta_avattaessa = sulje_asiakaskortit_uutta_avattaessa;
            Settings.Asiakaskortin_muutokset_varauslomakkeelta = asiakaslomake_varauslomakkeen_kautta;
            Settings.Salli_ajanvaraus_kaksoisklikkauksella = salli_varaus_kaksoisklikkauksella;
            Settings.Laskun_tulostuksen_fonttikoko = lasku_fontti;
            Settings.Nayta_help_painike = nayta_laskulla_help;
            Settings.Update_hae_beta_versiot = etsi_varmasti_beta;
            Settings.Maksuhuomautus_viesti = maksuhuomautus;

            Settings.Pankki_kaytossa = pankki_kaytossa;
            Settings.Pankki_asiakasnumero = pankki_asiakasnumero;
            Settings.Pankki_aineistoryhma = pankki_aineistoryhma;
            Settings.Pankki_client_cert_serial = pankki_client_cert;
            Settings.Pankki_server_cert_serial = pankki_server_cert;
            Settings.Pankki_portti = pankki_portti;
            Settings.Pankki_debug = pankki_debug;

            Settings.Pikaviestin = pikaviestin;
            Settings.Muistio = muistio;
            Settings.Viestin_nimi = nimimerkki;

            Settings.Viestin_viive = pikavarausviive;

            Settings.Etahallinta_yhteys = etayhteys;
            Settings.Etahallinta_portti = etayhteysportti;

            // The locals are assigned to the properties strictly in position order:
            // onkoCheckedTurv positions 0 to 10, then turvVainTyontekija positions 0 and 2 to 10.
            // Reordering these lines, or the list items, changes which permission each option
            // controls.
            Settings.SecurityChangeBooking = turv_asiakkaat;
            Settings.SecurityChangeSettings = turv_tyovuorot;
            Settings.SecurityChangeCustomerCards = turv_tyovuorot_lomat;
            Settings.SecurityChangeBilling = turv_asiakasvalilehdet;
            Settings.SecurityDeleteStaff = turv_katselu_ajanvaraus;
            Settings.SecurityDeleteSite = turv_katselu_asiakaskortisto;
            Settings.Turv_tyovuorot = turv_tyontek_muutok_ajanvaraus;
            Settings.Turv_tyovuorot_lom = turv_tyontek_muutok_asiakaskortisto;
            Settings.Turv_asiakas_valilehdet = turv_tyontek_muutok_laskutus;
            Settings.Turv_katselu_ajanvaraus = turv_tyontek_poista_tekija;
            Settings.Turv_katselu_asiakaskortisto = turv_tyontek_poista_toimipiste;
            Settings.Turv_tyontekijan_muutokset_ajanvaraus = turv_tt_muutokset_ajanvaraus;
            Settings.Turv_tyontekijan_muutokset_asiakaskortisto = turv_tt_muutokset_asiakaskortisto;
            Settings.Turv_tyontekijan_muutokset_laskutus = turv_tt_muutokset_laskutus;
            Settings.Turv_tyontekijan_poista_tekija = turv_tt_poista_tekija;
            Settings.Turv_tyontekijan_poista_toimipiste = turv_tt_poista_toimipiste;
            Settings.Turv_tyontekijan_tyovuorot = turv_tt_tyovuorot;
            Settings.Turv_tyontekijan_tyovuorot_lom = turv_tt_tyovuorot_lom;
            Settings.Turv_tyontekijan_asiakas_valilehdet = turv_tt_asiakas_valilehdet;
            Settings.Turv_tyontekijan_katselu_ajanvaraus = turv_tt_katselu_ajanvaraus;
            Settings.Turv_tyontekijan_katselu_asiakaskortisto = turv_tt_katselu_asiakaskortisto;
            Settings.ColorBookingMenu = poistettu_yleiset;
            Settings.ShowStaffGroup = poistettu_tyovuoropohja;
            Settings.ShowBookingDetails = muuta_pvm_ei_pvvko;
            Settings.HighlightNow = nayta_siivoustilat;
            Settings.AllowUngroupedBooking = nayta_tyoaikapankki;
            Settings.SecurityEncryptDatabase = kryptaa_kanta;
            Settings.Turv_tyontekijan_kirjautuminen = vaadi_kirjautuminen;

            Settings.CompanyName = ynimi;
            Settings.CompanyAddress = yosoite;
            Settings.CompanyPostCode = ypnumero;
            Settings.CompanyPostPlace = yppaikka;
            Settings.CompanyPhone = ypuhelin;
            Settings.CompanyFax = yfax;
            Settings.CompanyEmail = yemail;
            Settings.CompanyWeb = ywww;
            Settings.CompanyBusinessId = ytunnus;

            Settings.Account1Bank = tili1_pankki;
            Settings.Account2Bank = tili2_pankki;
            Settings.Account3Bank = tili3_pankki;
            Settings.Tili4_pankki = tili4_pankki;
            Settings.Account1Number = tili1_numero;
            Settings.Account2Number = tili2_numero;
            Settings.Account3Number = tili3_numero;
            Settings.Tili4_numero = tili4_numero;
            Settings.Tili1_bic = tili1_bic;
            Settings.Tili2_bic = tili2_bic;
            Settings.Tili3_bic = tili3_bic;
            Settings.Tili4_bic = tili4_bic;

            // Colours are saved from the BackColor of the sample text boxes, so whatever colour a
            // sample box currently shows is the colour that gets stored. The three "vapaa" boxes
            // serve both as colour samples and as text fields.
            Settings.BookingBackColor = text_varaus.BackColor;
            Settings.WebBookingBackColor = text_nettivaraus.BackColor;
            Settings.BackColorNotArrived = text_ei_saapunut.BackColor;
            Settings.BackColorBreak = text_tauko.BackColor;
            Settings.BackColorLunchBreak = text_ruokatauko.BackColor;
            Settings.BackColorAbsence = text_poissaolo.BackColor;
            Settings.BackColorStaffGroup = text_tyoryhma.BackColor;
            Settings.BackColorClosed = text_kiinni.BackColor;
            Settings.BackColorBackground = text_tausta.BackColor;
            Settings.BackColorEmpty = text_tyhja.BackColor;
            Settings.BackColorSelection = text_valinta.BackColor;
            Settings.BackColorBorders = text_reunat.BackColor;
            Settings.BackColorInvoice = text_lasku.BackColor;
            Settings.BackColorPaid = text_maksettu.BackColor;
            Settings.BackColorEditable1 = text_muokattava1.BackColor;
            Settings.BackColorEditable2 = text_muokattava2.BackColor;
            Settings.BackColorVisit = text_kaynti_varaus.BackColor;
            Settings.Tausta_vapaa1 = text_vapaa1_on.BackColor;
            Settings.Tausta_vapaa2 = text_vapaa2_on.BackColor;
            Settings.Tausta_vapaa3 = text_vapaa3_on.BackColor;

            // Text colours come from the same sample boxes' ForeColor. There is no text-colour
            // entry for the closed, background, empty or border samples.
            Settings.TextBooking = text_varaus.ForeColor;
            Settings.TextWebBooking = text_nettivaraus.ForeColor;
            Settings.TextNotArrived = text_ei_saapunut.ForeColor;
            Settings.TextBreak = text_tauko.ForeColor;
            Settings.TextLunchBreak = text_ruokatauko.ForeColor;
            Settings.TextAbsence = text_poissaolo.ForeColor;
            Settings.TextStaffGroup = text_tyoryhma.ForeColor;
            Settings.TextSelection = text_valinta.ForeColor;
            Settings.TextInvoice = text_lasku.ForeColor;
            Settings.TextPaid = text_maksettu.ForeColor;
            Settings.TextEditable1 = text_muokattava1.ForeColor;
            Settings.TextEditable2 = text_muokattava2.ForeColor;
            Settings.TextVisit = text_kaynti_varaus.ForeColor;
            Settings.Teksti_vapaa1 = text_vapaa1_on.ForeColor;
            Settings.Teksti_vapaa2 = text_vapaa2_on.ForeColor;
            Settings.Teksti_vapaa3 = text_vapaa3_on.ForeColor;

            // The "on" boxes provide both the colour samples above and these texts, so one control
            // feeds three settings.
            Settings.Vapaa1_on = text_vapaa1_on.Text;
            Settings.Vapaa2_on = text_vapaa2_on.Text;
            Settings.Vapaa3_on = text_vapaa3_on.Text;

            Settings.Vapaa1_ei = text_vapaa1_ei.Text;
            Settings.Vapaa2_ei = text_vapaa2_ei.Text;
            Settings.Vapaa3_ei = text_vapaa3_ei.Text;

            Settings.Vapaa1_kaytossa = check_vapaa1.Checked;
            Settings.Vapaa2_kaytossa = check_vapaa2.Checked;
            Settings.Vapaa3_kaytossa = check_vapaa3.Checked;

            Settings.Mail_palvelin = mail_palvelin;
            Settings.Mail_portti = mail_portti;
            Settings.Mail_kayttaja = mail_kayttaja;
            Settings.Mail_salasana = mail_salasana;
            Settings.Mail_lahettaja = mail_lahettaja;

            // Convert.ToInt32 rounds exact halves to the even neighbour, as with the other numeric
            // boxes. The excess amount is stored as the full decimal without conversion.
            Settings.Voimassaolo = Convert.ToInt32(numericUpDown_voimassaolo.Value);
            Settings.Omavastuu = numericUpDown_omavastuu.Value;
            Settings.Korvausprosentti = prosentti;

            // alkuperainen_kieli is a field of the form. It is set here only on the confirmed,
            // validated path, so it reflects the language that was just saved.
            alkuperainen_kieli = Translator.CurrentLanguage;

            // Every assignment above must come before Save. The steps below read the new values
            // from Settings, so they follow the save.
            Settings.Save();

            // The restart notice only informs the user and does not stop anything.
            // RefreshReminders is called after the user dismisses it.
            if (vaatiiKatkaisun)
            {
                MessageBoxEx messageBoxExLib1 = ServiceFactory.CreateMessageBox();
                messageBoxExLib1.Caption = Translator.Translate("Asetuksetlomake", "uudelleenkaynnistys_otsikko");//Uudelleenkäynnistys
                messageBoxExLib1.Text = Translator.Translate("Asetuksetlomake", "uudelleenkaynnistys");
                messageBoxExLib1.Show();
                MainForm.Instance.RefreshReminders();
            }

            // Each open reservation view gets the new background, empty-cell, selection, border
            // and font values straight from Settings. A view whose Form is null is skipped.
            // Refresh runs once after all grids are updated.
            if (AppContext.Instance != null)
            {
                List<ReservationViewController> valitutTyontekijat = AppContext.Instance.Views;
                foreach (ReservationViewController tyontekijaSarake in valitutTyontekijat)
                {
                    if (tyontekijaSarake.Form != null)
                    {
                        tyontekijaSarake.Form.ReservationGrid.BackgroundColor = Settings.BackColorBackground;
                        tyontekijaSarake.Form.ReservationGrid.DefaultCellStyle.BackColor = Settings.BackColorEmpty;
                        tyontekijaSarake.Form.ReservationGrid.DefaultCellStyle.SelectionBackColor = Settings.BackColorSelection;
                        tyontekijaSarake.Form.ReservationGrid.DefaultCellStyle.SelectionForeColor = Settings.TextSelection;
                        tyontekijaSarake.Form.ReservationGrid.GridColor = Settings.BackColorBorders;
                        tyontekijaSarake.Form.ReservationGrid.DefaultCellStyle.Font = Settings.BookingFont;
                    }

                }

                if (AppContext.Instance != null)
                {
                    AppContext.Instance.Refresh();
                }

            }

            // Runs only when online use is licensed and one of the four connection values differed
            // before saving. The connection is closed before the success message and reopened
            // after the user dismisses it, so reopening uses the values just saved.
            if (LicenseForm.AllowOnline)
            {
                if (tietokannan_parametri_muuttunut)
                {
                    ServiceFactory.CloseConnection();

                    MessageBoxEx messageBoxExLib1 = ServiceFactory.CreateMessageBox();
                    messageBoxExLib1.Caption = Translator.Translate("Asetuksetlomake", "onnistui_otsikko");
                    messageBoxExLib1.Text = Translator.Translate("Asetuksetlomake", "onnistui"); //Onnistui
                    messageBoxExLib1.Show();
                    ServiceFactory.OpenConnection();
                }
            }

            // Refills the form's fields after a confirmed save. It is not reached on any early
            // return, so rejected input stays visible for correction.
            taytaTekstiKentat();
        }
    }

    /// <summary>
    /// checkBox1 toggles edit mode. When checked, salliMuokkaus runs and the return prevents
    /// alaSalliMuokkausta from also running. When unchecked, only alaSalliMuokkausta runs.
    /// </summary>
    private void salliMuokkausMuuttui(object sender, EventArgs e)
    {
        if (checkBox1.Checked == true)
        {
            salliMuokkaus();
            return;
        }
        alaSalliMuokkausta();
    }

    /// <summary>
    /// Unlocks the settings controls. Text boxes holding connection, company, account, free-text
    /// and editable-label values are made editable through ReadOnly, so they stay selectable even
    /// while locked. Buttons, lists, combo boxes, numeric boxes, the mail fields and the bank
    /// fields are switched through Enabled instead.
    /// </summary>
    private void salliMuokkaus()
    {
        boxi_tietokanta.ReadOnly = false;
        boxi_kayttajatunnus.ReadOnly = false;
        boxi_palvelinosoite.ReadOnly = false;
        boxi_salasana.ReadOnly = false;
        boxi_salasana_uudelleen.ReadOnly = false;
        // The old and new alternate-credential boxes use Enabled rather than ReadOnly, unlike the
        // connection boxes just above.
        boxi_vanha_kayttajatunnus.Enabled = true;
        boxi_vanha_salasana.Enabled = true;
        boxi_uusi_kayttajatunnus.Enabled = true;
        boxi_uusi_salasana.Enabled = true;
        boxi_uusi_salasana_uudelleen.Enabled = true;
        radiobutton_pystytaso.Enabled = true;
        radiobutton_vaakataso.Enabled = true;
        radiobutton_paiva.Enabled = true;
        radiobutton_viikko.Enabled = true;
        comboBox_kieli.Enabled = true;
        checkbox_ei_suojausta.Enabled = true;
        checkbox_ei_kirjautumista.Enabled = true;
        checkbox_kirjautuminen.Enabled = true;
        solunleveys.Enabled = true;
        numeric_tuote_alv.Enabled = true;
        numeric_palvelu_alv.Enabled = true;
        button_fontti.Enabled = true;
        radio_kevyt.Enabled = true;
        radio_tiukka.Enabled = true;
        combo_viive.Enabled = true;
        combo_varausyksikko.Enabled = true;
        button_logo_poista.Enabled = true;
        button_logo_valitse.Enabled = true;
        combo_nimet_naytto.Enabled = true;
        combo_nimet_haku.Enabled = true;
        check_muokattava1.Enabled = true;
        check_muokattava2.Enabled = true;
        text_muokattava1.ReadOnly = false;
        text_muokattava2.ReadOnly = false;
        numeric_tyovuorokesto.Enabled = true;
        numeric_vkorko.Enabled = true;
        combo_tekija_jarj.Enabled = true;
        solunkorkeus.Enabled = true;
        check_kryptaa_kanta.Enabled = true;
        numericMaksuaika.Enabled = true;
        check_0alv.Enabled = true;
        text_0alv.ReadOnly = false;
        check_vaadi_kirjautuminen.Enabled = true;
        check_etayhteys.Enabled = true;
        text_etayhteys_portti.ReadOnly = false;
        numeric_lasku_fontti.Enabled = true;
        numericKorvausprosentti.Enabled = true;
        numericUpDown_omavastuu.Enabled = true;
        numericUpDown_voimassaolo.Enabled = true;
        textMaksuhuomautus.Enabled = true;
        check_muistio.Enabled = true;
        check_pikaviestin.Enabled = true;
        text_nimimerkki.Enabled = true;
        combo_pikav_viive.Enabled = true;
        check_nayta_viestit.Enabled = true;
        // The two checked lists are enabled here, so the positional flags read in the save handler
        // become editable.
        checkedListBox1.Enabled = true;
        dataGridView1.Enabled = true;
        checkedListBox3.Enabled = true;
        text_ynimi.ReadOnly = false;
        text_yosoite.ReadOnly = false;
        text_ypnumero.ReadOnly = false;
        text_yppaikka.ReadOnly = false;
        text_ypuhelin.ReadOnly = false;
        text_yfax.ReadOnly = false;
        text_yemail.ReadOnly = false;
        text_ywww.ReadOnly = false;
        text_ytunnus.ReadOnly = false;
        text_vapaa1_on.ReadOnly = false;
        text_vapaa1_ei.ReadOnly = false;
        text_vapaa2_on.ReadOnly = false;
        text_vapaa2_ei.ReadOnly = false;
        text_vapaa3_on.ReadOnly = false;
        text_vapaa3_ei.ReadOnly = false;
        text_mail_palvelin.Enabled = true;
        text_mail_kayttajatunnus.Enabled = true;
        text_mail_portti.Enabled = true;
        text_mail_salasana.Enabled = true;
        text_mail_lahettaja.Enabled = true;
        text_tili1_pankki.ReadOnly = false;
        text_tili2_pankki.ReadOnly = false;
        text_tili3_pankki.ReadOnly = false;
        text_tili4_pankki.ReadOnly = false;
        text_tili1_numero.ReadOnly = false;
        text_tili2_numero.ReadOnly = false;
        text_tili3_numero.ReadOnly = false;
        text_tili4_numero.ReadOnly = false;
        text_tili1_bic.ReadOnly = false;
        text_tili2_bic.ReadOnly = false;
        text_tili3_bic.ReadOnly = false;
        text_tili4_bic.ReadOnly = false;
        // The colour buttons for the backgrounds and the text colours are unlocked here alongside
        // the sample text boxes whose colours the save handler stores.
        button_tausta_varaus.Enabled = true;
        button_tausta_nettivaraus.Enabled = true;
        button_tausta_ei_saapunut.Enabled = true;
        button_tausta_tauko.Enabled = true;
        button_tausta_ruokatauko.Enabled = true;
        button_tausta_poissaolo.Enabled = true;
        button_tausta_tyoryhma.Enabled = true;
        button_tausta_kiinni.Enabled = true;
        button_tausta_tausta.Enabled = true;
        button_tausta_tyhja.Enabled = true;
        button_tausta_valinta.Enabled = true;
        button_tausta_reunat.Enabled = true;
        button_tausta_lasku.Enabled = true;
        button_tausta_maksettu.Enabled = true;
        button_tausta_muokattava1.Enabled = true;
        button_tausta_muokattava2.Enabled = true;
        button_tausta_kaynti.Enabled = true;
        button_tausta_vapaa1.Enabled = true;
        button_tausta_vapaa2.Enabled = true;
        button_tausta_vapaa3.Enabled = true;
        button_teksti_varaus.Enabled = true;
        button_teksti_nettivaraus.Enabled = true;
        button_teksti_ei_saapunut.Enabled = true;
        button_teksti_tauko.Enabled = true;
        button_teksti_ruokatauko.Enabled = true;
        button_teksti_poissaolo.Enabled = true;
        button_teksti_tyoryhma.Enabled = true;
        button_teksti_valinta.Enabled = true;
        button_teksti_lasku.Enabled = true;
        button_teksti_maksettu.Enabled = true;
        button_teksti_muokattava1.Enabled = true;
        button_teksti_muokattava2.Enabled = true;
        button_teksti_kaynti.Enabled = true;
        button_teksti_vapaa1.Enabled = true;
        button_teksti_vapaa2.Enabled = true;
        button_teksti_vapaa3.Enabled = true;
        check_vapaa1.Enabled = true;
        check_vapaa2.Enabled = true;
        check_vapaa3.Enabled = true;
        // The bank selection group and the bank fields are enabled here together. The port,
        // certificate, customer-number and material-group boxes use Enabled rather than ReadOnly.
        group_pankki_valinta.Enabled = true;
        text_pankki_aineistoryhma.Enabled = true;
        text_pankki_asiakasnumero.Enabled = true;
        text_pankki_client_cert.Enabled = true;
        text_pankki_server_cert.Enabled = true;
        check_pankki_edistynyt.Enabled = true;
        check_pankki_debug.Enabled = true;
        text_pankki_portti.Enabled = true;
    }
}
