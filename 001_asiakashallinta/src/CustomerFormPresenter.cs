/*
 * Drives a customer card form: it loads a customer and their visits from the repositories, then
 * validates, saves, creates or soft-deletes the customer and passes the saved record on to a
 * linked form. Each constructor binds the card and at most one linked caller form (visit, sales,
 * invoice, dispatch or physio form). Without a customer it calls the card's ApplyDefaultState;
 * with one it calls LoadCustomer, which fetches fresh data by id. After a save or create, the
 * customer goes to the linked form and the card closes; with no linked form, the saved-notice
 * dialog's answer decides the next step. Every data-access call is wrapped in ShowSearchStatus and
 * HideSearchStatus, and failures are logged and shown in a Huomiolomake dialog.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using asiakashallinta;
using log4net;

/// <summary>
/// Kontrolleri asiakaslomakkeen.
/// </summary>
public class CustomerFormPresenter {

    /// <summary>
    /// Logger.
    /// </summary>
    private static readonly ILog log   = LogManager.GetLogger(
        typeof(CustomerFormPresenter));

    /// <summary>
    /// Kontrolloitava lomake.
    /// </summary>
    private CustomerForm lomake;
    /// <summary>
    /// Käyntilomake, johon asiakkaan valinta liittyy.
    /// </summary>
    private VisitForm liittyy;
    /// <summary>
    /// Lomake, jolta tämä on avattu.
    /// </summary>
    private Fysioselvityslomake fysioselvityslomake;
    /// <summary>
    /// Myyntilomake, johon asiakkaan valinta liittyy.
    /// </summary>
    private SalesForm myyntilomake;
    /// <summary>
    /// Laskulomake, johon asiakkaan valinta liittyy.
    /// </summary>
    private InvoiceForm laskulomake;
    /// <summary>
    /// Onko laskun maksaja vai saaja.
    /// </summary>
    private bool lasku_maksaja;
    /// <summary>
    /// Lähetetiedot-lomake, johon asiakkaan valinta liittyy.
    /// </summary>
    private DispatchForm lahetelomake;

    /// <summary>
    /// Binds only the card, with no linked form, so a save ends in the saved-notice dialog instead
    /// of a hand-off.
    /// </summary>
    public CustomerFormPresenter(CustomerForm asiakaslomake) {
        lomake = asiakaslomake;

        lomake.ApplyDefaultState();
    }

    /// <summary>
    /// Binds a visit form; a successful save or create passes the customer to it through
    /// SetCustomer and closes the card.
    /// </summary>
    public CustomerFormPresenter(CustomerForm asiakaslomake, VisitForm kayntilomake) {
        lomake = asiakaslomake;
        liittyy = kayntilomake;

        lomake.ApplyDefaultState();
    }

    /// <summary>
    /// Binds a physio form; a successful save or create passes the customer to it through
    /// liitaAsiakas.
    /// </summary>
    public CustomerFormPresenter(CustomerForm asiakaslomake, Fysioselvityslomake _lomake) {
        lomake = asiakaslomake;
        fysioselvityslomake = _lomake;

        lomake.ApplyDefaultState();
    }

    /// <summary>
    /// Constructors taking an Asiakas call LoadCustomer instead of ApplyDefaultState, so the card
    /// is filled from a fresh database read. The passed object's data is used only for its
    /// Asiakas_id.
    /// </summary>
    public CustomerFormPresenter(CustomerForm asiakaslomake, Asiakas asiakas) {
        lomake = asiakaslomake;

        LoadCustomer(asiakas);
    }

    public CustomerFormPresenter(CustomerForm asiakaslomake, Asiakas asiakas, VisitForm kayntilomake) {
        lomake = asiakaslomake;
        liittyy = kayntilomake;

        LoadCustomer(asiakas);
    }

    /// <summary>
    /// The parameter named lomake hides the field of the same name, so both assignments need this.
    /// to reach the fields.
    /// </summary>
    public CustomerFormPresenter(CustomerForm asiakaslomake, Asiakas asiakas, Fysioselvityslomake lomake) {
        this.lomake = asiakaslomake;
        this.fysioselvityslomake = lomake;
        LoadCustomer(asiakas);
    }

    public CustomerFormPresenter(CustomerForm asiakaslomake, SalesForm mlomake) {
        lomake = asiakaslomake;
        myyntilomake = mlomake;

        lomake.ApplyDefaultState();
    }

    public CustomerFormPresenter(CustomerForm asiakaslomake, Asiakas asiakas, SalesForm mlomake) {
        lomake = asiakaslomake;
        myyntilomake = mlomake;

        LoadCustomer(asiakas);
    }

    /// <summary>
    /// maksaja picks the invoice setter used later: true calls SetPayer and false calls
    /// SetCustomer.
    /// </summary>
    public CustomerFormPresenter(CustomerForm asiakaslomake, InvoiceForm llomake, bool maksaja) {
        lomake = asiakaslomake;
        laskulomake = llomake;
        lasku_maksaja = maksaja;

        lomake.ApplyDefaultState();
    }

    public CustomerFormPresenter(CustomerForm asiakaslomake, Asiakas asiakas, InvoiceForm llomake, bool maksaja) {
        lomake = asiakaslomake;
        laskulomake = llomake;
        lasku_maksaja = maksaja;

        LoadCustomer(asiakas);
    }

    /// <summary>
    /// A dispatch form always receives the customer through SetPayer; no flag is involved.
    /// </summary>
    public CustomerFormPresenter(CustomerForm asiakaslomake, DispatchForm llomake) {
        lomake = asiakaslomake;
        lahetelomake = llomake;

        lomake.ApplyDefaultState();
    }

    public CustomerFormPresenter(CustomerForm asiakaslomake, Asiakas asiakas, DispatchForm llomake) {
        lomake = asiakaslomake;
        lahetelomake = llomake;

        LoadCustomer(asiakas);
    }

    /// <summary>
    /// Hakee tiedot lomakkeelle asiakastiedot sekä asiakkaan käyntitiedot.
    /// </summary>
    /// <param name="asiakas">Asiakas, jonka asiakastiedot ladataan.</param>
    public void LoadCustomer(Asiakas asiakas) {
        // Both stay null if the fetch throws, so the null check below handles a repository
        // exception the same way as a customer that is no longer found.
        List<Kaynti> kaynnit = null;
        Asiakas uusiAsiakas = null;

        IKayntiDAO kDAO = ServiceFactory.annaKayntiDAO();
        CustomerRepository2 aDAO = ServiceFactory.GetCustomerRepository();

        lomake.ShowSearchStatus();

        try {
            // Visits are fetched before the customer record, but neither is used until both calls
            // succeed. asiakas must be non-null, because its id is read here.
            kaynnit = kDAO.haeAsiakkaalla(asiakas.Asiakas_id);

            uusiAsiakas = aDAO.annaAsiakas(asiakas.Asiakas_id);

            lomake.HideSearchStatus();
        } catch (Exception e) {
            log.Error(e.ToString());
            Huomiolomake huomioLomake = new Huomiolomake(e);
            huomioLomake.ShowDialog();
            lomake.HideSearchStatus();
        }

        // A null customer, from a missing row or a failed fetch, shows the removed-customer
        // message and closes the card without loading anything. Example: a customer deleted in
        // another window after the search returns null here.
        if (uusiAsiakas == null) {
            Utils.MessageBoxExLib.MessageBoxEx ehkaIlmoitus = ServiceFactory.CreateMessageBox();

            ehkaIlmoitus.Caption = Translator.Translate("Asiakaslomake", "virhe_poistettu_otsikko");
            ehkaIlmoitus.Text = Translator.Translate("Asiakaslomake", "virhe_poistettu");

            ehkaIlmoitus.Show();

            lomake.Close();

            return;
        }

        // The card gets the freshly read customer, not the object passed in, together with its
        // visit list.
        lomake.LoadCustomer(uusiAsiakas, kaynnit);
    }

    /// <summary>
    /// Hakee työntekijät lomakkeelle valittaviksi.
    /// </summary>
    public List<Tyontekija> GetEmployees() {
        // The status indicator wraps only the employee fetch; no exception is caught here, so it
        // reaches the caller.
        lomake.ShowSearchStatus();

        List<Tyontekija> toiminnot = ServiceFactory.GetEmployees();

        lomake.HideSearchStatus();

        return toiminnot;
    }

    /// <summary>
    /// Tallentaa asiakkaan valittujen kenttien tiedot, jos ne ovat oikein.
    /// Muutoin palauttaa virheilmoituksen.
    /// Lopuksi näyttää tallennustiedon onnistumisesta ja onnistuneesta
    /// tallennuksesta saa valita mitä toimintoa haluaa jatkaa.
    /// </summary>
    /// <param name="asiakas">Asiakas jonka tiedot tallennetaan.</param>
    /// <param name="onkoPoisto">Onko asiakas poistettu.</param>
    /// <returns>Tallentuiko asiakas tietokantaan.</returns>
    public bool SaveCustomer(Asiakas asiakas, bool onkoPoisto) {
        // A deletion skips validation, so a customer with invalid fields can still be saved as
        // removed. A validation failure shows the customer's own error text and returns false
        // without touching the database.
        if (!onkoPoisto && !asiakas.validoi()) {
            Utils.MessageBoxExLib.MessageBoxEx virheilmoitus = ServiceFactory.CreateMessageBox();

            virheilmoitus.Caption = Translator.Translate("Yleiset", "virhe_otsikko");
            virheilmoitus.Text = asiakas.annaVirheIlmoitus();

            virheilmoitus.Show();

            return false;
        }

        lomake.ShowSearchStatus();

        CustomerRepository2 aDAO = ServiceFactory.GetCustomerRepository();

        try {
            // paivita updates an existing row; new customers go through CreateCustomer, which
            // calls tallenna instead.
            aDAO.paivita(asiakas);

            lomake.HideSearchStatus();

            // A deleted customer only closes the form. Otherwise only the first linked form in this
            // order receives the customer. The constructors set at most one of them, so the order
            // only matters if that changes.
            if (onkoPoisto) {
                lomake.Close();
            } else if (liittyy != null) {
                liittyy.SetCustomer(asiakas);

                lomake.Close();
            } else if (myyntilomake != null) {
                myyntilomake.SetCustomer(asiakas);

                lomake.Close();
            } else if (laskulomake != null) {
                if (lasku_maksaja) {
                    laskulomake.SetPayer(asiakas);
                } else {
                    laskulomake.SetCustomer(asiakas);
                }

                lomake.Close();
            } else if (lahetelomake != null) {
                lahetelomake.SetPayer(asiakas);

                lomake.Close();
            } else if (fysioselvityslomake != null) {
                fysioselvityslomake.liitaAsiakas(asiakas);

                lomake.Close();
            } else {
                // With no linked form, the notice dialog returns the user's choice as a string,
                // and teeToimintaValinta acts on it.
                Utils.MessageBoxExLib.MessageBoxEx tallennusilmoitus = ServiceFactory.CreateSavedNoticeBox();

                tallennusilmoitus.Caption = Translator.Translate("Asiakaslomake", "asiakas_tallennettu_otsikko");
                tallennusilmoitus.Text = Translator.Translate("Asiakaslomake", "asiakas_tallennettu");

                string vastaus = tallennusilmoitus.Show();

                teeToimintaValinta(vastaus, asiakas);
            }
            // true is returned once paivita succeeds and the customer has been routed. false comes
            // only from the validation check or from the catch block.
            return true;
        } catch (Exception e) {
            log.Error(e.ToString());
            Huomiolomake huomioLomake = new Huomiolomake(e);
            huomioLomake.ShowDialog();
            lomake.HideSearchStatus();
            return false;
        }
    }

    /// <summary>
    /// Asettaa asiakkaan poistetuksi. Varmistaa halutaanko asiakas poistaa.
    /// </summary>
    public void DeleteCustomer(Asiakas asiakas) {
        // The confirm box returns a string answer; only "kylla" goes ahead, and any other answer
        // leaves the customer and the card unchanged.
        Utils.MessageBoxExLib.MessageBoxEx ilmoitus = ServiceFactory.CreateConfirmMessageBox();

        ilmoitus.Caption = Translator.Translate("Asiakaslomake", "poisto_otsikko");
        ilmoitus.Text = Translator.Translate("Asiakaslomake", "haluatko_poistaa");

        string vastaus = ilmoitus.Show();

        if (vastaus == "kylla") {
            // The removed flag is set on the passed object before saving, so the update writes it.
            // SaveCustomer is called with onkoPoisto true, which skips validation.
            asiakas.Poistettu = 1;

            // If the save fails, the search grid is left alone and the card stays open.
            if (!SaveCustomer(asiakas, true)) {
                return;
            }

            // Keeps an open search window in line with the database by removing the deleted
            // customer's row from its grid.
            if (CustomerSearchForm.OpenInstance != null) {
                CustomerSearchForm.OpenInstance.RemoveCustomerFromGrid(asiakas);
            }

            lomake.Close();
        }
    }

    /// <summary>
    /// Tallentaa asiakkaan valittujen kenttien tiedot tietokantaan, jos
    /// ne ovat oikein. Muutoin palauttaa virheilmoituksen.
    /// Lopuksi näyttää tallennustiedon onnistumisesta ja onnistuneesta
    /// tallennuksesta saa valita mitä toimintoa haluaa jatkaa.
    /// </summary>
    /// <param name="asiakas">Asiakas, jonka tiedot tallennetaan.</param>
    public void CreateCustomer(Asiakas asiakas) {
        // The same validation step as in SaveCustomer, but here it always runs, because creating
        // has no deletion case.
        if (!asiakas.validoi()) {
            Utils.MessageBoxExLib.MessageBoxEx virheilmoitus = ServiceFactory.CreateMessageBox();

            virheilmoitus.Caption = Translator.Translate("Yleiset", "virhe_otsikko");
            virheilmoitus.Text = asiakas.annaVirheIlmoitus();

            virheilmoitus.Show();

            return;
        }

        lomake.ShowSearchStatus();

        CustomerRepository2 aDAO = ServiceFactory.GetCustomerRepository();
        // tallenna returns the id of the new row. It is written into the object before the
        // hand-off, so linked forms get a customer with its database id. If tallenna throws, the
        // id is never assigned.
        int luotuTauluun = -1;

        try {
            luotuTauluun = aDAO.tallenna(asiakas);

            lomake.HideSearchStatus();

            asiakas.Asiakas_id = luotuTauluun;

            // The routing order matches SaveCustomer, but there is no deletion branch, and nothing
            // is returned to the caller.
            if (liittyy != null) {
                liittyy.SetCustomer(asiakas);
                lomake.Close();
            } else if (myyntilomake != null) {
                myyntilomake.SetCustomer(asiakas);

                lomake.Close();
            } else if (laskulomake != null) {
                if (lasku_maksaja) {
                    laskulomake.SetPayer(asiakas);
                } else {
                    laskulomake.SetCustomer(asiakas);
                }

                lomake.Close();
            } else if (lahetelomake != null) {
                lahetelomake.SetPayer(asiakas);

                lomake.Close();
            } else if (fysioselvityslomake != null) {
                fysioselvityslomake.liitaAsiakas(asiakas);

                lomake.Close();
            } else {
                Utils.MessageBoxExLib.MessageBoxEx tallennusilmoitus = ServiceFactory.CreateSavedNoticeBox();

                tallennusilmoitus.Caption = Translator.Translate("Asiakaslomake", "asiakas_tallennettu_otsikko");
                tallennusilmoitus.Text = Translator.Translate("Asiakaslomake", "asiakas_tallennettu");

                string vastaus = tallennusilmoitus.Show();

                teeToimintaValinta(vastaus, asiakas);
            }
        } catch (Exception e) {
            log.Error(e.ToString());
            Huomiolomake huomioLomake = new Huomiolomake(e);
            huomioLomake.ShowDialog();
            lomake.HideSearchStatus();
        }

    }

    /// <summary>
    /// Tallentaa asiakkaan valittujen kenttien tiedot tietokantaan, jos ne
    /// ovat oikein. Muutoin palauttaa virheilmoituksen.
    /// Tämän jälkeen avaa automaattisesti asiakkaan käynnin.
    /// </summary>
    /// <param name="asiakas">Asiakas, jonka tiedot tallennetaan.</param>
    public void AddVisit(Asiakas asiakas) {
        // When confirmations are turned off, the answer defaults to "kylla", so the visit opens
        // without a prompt.
        string vastaus = "kylla";

        if (ServiceFactory.NaytaVahvistukset) {
            Utils.MessageBoxExLib.MessageBoxEx kaynninLisays = ServiceFactory.CreateConfirmMessageBox();

            kaynninLisays.Caption = Translator.Translate("Asiakaslomake", "kaynnin_lisays_otsikko");
            kaynninLisays.Text = Translator.Translate("Asiakaslomake", "kaynnin_lisays");

            vastaus = kaynninLisays.Show();
        }

        if (vastaus == "kylla") {
            if (!asiakas.validoi()) {
                Utils.MessageBoxExLib.MessageBoxEx virheilmoitus = ServiceFactory.CreateMessageBox();

                virheilmoitus.Caption = Translator.Translate("Yleiset", "virhe_otsikko");
                virheilmoitus.Text = asiakas.annaVirheIlmoitus();

                virheilmoitus.Show();

                return;
            }

            lomake.ShowSearchStatus();

            CustomerRepository2 aDAO = ServiceFactory.GetCustomerRepository();

            try {
                // The customer is validated and updated before the visit form opens. If the update
                // fails, no visit form is created.
                aDAO.paivita(asiakas);

                lomake.HideSearchStatus();

                // The visit form opens as an MDI child of the main form, in new mode, with this
                // customer already set.
                VisitForm kayntilomake = new VisitForm();
                kayntilomake.MdiParent = (Form)ServiceFactory.GetMainForm();
                kayntilomake.OpenNew();

                kayntilomake.SetCustomer(asiakas);
                // The card, if still open, shows the saved visit once the visit form closes.
                kayntilomake.FormClosed += delegate { if (!lomake.IsDisposed) LoadCustomer(asiakas); };

                kayntilomake.Select();
            } catch (Exception e) {
                log.Error(e.ToString());
                Huomiolomake huomioLomake = new Huomiolomake(e);
                huomioLomake.ShowDialog();
                lomake.HideSearchStatus();
            }
        }
    }

    /// <summary>
    /// Palauttaa onnistuneen tallennuksen jälkeisen ilmoituksen vastauksen
    /// mukaan toiminnon jonka käyttäjä haluaa suorittaa.
    /// </summary>
    /// <param name="vastaus">Käyttäjän valittu toiminto.</param>
    private void teeToimintaValinta(string vastaus, Asiakas asiakas) {
        // Each known answer is checked on its own: "uusi" opens a blank card, "tarkastele" reopens
        // the saved customer, and "sulje" closes the card. Any other answer leaves the card open.
        if (vastaus == "uusi") {
            // The local lomake hides the field, so this.lomake is the current card and lomake is
            // the new one. The replacement is created before the current card closes and opened
            // after it.
            CustomerForm lomake = new CustomerForm();
            lomake.MdiParent = (Form)ServiceFactory.GetMainForm();

            this.lomake.Close();

            lomake.OpenNew();
            lomake.Select();
        }

        if (vastaus == "tarkastele") {
            CustomerForm lomake = new CustomerForm();
            lomake.MdiParent = (Form)ServiceFactory.GetMainForm();

            this.lomake.Close();

            // The saved object now carries its id, so the new card can load the customer by that
            // id.
            lomake.OpenExistingCustomer(asiakas);
            lomake.Select();
        }

        if (vastaus == "sulje") {
            lomake.Close();
        }
    }

    /// <summary>
    /// Clears the links to the visit form, the sales form and the card. The other linked forms and
    /// the invoice flag keep their values, and any method that uses the card needs it set again
    /// after this call.
    /// </summary>
    public void ClearReferences() {
        liittyy = null;
        myyntilomake = null;
        this.lomake = null;
    }
}
