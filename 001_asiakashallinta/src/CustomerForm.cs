/*
 * Drives the customer form: it shows a customer with their evaluations, statements, referrals and
 * visits, saves or links the entered customer, and builds the suggestion list for the customer
 * search. LoadCustomer stores the customer in `asiakas` and the visits in `kayntilista`. Once the
 * form is shown, it loads evaluations and, depending on the license, statements and referrals,
 * then merges evaluation and statement entries into the visit list and renders it. Each Fill
 * method clears its list box and adds one line per item in the backing list's order, selects the
 * first line and calls a nayta method. The nayta methods index the backing list by SelectedIndex,
 * so the list box and its list must keep the same order. talletaUlkoa reads the fields, checks for
 * a duplicate Teksti5 and the demo limit, then creates or saves through `kontrolleri`.
 * asetaEnnusteet fills the suggestion list through haeEnnusteet and lisaaDataSarake.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Data;
using Utils.MessageBoxExLib;
using System.Drawing;
using asiakashallinta;

/// <summary>
/// Asiakaslomake, jossa on asiakkaan tietojen lisäys, muokkaus ja hakeminen.
/// </summary>
public partial class CustomerForm : BrivavikForm
{
    /// <summary>
    /// Asetetaan asiakaslomakkeen status strip ja progresspalkki käyttövalmiiksi.
    /// </summary>
    public void ShowSearchStatus()
    {
        // Sets the search text and shows the progress bar at a fixed 60; Update then repaints the
        // strip at once instead of waiting for the message loop, so the status is visible even if
        // the caller keeps the UI thread busy right after.
        toolStripStatusLabel1.Text = Translator.Translate("Yleiset", "status_haku");
        toolStripProgressBar1.Visible = true;
        toolStripProgressBar1.Value = 60;
        statusStrip1.Update();
    }

    /// <summary>
    /// Palataan asiakaslomakkeen statusfield palauttaminen normaalitilaan.
    /// </summary>
    public void HideSearchStatus()
    {
        // Counterpart of ShowSearchStatus; there is no Update call here, so the strip repaints
        // when the message loop next runs.
        toolStripProgressBar1.Visible = false;
        toolStripStatusLabel1.Text = Translator.Translate("Yleiset", "status_normaalitila");
    }

    /// <summary>
    /// Tallentaa lomakkeen kentät asiakkaaksi, kun lomaketta kutsutaan toiselta lomakkeelta.
    /// </summary>
    /// <returns>false, jos tallennus keskeytettiin.</returns>
    public bool talletaUlkoa()
    {
        // The fields are read into a new Asiakas before any check; for an existing customer the id
        // is copied onto it only just before saving.
        Asiakas uusi = lueKentatAsiakkaaksi();

        // In linking mode, an empty first or last name saves nothing: the linking form receives
        // null, this form closes and true is returned, so the caller sees a completed action
        // rather than a cancelled one.
        if (liittyy != null && (boxi_etunimi.Text == "" || boxi_sukunimi.Text == ""))
        {
            liittyy.SetCustomer(null);
            Close();
            return true;
        }

        // Tarkistetaan, ettei henkilötunnus ole jo käytössä.
        if (uusi.Teksti5.Length == 11)
        {
            // The duplicate check runs only when Teksti5 has exactly 11 characters and the
            // customer is new or the value changed; an unchanged value on an existing customer is
            // not checked again.
            if (asiakas == null || asiakas.Teksti5 != uusi.Teksti5)
            {
                try
                {
                    CustomerRepository2 dao = ServiceFactory.GetCustomerRepository();
                    // For a new customer 0 is passed; for an existing one its own id is passed so
                    // its own record is not reported as a duplicate.
                    int ohitettava_id = 0;
                    if (asiakas != null)
                    { ohitettava_id = asiakas.Asiakas_id; }

                    List<Asiakas> loydetyt = dao.haeHenkilotunnuksella(uusi.Teksti5, ohitettava_id, 11);
                    // Any match shows a message and returns false without saving, leaving the form
                    // open.
                    if (loydetyt.Count > 0)
                    {
                        MessageBoxEx viesti = ServiceFactory.CreateMessageBox();
                        viesti.Caption = Translator.Translate("Asiakaslomake", "vanha_henkilotunnus_otsikko");
                        viesti.Text = Translator.Translate("Asiakaslomake", "vanha_henkilotunnus");
                        viesti.Show();
                        return false;
                    }
                }
                catch (Exception ex)
                {
                    // A failed lookup is logged, shown in Huomiolomake and also aborts the save
                    // with false.
                    log.Error(ex.ToString());
                    Huomiolomake hl = new Huomiolomake(ex);
                    hl.ShowDialog();
                    return false;
                }
            }
        }

        if (asiakas == null)
        {
            TableGateway taulu = new TableGateway("asiakkaat");
            // Only new customers are limited, and only under a demo license outside a web booking
            // database; CountRows runs only when both earlier conditions hold. When the row count
            // has reached DemoCustomerLimit, the form shows a message and closes, and the method
            // still returns true.
            if (LicenseForm.IsDemo && !Settings.IsWebBookingDatabase() && taulu.CountRows() >= LicenseForm.DemoCustomerLimit)
            {
                MessageBox.Show(Translator.Translate("Lisenssinhallinta", "demoraja_alku") + LicenseForm.DemoCustomerLimit + Translator.Translate("Lisenssinhallinta", "demoraja_asiakkaat"));
                Close();
            }
            else
            {
                // A form with no loaded customer always creates a new one.
                kontrolleri.CreateCustomer(uusi);
            }
        }
        else
        {
            // Copying the loaded id makes SaveCustomer write over the existing record instead of
            // adding one.
            uusi.Asiakas_id = asiakas.Asiakas_id;
            kontrolleri.SaveCustomer(uusi, false);
        }

        return true;
    }

    // Vaihtelevan tilan asiakaslomakkeessa.
    public void ApplyDefaultState()
    {
        // ASIAKKAAN VALINNAN LIITTÄMISPAINIKE:
        //Ollaan kutsumassa asiakaslomakkeessa asiakkaan liittämiseksi johonkin submaskin lomakkeeseen.
        //On siis tarpeen muuttaa nappulan nimi "Tallenna"->"Liitä".
        if (liittyy != null || myyntilomake != null || laskulomake != null || lahetelomake != null || fysioselvityslomake != null)
        {
            // The save button becomes "Liitä" whenever the form was opened from any of the five
            // calling forms.
            nappula_tallenna.Text = Translator.Translate("Asiakaslomake", "button_liita");
        }

        // Default state with no customer loaded: delete and checkBox1 are hidden and the
        // suggestion list is shown.
        nappula_poista.Visible = false;
        checkBox1.Visible = false;
        boxi_asiakaslista.Visible = true;

        // Here any rights level above 0 enables both buttons; LoadCustomer applies the stricter
        // per-customer rule.
        if (Kayttooikeudet.AsiakaskortistonMuutokset(0) > 0)
        {
            nappula_poista.Enabled = true;
            nappula_tallenna.Enabled = true;
        }
        else
        {
            nappula_poista.Enabled = false;
            nappula_tallenna.Enabled = false;
        }
        boxi_id.Visible = false;
    }

    // Kun on haettu jokin asiakas, esimerkiksi asiakaskortistossa tuplaklikatessa yhtä asiakasta.
    public void LoadCustomer(Asiakas asiakas, List<Kaynti> kaynnit)
    {
        if (liittyy != null || myyntilomake != null || laskulomake != null || lahetelomake != null || fysioselvityslomake != null)
        {
            nappula_tallenna.Text = Translator.Translate("Asiakaslomake", "button_liita");
            nappula_poista.Visible = false;
        }

        // Level 2 may change any customer. Level 1 may change only customers whose Tyontekija_id
        // equals the logged-in employee's id; the null check keeps level 1 without a login from
        // failing. For example, level 1 with employee 7 and a customer owned by 3 disables all
        // three controls.
        if (Kayttooikeudet.AsiakaskortistonMuutokset(0) == 2 || (Kayttooikeudet.AsiakaskortistonMuutokset(0) == 1 && ServiceFactory.KirjautunutTyontekija != null && ServiceFactory.KirjautunutTyontekija.Tyontekija_id == asiakas.Tyontekija_id))
        {
            checkBox1.Enabled = true;
            nappula_poista.Enabled = true;
            nappula_tallenna.Enabled = true;
        }
        else
        {
            checkBox1.Enabled = false;
            nappula_poista.Enabled = false;
            nappula_tallenna.Enabled = false;
        }

        // checkBox1 is cleared on every load, and the visit-add button further down reads this
        // state.
        checkBox1.Checked = false;
        checkBox1.Visible = true;
        // The loaders called below read this field, so it must be set before them.
        this.asiakas = asiakas;

        // The warning label shows when onkoMaksamattomiaLaskuja returns a non-empty list.
        label_maksamattomia.Visible = asiakas.onkoMaksamattomiaLaskuja().Count > 0;

        boxi_asiakaslista.Visible = false;
        label_asiakaslista.Visible = false;

        // Asetetaan otsikko.
        String otsikko = (asiakas.Teksti6 != null ? asiakas.Teksti6 : "");
        // The title joins Teksti6 and the name with ": " only when both exist: Teksti6 "X" with
        // names "A" and "B" gives "X: A B", no name gives "X", and no Teksti6 gives "A B". Etunimi
        // and Sukunimi are read with Length, so they must not be null.
        if (asiakas.Etunimi.Length > 0 || asiakas.Sukunimi.Length > 0)
        {
            if (otsikko.Length > 0)
            { otsikko = otsikko + ": "; }
            otsikko = otsikko + asiakas.Etunimi + " " + asiakas.Sukunimi;
        }
        label_otsikko.Text = otsikko;

        boxi_etunimi.Text = asiakas.Etunimi;
        boxi_sukunimi.Text = asiakas.Sukunimi;
        boxi_puhelinnumero.Text = asiakas.Puhelinnumero;
        boxi_osoite.Text = asiakas.Osoite;
        boxi_sahkoposti.Text = asiakas.Sahkoposti;
        boxi_teksti1.Text = asiakas.Teksti1;
        boxi_teksti2.Text = asiakas.Teksti2;
        boxi_teksti3.Text = asiakas.Teksti3;
        boxi_teksti4.Text = asiakas.Teksti4;
        boxi_syntymavuosi.Text = asiakas.Teksti5;
        
        // Annetaan tallenna nappulalle teksti, joka on riippuvainen luodaanko uusi asiakas vai tallennetaanko asiakkaan tietoja.
        if (liittyy != null || myyntilomake != null || laskulomake != null || lahetelomake != null || fysioselvityslomake != null)
        {
            // The button text is set again for both cases, so a "Palauta" text left from a
            // previously loaded customer is replaced before the Poistettu check below.
            nappula_tallenna.Text = Translator.Translate("Asiakaslomake", "button_liita");
        }
        else
        { nappula_tallenna.Text = Translator.Translate("Asiakaslomake", "button_tallenna"); }


        // Poistettu 0 clears the label. Value 1 shows a red label and turns the save button into
        // restore. Any other value shows a black label and keeps the button text.
        if (asiakas.Poistettu == 0)
        { label_poistettu.Text = ""; }
        else if(asiakas.Poistettu == 1)
        {
            nappula_tallenna.Text = Translator.Translate("Asiakaslomake", "button_palauta");
            label_poistettu.Text = Translator.Translate("Asiakaslomake", "label_poistettu_1");
            label_poistettu.ForeColor = Color.Red;
        }
        else
        {
            label_poistettu.Text = Translator.Translate("Asiakaslomake", "label_poistettu_2");
            label_poistettu.ForeColor = Color.Black;
        }


        // Company mode is chosen when Teksti6 or Teksti7 is non-empty; otherwise the radio button
        // and company boxes are left as they were.
        if ((asiakas.Teksti6 != null && asiakas.Teksti6.Length > 0) || (asiakas.Teksti7 != null && asiakas.Teksti7.Length > 0))
        {
            radio_yritys.Checked = true;

            if(asiakas.Teksti6 != null)
            { text_ynimi.Text = asiakas.Teksti6; }
            if(asiakas.Teksti7 != null)
            { text_ytunnus.Text = asiakas.Teksti7; }
        }

        boxi_id.Visible = true;
        // Math.Abs shows the id without its sign, so a negative Asiakas_id appears as positive.
        boxi_id.Text = Math.Abs(asiakas.Asiakas_id).ToString();
        boxi_asiakaslista.Visible = false;
        label_asiakaslista.Visible = false;

        if (liittyy == null && myyntilomake == null && laskulomake == null && lahetelomake == null && fysioselvityslomake == null)
        {
            // Only outside linking mode does checkBox1 decide whether a visit may be added.
            if (checkBox1.Checked)
            { nappula_kaynnin_lisays.Enabled = true; }
            else
            { nappula_kaynnin_lisays.Enabled = false; }
        }

        // Luku1 values other than 0 or 1 leave the checkbox as it was.
        if (asiakas.Luku1 == 1)
        { checkBox_luku1.Checked = true; }
        else if (asiakas.Luku1 == 0)
        { checkBox_luku1.Checked = false; }

        // Asiakkaan ryhmä valitaan, kun ryhmälista on täytetty jo ennen asiakkaan asettamista.
        foreach (Asiakasryhma ryhma in combo_asiakasryhma.Items)
        {
            // When no group id matches Luku2, the previous selection stays.
            if (ryhma.Asiakasryhma_id == asiakas.Luku2)
            { combo_asiakasryhma.SelectedItem = ryhma; }
        }
        
        boxi_kaynnit.Items.Clear();
        // The list is stored by reference, so entries added by AddEntriesToVisits also appear in
        // the caller's list.
        kayntilista = kaynnit;

        // Before the form is shown, nothing below runs and boxi_kaynnit stays empty after the
        // Clear above.
        if (this.FormShown)
        {
            // Evaluations and statements must be loaded before AddEntriesToVisits, which iterates
            // asiakasarviot and asiakaslausunnot.
            LoadEvaluations();

            if (LicenseForm.UsesBusinessTypeRules)
            {
                LoadStatements();
            }
            if (LicenseForm.Option2Enabled)
            {
                LoadReferrals();
            }

            AddEntriesToVisits();
        }
    }

    /// <summary>
    /// Hae asiakkaan arvioi.
    /// </summary>
    public void LoadEvaluations()
    {
        if (asiakas == null)
        {
            // With no customer the empty list makes FillEvaluationLists clear both list boxes.
            asiakasarviot = new List<Arvio>();
        }
        else
        {
            try
            {
                EvaluationDao arvioDAO = ServiceFactory.CreateEvaluationDao();
                asiakasarviot = arvioDAO.haeAsiakkaanArviot(asiakas.Asiakas_id);
                // Negating Compare sorts newest first.
                asiakasarviot.Sort((x, y) => -1 * DateTime.Compare(x.Paivamaara, y.Paivamaara));
            }
            catch (Exception ex)
            {
                log.Error(ex.ToString());
                Huomiolomake hl = new Huomiolomake(ex);
                hl.ShowDialog();
                // On failure the return skips FillEvaluationLists, so the boxes keep what they
                // showed before and asiakasarviot is unchanged.
                return;
            }
        }

        FillEvaluationLists();
    }

    /// <summary>
    /// Hae asiakkaan lausunnot.
    /// </summary>
    public void LoadStatements()
    {
        // With no customer nothing happens, and the statement list keeps its earlier content.
        if (asiakas != null)
        {
            try
            {
                ILausuntoDAO lausuntoDAO = ServiceFactory.GetLausuntoDao();
                asiakaslausunnot = lausuntoDAO.haeAsiakkaanLausunnot(asiakas.Asiakas_id);
                asiakaslausunnot.Sort((x, y) => -1 * DateTime.Compare(x.Paivamaara, y.Paivamaara));
            }
            catch (Exception ex)
            {
                log.Error(ex.ToString());
                Huomiolomake hl = new Huomiolomake(ex);
                hl.ShowDialog();
                return;
            }

            FillStatementList();
        }
    }

    /// <summary>
    /// Lisätään arviot ja lausunnot käyntilistaan ja päivitetään käyntilista.
    /// </summary>
    public void AddEntriesToVisits()
    {
        // Only enterprise licenses merge entries. Each evaluation becomes a pseudo-visit with
        // Kaynti_id 0 and Teksti1 "Anamneesi", and each statement one with "Lausunto". Id 0 is how
        // FillVisitList and naytaKaynti tell these from real visits. Each call appends again, and
        // only LoadCustomer replaces kayntilista.
        if (LicenseForm.IsEnterpriseType)
        {
            foreach (Arvio arvio in asiakasarviot)
            {
                Kaynti k = new Kaynti();
                k.Kaynti_id = 0;
                k.Tyontekija_id = arvio.Tyontekija_id;
                k.Paivamaara = arvio.Paivamaara;
                k.Teksti1 = "Anamneesi";
                kayntilista.Add(k);
            }

            foreach (Lausunto lausunto in asiakaslausunnot)
            {
                Kaynti k = new Kaynti();
                k.Kaynti_id = 0;
                k.Tyontekija_id = lausunto.Tyontekija_id;
                k.Paivamaara = lausunto.Paivamaara;
                k.Teksti1 = "Lausunto";
                kayntilista.Add(k);
            }
        }

        // päivitetään listaa 'kayntilista'.
        FillVisitList();
    }

    /// <summary>
    /// Hakee asiakkaan lähetteen.
    /// </summary>
    public void LoadReferrals()
    {
        if (asiakas != null)
        {
            try
            {
                IReferralService dao = ServiceFactory.GetReferralService();
                asiakaslahetteet = dao.haeAsiakkaanLahetteet(asiakas.Asiakas_id);
                asiakaslahetteet.Sort((x, y) => -1 * DateTime.Compare(x.Paivamaara, y.Paivamaara));
            }
            catch (Exception ex)
            {
                log.Error(ex.ToString());
                Huomiolomake hl = new Huomiolomake(ex);
                hl.ShowDialog();
                return;
            }

            listaaLahetteet();
        }
    }

    /// <summary>
    /// Asettaa Asiakkaan arvion.
    /// </summary>
    public void FillEvaluationLists()
    {
        list_arviot.Items.Clear();
        list_arviot2.Items.Clear();

        // Sorting here keeps both list boxes in the same order as asiakasarviot, which naytaArvio
        // indexes by SelectedIndex.
        asiakasarviot.Sort((x, y) => -1 * DateTime.Compare(x.Paivamaara, y.Paivamaara));

        // Lisätään asiakkaan arviot arviolistaan, aikajärjestyksessä.
        foreach (Arvio arvio in asiakasarviot)
        {
            String pvmtext = arvio.Paivamaara.ToShortDateString();

            // The employee is appended as "Sukunimi Etunimi" only when found in tyontekijalista.
            Tyontekija tyontekija = Tyontekija.etsiTyontekija(tyontekijalista, arvio.Tyontekija_id);
            if (tyontekija != null)
            {
                pvmtext = pvmtext + ", " + tyontekija.Sukunimi + " " + tyontekija.Etunimi;
            }

            list_arviot.Items.Add(pvmtext);
            list_arviot2.Items.Add(pvmtext);
        }

        if (asiakasarviot.Count > 0)
        {
            // Only list_arviot gets a selection; list_arviot2 is filled but left unselected.
            list_arviot.SelectedIndex = 0;
        }

        // Called even for an empty list, so the detail fields are cleared.
        naytaArvio();
    }

    /// <summary>
    /// Asetetaan asiakaan lausunto.
    /// </summary>
    public void FillStatementList()
    {
        // No sort here; the order comes from LoadStatements, and naytaLausunto indexes
        // asiakaslausunnot with the same positions.
        list_lausunnot.Items.Clear();

        // Lisätään asiakkaan lausunnot listaan, aikajärjestyksessä.
        foreach (Lausunto lausunto in asiakaslausunnot)
        {
            String pvmtext = lausunto.Paivamaara.ToShortDateString();
            Tyontekija tyontekija = Tyontekija.etsiTyontekija(tyontekijalista, lausunto.Tyontekija_id);
            if (tyontekija != null)
            {
                pvmtext = pvmtext + ", " + tyontekija.Sukunimi + " " + tyontekija.Etunimi;
            }

            list_lausunnot.Items.Add(pvmtext);
        }

        if (asiakaslausunnot.Count > 0)
        {
            list_lausunnot.SelectedIndex = 0;
        }

        // Clears the statement fields when the list is empty.
        naytaLausunto();
    }

    /// <summary>
    /// Asetetaan käynnit.
    /// </summary>
    public void FillVisitList()
    {
        boxi_kaynnit.Items.Clear();

        // A null list returns before naytaKaynti, so the visit detail boxes keep their previous
        // text.
        if (kayntilista == null)
        { return; }

        // Swapping the Compare arguments sorts newest first, with pseudo-entries mixed among real
        // visits by date.
        kayntilista.Sort((x, y) => DateTime.Compare(y.Paivamaara, x.Paivamaara));

        // Services are fetched once per fill, while GetEmployees is called again for every visit.
        List<Palvelu> palvelulista = ServiceFactory.GetServices(true);

        // Lisätään asiakkaan kaikki käynnit boksiin, aikajärjestyksessä.
        foreach (Kaynti kaynti in kayntilista)
        {
            String tyontekija = "";
            String palvelu = "";
            String teksti = "";

            // The first matching employee wins; an unknown id leaves the name empty.
            foreach (Tyontekija t in ServiceFactory.GetEmployees())
            {
                if (kaynti.Tyontekija_id == t.Tyontekija_id)
                {
                    tyontekija = t.Sukunimi + " " + t.Etunimi;
                    break;
                }
            }
            foreach (Palvelu p in palvelulista)
            {
                if (kaynti.Palvelu_id == p.Palvelu_id)
                {
                    palvelu = p.Nimi;
                    break;
                }
            }

            // Pseudo-entries read "Anamneesi" or "Lausunto", then date and employee; real visits
            // read "Käynti", then date, service and employee.
            if (LicenseForm.IsEnterpriseType && kaynti.Kaynti_id == 0)
            {
                teksti = kaynti.Teksti1 + ", " + kaynti.Paivamaara.ToShortDateString() + ", " + tyontekija;
            }
            else
            {
                teksti = "Käynti, " + kaynti.Paivamaara.ToShortDateString() + ", " + palvelu + ", " + tyontekija;

                // Each real visit triggers its own billing transaction query.
                BillingTransactionService2 ld = new BillingTransactionService2();
                List<Laskutapahtuma> tapahtumat = ld.haeKaynnilla(kaynti.Kaynti_id);
                bool diboket = false;

                foreach (Laskutapahtuma tapahtuma in tapahtumat)
                {
                    // Removed transactions are skipped. Any remaining one with Lasku_id 0 adds the
                    // "not on an invoice" suffix. For example, a removed transaction with Lasku_id
                    // 0 plus an active one with Lasku_id 5 adds no suffix.
                    if (tapahtuma.Poistettu == 1)
                        continue;

                    if (tapahtuma.Lasku_id == 0)
                    {
                        diboket = true;
                        break;
                    }
                }

                if (diboket)
                {
                    teksti += Translator.Translate("Asiakaslomake", "kaynti_ei_laskulla");
                }
            }

            boxi_kaynnit.Items.Add(teksti);
        }

        if (kayntilista.Count > 0)
        {
            // Selecting the first visit and then calling naytaKaynti fills the detail boxes, or
            // clears them when the list is empty.
            boxi_kaynnit.SelectedIndex = 0;
        }

        naytaKaynti();
    }

    private void listaaLahetteet()
    {
        // The Lahete objects themselves are added, so the list shows their ToString and
        // naytaLahete can read SelectedItem back as a Lahete. No item is selected here.
        list_lahetteet.Items.Clear();

        foreach (Lahete lahete in asiakaslahetteet)
        {
            list_lahetteet.Items.Add(lahete);
        }
    }

    /// <summary>
    /// Kun lahetelomakkessa painettu 'Tallenna' ja uusi lahete saadaan takaisin.
    /// </summary>
    /// <param name="uusi"></param>
    public void OnReferralAdded(Lahete uusi)
    {
        // The argument is not used; the whole list is reloaded from the referral service.
        LoadReferrals();
    }

    /// <summary>
    /// Kun lahetelomakkessa painettu 'Poista' ja lahete poistetaan.
    /// </summary>
    /// <param name="poistettava"></param>
    public void OnReferralRemoved(Lahete poistettava)
    {
        // As with adding, the full list is reloaded instead of removing the one item.
        LoadReferrals();
    }

    /// <summary>
    /// Näytetään kombo boxissa valittu arvio.
    /// </summary>
    private void naytaArvio()
    {
        // Fields are cleared first so a missing selection leaves them blank.
        boxi_tyontekija.Text = "";
        boxi_asiakasryhma.Text = "";
        boxi_arvioteksti1.Text = "";
        boxi_arvioteksti2.Text = "";
        boxi_arvioteksti3.Text = "";
        boxi_arvioteksti4.Text = "";

        if (list_arviot.SelectedIndex < 0)
        {
            return;
        }

        // This lookup relies on list_arviot having been filled from asiakasarviot in the same
        // order.
        Arvio arvio = asiakasarviot[list_arviot.SelectedIndex];

        Tyontekija tyontekija = Tyontekija.etsiTyontekija(tyontekijalista, arvio.Tyontekija_id);
        if (tyontekija != null)
        { boxi_tyontekija.Text = tyontekija.Sukunimi + " " + tyontekija.Etunimi; }

        // The group shown is the evaluation's own Asiakasryhma_id, looked up in asiakasryhmalista,
        // not the customer's Luku2.
        Asiakasryhma asiakasryhma = Asiakasryhma.etsiAsiakasryhma(asiakasryhmalista, arvio.Asiakasryhma_id);
        if (asiakasryhma != null)
        { boxi_asiakasryhma.Text = asiakasryhma.Nimi; }

        boxi_arvioteksti1.Text = arvio.Teksti1;
        boxi_arvioteksti2.Text = arvio.Teksti2;
        boxi_arvioteksti3.Text = arvio.Teksti3;
        boxi_arvioteksti4.Text = arvio.Teksti4;
    }

    /// <summary>
    /// Näytetään kombo boxissa valittu lausunto.
    /// </summary>
    private void naytaLausunto()
    {
        text_lausunto_tyontekija.Text = "";
        richTextBox1.Rtf = "";

        if (list_lausunnot.SelectedIndex < 0)
        {
            return;
        }

        Lausunto lausunto = asiakaslausunnot[list_lausunnot.SelectedIndex];

        Tyontekija tyontekija = Tyontekija.etsiTyontekija(tyontekijalista, lausunto.Tyontekija_id);
        if (tyontekija != null)
        { text_lausunto_tyontekija.Text = tyontekija.Sukunimi + " " + tyontekija.Etunimi; }

        // Isoteksti1 is stored as RTF and assigned straight to the rich text box.
        richTextBox1.Rtf = lausunto.Isoteksti1;
    }

    /// <summary>
    /// Näytetään kombo boxissa valittu käynti.
    /// </summary>
    private void naytaKaynti()
    {
        text_kaynti_tyontekija.Text = "";
        text_kaynti_palvelu.Text = "";
        text_kaynti_teksti1.Text = "";
        text_kaynti_teksti2.Text = "";

        if (boxi_kaynnit.SelectedIndex < 0)
        {
            return;
        }

        Kaynti k = kayntilista[boxi_kaynnit.SelectedIndex];

        // Pseudo-entries with Kaynti_id 0 leave the detail fields empty.
        if (k.Kaynti_id == 0)
        {
            return;
        }

        Tyontekija tyontekija = Tyontekija.etsiTyontekija(tyontekijalista, k.Tyontekija_id);
        // The Nimi read below expects annaPalvelu to return a service for the visit's Palvelu_id.
        Palvelu palvelu = ServiceFactory.annaPalvelu(k.Palvelu_id);

        if (tyontekija != null)
        { text_kaynti_tyontekija.Text = tyontekija.Sukunimi + " " + tyontekija.Etunimi; }
        text_kaynti_palvelu.Text = palvelu.Nimi;
        text_kaynti_teksti1.Text = k.Teksti1;
        text_kaynti_teksti2.Text = k.Teksti2;
    }

    private void naytaLahete()
    {
        // The whole display is wrapped in a try with an empty catch, so any exception stops
        // filling silently and leaves whatever was already added.
        try
        {
            text_laakari.Text = "";
            list_diagnoosit.Items.Clear();
            list_toimenpiteet.Items.Clear();

            if (list_lahetteet.SelectedIndex < 0)
            {
                return;
            }

            Lahete lahete = list_lahetteet.SelectedItem as Lahete;

            // Laakari_id 0 and -1 both mean no doctor, and no lookup is made.
            if (lahete.Laakari_id != 0 && lahete.Laakari_id != -1)
            {
                try
                {
                    IDoctorService laakariDAO = ServiceFactory.GetDoctorService();
                    Laakari laakari = laakariDAO.annaLaakari(lahete.Laakari_id);
                    if (laakari != null)
                    {
                        text_laakari.Text = laakari.ToString();
                    }
                }
                catch (Exception ex)
                {
                    log.Error(ex.ToString());
                    Huomiolomake hl = new Huomiolomake(ex);
                    hl.ShowDialog();
                }
            }

            if (lahete.Diagnoosit != null && lahete.Diagnoosit.Length > 0)
            {
                // Diagnoses come in two formats. A value starting with "(#)" holds ready display
                // texts separated by "(#)", so "(#)a(#)b" gives "a" and "b". Otherwise the value
                // is a space-separated list of codes, each looked up with etsiDiagnoosi, with
                // unknown codes skipped.
                if (lahete.Diagnoosit.StartsWith("(#)"))
                {
                    string[] delimiter = { "(#)" };
                    string[] ddata = lahete.Diagnoosit.Split(delimiter, StringSplitOptions.RemoveEmptyEntries);
                    foreach (var dtext in ddata)
                    {
                        list_diagnoosit.Items.Add(dtext);
                    }
                }
                else
                {
                    string[] ddata = lahete.Diagnoosit.Split(' ');
                    foreach (var dtext in ddata)
                    {
                        Diagnoosi dd = Diagnoosi.etsiDiagnoosi(dtext);
                        if (dd != null)
                        {
                            list_diagnoosit.Items.Add(dd.Koodi + " " + dd.Nimi);
                        }
                    }
                }
            }

            if (lahete.Toimenpiteet != null && lahete.Toimenpiteet.Length > 0)
            {
                // Procedures use the same two formats as diagnoses.
                if (lahete.Toimenpiteet.StartsWith("(#)"))
                {
                    string[] delimiter = { "(#)" };
                    string[] tdata = lahete.Toimenpiteet.Split(delimiter, StringSplitOptions.RemoveEmptyEntries);
                    foreach (var ttext in tdata)
                    {
                        list_toimenpiteet.Items.Add(ttext);
                    }
                }
                else
                {
                    string[] tdata = lahete.Toimenpiteet.Split(' ');
                    foreach (var ttext in tdata)
                    {
                        Toimenpide dt = Toimenpide.etsiToimenpide(ttext);
                        if (dt != null)
                        {
                            list_toimenpiteet.Items.Add(dt.Koodi + " " + dt.Nimi);
                        }
                    }
                }
            }
            else
            {
                // Only procedures have a fallback: when Toimenpiteet is empty, all
                // LahetteenToimenpide rows are loaded and those with this Lahete_id and Poistettu
                // 0 are shown.
                ILahetteenToimenpideDAO lahetteenToimenpideDAO = ServiceFactory.annaLahetteenToimenpideDAO();
                List<LahetteenToimenpide> lahetteenToimenpiteet = new List<LahetteenToimenpide>(lahetteenToimenpideDAO.annaKaikki());

                foreach (LahetteenToimenpide tmp in lahetteenToimenpiteet)
                {
                    if (tmp.Lahete_id == lahete.Lahete_id && tmp.Poistettu == 0)
                    {
                        list_toimenpiteet.Items.Add(tmp.Koodi + " " + tmp.Nimi);
                    }
                }
            }
        }
        catch (Exception)
        {
        }
    }
    

    /// <summary>
    /// Asiakaan ennusteiden haku.
    /// </summary>
    /// <param name="etunimi"> Etunimi hakuehtoa varten. </param>
    /// <param name="sukunimi"> Sukunimi hakuehtoa varten. </param>
    /// <param name="puhelinnumero"> Puhelinnumero hakuehtoa varten. </param>
    /// <param name="htunnus"> HTunnus hakuehtoa varten. </param>
    /// <param name="yritysnimi"> Yritysnimi hakuehtoa varten. </param>
    /// <param name="ytunnus"> YTunnus hakuehtoa varten. </param>
    /// <param name="poistettu"> Poistettu hakuehtoa varten. </param>
    /// <returns></returns>
    private DataTable haeEnnusteet(string etunimi, string sukunimi, string puhelinnumero, string htunnus, string yritysnimi, string ytunnus, int poistettu)
    {
        // Builds a WHERE fragment with LIKE '%x%' for each field, so an empty box matches any
        // non-null value. Single quotes are doubled inside the literals, so a'b becomes '%a''b%',
        // while % and _ typed by the user still act as wildcards. LIMIT 50 at the end caps the
        // rows.
        string haku =
            "etunimi like '%" + etunimi.Replace("'", "''")
            + "%' AND sukunimi like '%" + sukunimi.Replace("'", "''")
            + "%' AND puhelinnumero like '%" + puhelinnumero.Replace("'", "''")
            + "%' AND teksti5 like '%" + htunnus.Replace("'", "''")
            + "%' AND teksti6 like '%" + yritysnimi.Replace("'", "''")
            + "%' AND teksti7 like '%" + ytunnus.Replace("'", "''")
            + "%' AND poistettu=" + poistettu
            + " LIMIT 50";

        TableGateway taulu = new TableGateway("asiakkaat");

        DataTable data = taulu.FindWhere(haku);
        if (data == null)
            return null;

        return data;
    }

    /// <summary>
    /// Asiakaan ennusteiden haku.
    /// </summary>
    private void asetaEnnusteet()
    {
        // Active customers (poistettu 0) are searched first. Only when none match is poistettu 2
        // searched; poistettu 1 is not searched here.
        DataTable poistettavat = haeEnnusteet(boxi_etunimi.Text, boxi_sukunimi.Text, boxi_puhelinnumero.Text,
            boxi_syntymavuosi.Text, text_ynimi.Text, text_ytunnus.Text, 0);

        if (poistettavat.Rows.Count == 0)
        {
            poistettavat = haeEnnusteet(boxi_etunimi.Text, boxi_sukunimi.Text, boxi_puhelinnumero.Text,
            boxi_syntymavuosi.Text, text_ynimi.Text, text_ytunnus.Text, 2);
        }
        
        ennustelista = lisaaDataSarake(poistettavat);
        // The box binds to the table, showing the "listattava" column added by lisaaDataSarake.
        boxi_asiakaslista.DataSource = ennustelista;
        boxi_asiakaslista.DisplayMember = "listattava";
    }

    private DataTable lisaaDataSarake(DataTable input)
    {
        // Adds a string column to the passed table itself and returns that same table.
        DataColumn newSarake = new DataColumn();
        newSarake.DataType = System.Type.GetType("System.String");
        newSarake.ColumnName = "listattava";
        input.Columns.Add(newSarake);

        CustomerDao dao = new CustomerDao();
        foreach (DataRow dr in input.Rows)
        {
            string listalle = "";
            // Poistettu 1 is wrapped in parentheses, and 2 in brackets only when
            // Poistettu_kaksi_suluissa is set. For example, poistettu 1 with NameSearchMode 2 and
            // names A B gives "(B, A)".
            if (Convert.ToInt32(dr["poistettu"]) == 1)
            {
                listalle = listalle + "(";
            }
            else if (Convert.ToInt32(dr["poistettu"]) == 2 && Settings.Poistettu_kaksi_suluissa)
            {
                listalle = listalle + "[";
            }

            // The name form is used when teksti5 or either name is present; otherwise the row
            // shows the company name teksti6, or nothing.
            if (dr["teksti5"].ToString().Length > 0 || dr["etunimi"].ToString().Length > 0 || dr["sukunimi"].ToString().Length > 0)
            {
                // With ShowHId, teksti5 goes before the name in the old view and after it in the
                // new view.
                if (Settings.ShowHId && !Settings.Asiakaslomake_uusi_nakyma && dr["teksti5"].ToString().Length > 0)
                {
                    listalle = listalle + dr["teksti5"].ToString() + ", ";
                }
                // Mode 0 gives "etunimi sukunimi", mode 1 "sukunimi etunimi", and any other value
                // "sukunimi, etunimi".
                if (Settings.NameSearchMode == 0)
                {
                    listalle = listalle + dr["etunimi"].ToString() + " " + dr["sukunimi"].ToString();
                }
                else if (Settings.NameSearchMode == 1)
                {
                    listalle = listalle + dr["sukunimi"].ToString() + " " + dr["etunimi"].ToString();
                }
                else
                {
                    listalle = listalle + dr["sukunimi"].ToString() + ", " + dr["etunimi"].ToString();
                }
                if (Settings.ShowHId && Settings.Asiakaslomake_uusi_nakyma && dr["teksti5"].ToString().Length > 0)
                {
                    listalle = listalle + ", " + dr["teksti5"].ToString();
                }
            }
            else if (dr["teksti6"].ToString().Length > 0)
            {
                listalle = listalle + dr["teksti6"].ToString();
            }

            if (Convert.ToInt32(dr["poistettu"]) == 1)
            {
                listalle = listalle + ")";
            }
            else if (Convert.ToInt32(dr["poistettu"]) == 2 && Settings.Poistettu_kaksi_suluissa)
            {
                listalle = listalle + "]";
            }

            // For results under 30 rows, two Toimipiste ids are appended, such as " (3, 0)". Both
            // lists are fetched again for every row. Each id comes from the first entry whose
            // Varaus_id equals the row's asiakas_id, or is 0 when none matches.
            if (input.Rows.Count < 30)
            {
                int toimipisteId = 0;
                int varausToimipisteId = 0;

                try
                {
                    int id = Convert.ToInt32(dr["asiakas_id"]);
                    List<LaskutettuVaraus> kaynnit = dao.haeKayntienMaara();
                    List<LaskutettuVaraus> varaukset = dao.haeVaraustenMaara();

                    foreach (LaskutettuVaraus lv in kaynnit)
                    {
                        if (lv.Varaus_id == id)
                        {
                            toimipisteId = lv.Toimipiste_id;
                            break;
                        }
                    }

                    foreach (LaskutettuVaraus lv in varaukset)
                    {
                        if (lv.Varaus_id == id)
                        {
                            varausToimipisteId = lv.Toimipiste_id;
                            break;
                        }
                    }
                }
                catch (Exception ex)
                {
                    // Errors are only logged, and the row then gets " (0, 0)" or whatever was
                    // found before the failure.
                    log.Error(ex.ToString());
                }

                listalle = listalle + " (" + toimipisteId + ", " + varausToimipisteId + ")";
            }

            // The finished text is written into the column that the suggestion list displays.
            dr["listattava"] = listalle;
        }

        return input;
    }
}
