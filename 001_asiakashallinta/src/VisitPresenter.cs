/*
 * Connects a visit form to the data services. It loads the customer for an existing visit, saves
 * new visits, and updates or deletes visits while keeping the visit's uninvoiced billing line in
 * step. It also replaces the form with another visit form when the user picks an action. Service
 * calls are wrapped in the form's wait cursor. Failures in loading, saving and updating are logged
 * and shown in a dialog, not rethrown. Deleting goes through the update path with validation
 * skipped.
 */
using System;
using System.Collections.Generic;
using log4net;

public class VisitPresenter
{
    private VisitForm lomake;
    private static readonly ILog log = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType);

    /// <summary>
    /// Used for a new visit: the form only needs its customer list loaded.
    /// </summary>
    public VisitPresenter(VisitForm kayntilomake)
    {
        this.lomake = kayntilomake;
        this.lomake.lataaAsiakkaat();
    }

    /// <summary>
    /// A customer id of 0 means the visit has no customer, so asiakas stays null and the form shows
    /// the visit without one. If the lookup throws, the form is closed and naytaKaynti is never
    /// reached.
    /// </summary>
    public VisitPresenter(VisitForm kayntilomake, asiakashallinta.Kaynti kaynti)
    {
        this.lomake = kayntilomake;
        asiakashallinta.Asiakas asiakas = null;

        if (kaynti.Asiakas_id != 0)
        {
            this.lomake.naytaOdotusKursori();
            CustomerRepository2 asiakasDAO = ServiceFactory.GetCustomerRepository();

            try
            {
                asiakas = asiakasDAO.annaAsiakas(kaynti.Asiakas_id);
            }
            catch (Exception ex)
            {
                log.Error(ex.ToString());
                asiakashallinta.Huomiolomake huomiolomake = new asiakashallinta.Huomiolomake(ex);
                huomiolomake.ShowDialog();
                this.lomake.poistaOdotusKursori();
                this.lomake.Close();
                return;
            }

            this.lomake.poistaOdotusKursori();
        }

        this.lomake.naytaKaynti(kaynti, asiakas);
    }

    public void SaveNewVisit(asiakashallinta.Kaynti kaynti)
    {
        // An invalid visit is reported with its own error text and nothing is saved, so the wait
        // cursor is never shown.
        if (kaynti.validoi() == false)
        {
            Utils.MessageBoxExLib.MessageBoxEx virheKortti = ServiceFactory.CreateMessageBox();
            virheKortti.Caption = Translator.Translate("Kayntilomake", "virhe_otsikko");
            virheKortti.Text = kaynti.annaVirheIlmoitus();
            virheKortti.Show();
            return;
        }

        this.lomake.naytaOdotusKursori();
        IKayntiDAO kayntiDAO = ServiceFactory.annaKayntiDAO();
        int palautuskoodi = 0;

        try
        {
            // The value returned by tallenna is written back as the visit's id, so later updates
            // can match billing lines by it. For example, a return of 42 makes Kaynti_id 42, and
            // UpdateVisit then looks for lines whose Tapahtuma_id is 42.
            palautuskoodi = kayntiDAO.tallenna(kaynti);

            kaynti.Kaynti_id = palautuskoodi;

            this.lomake.poistaOdotusKursori();
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            asiakashallinta.Huomiolomake huomiolomake = new asiakashallinta.Huomiolomake(ex);
            huomiolomake.ShowDialog();
            this.lomake.poistaOdotusKursori();
        }
    }

    public void UpdateVisit(asiakashallinta.Kaynti kaynti, bool onkoPoisto)
    {
        // Validation is skipped only for deletion, so a visit with invalid fields can still be
        // removed.
        if ((onkoPoisto == false) && (kaynti.validoi() == false))
        {
            Utils.MessageBoxExLib.MessageBoxEx virheKortti = ServiceFactory.CreateMessageBox();
            virheKortti.Caption = Translator.Translate("Kayntilomake", "virhe_otsikko");
            virheKortti.Text = kaynti.annaVirheIlmoitus();
            virheKortti.Show();
            return;
        }

        this.lomake.naytaOdotusKursori();
        IKayntiDAO kayntiDAO = ServiceFactory.annaKayntiDAO();

        try
        {
            // The visit is written before the billing lines. If a billing update then throws, the
            // visit change stays and the remaining lines are left as they were.
            kayntiDAO.paivita(kaynti);

            // The visit's billing line not yet on an invoice takes the new price, and is deleted
            // with a deleted visit; a line already on an invoice stays as it is.
            IBillingTransactionService laskutapahtumat = ServiceFactory.GetBillingTransactionService();
            foreach (asiakashallinta.Laskutapahtuma lt in laskutapahtumat.haeAsiakkaalla(kaynti.Asiakas_id))
            {
                // For example, if the price changes to 80, a matching line with Lasku_id 0 is set
                // to 80, while one with Lasku_id 7 keeps its old price.
                if (lt.Tyyppi == 1 && lt.Tapahtuma_id == kaynti.Kaynti_id && lt.Lasku_id == 0)
                {
                    lt.Hinta = kaynti.Kokonaishinta;
                    lt.Poistettu = kaynti.Poistettu;
                    laskutapahtumat.paivita(lt);
                }
            }
            
            this.lomake.poistaOdotusKursori();
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            asiakashallinta.Huomiolomake huomiolomake = new asiakashallinta.Huomiolomake(ex);
            huomiolomake.ShowDialog();
            this.lomake.poistaOdotusKursori();
        }
    }

    public void DeleteVisit(asiakashallinta.Kaynti kaynti)
    {
        Utils.MessageBoxExLib.MessageBoxEx vahvistusKortti = ServiceFactory.CreateConfirmMessageBox();
        vahvistusKortti.Caption = Translator.Translate("Kayntilomake", "poisto_otsikko");
        vahvistusKortti.Text = Translator.Translate("Kayntilomake", "haluatko_poistaa");
        string painettuNappi = vahvistusKortti.Show();

        // Only the "kylla" answer proceeds. Any other button leaves the visit untouched.
        if (painettuNappi == "kylla")
        {
            // The flag is set before the update, so UpdateVisit stores it on the visit and copies
            // it to the uninvoiced billing line.
            kaynti.Poistettu = 1;
            this.UpdateVisit(kaynti, true);   //true = poistetaan kÃ¤ynti. Ei validoida.

            // This runs even if the update failed, since UpdateVisit handles its own errors. The
            // form closes only when the search form exists.
            if (VisitSearchForm.Instance != null)
            {
                VisitSearchForm.Instance.poistaKaynti(kaynti);
                this.lomake.Close();
            }
        }
    }

    /// <summary>
    /// Palauttaa TyÃ¶tekijÃ¤lista
    /// </summary>
    public List<asiakashallinta.Tyontekija> GetEmployees()
    {
        this.lomake.naytaOdotusKursori();
        List<asiakashallinta.Tyontekija> tyontekijat = ServiceFactory.GetEmployees();
        this.lomake.poistaOdotusKursori();

        return tyontekijat;
    }

    /// <summary>
    /// "uusi" closes this form before opening an empty one, and "tarkastele" loads the visit into a
    /// new form before closing this one. Both new forms get the main form as their MDI parent. Any
    /// other value except "sulje" does nothing.
    /// </summary>
    public void HandleAction(string vastaus, asiakashallinta.Kaynti kaynti)
    {
        if (vastaus == "uusi")
        {
            VisitForm kirjauslomake = new VisitForm();
            kirjauslomake.MdiParent = (System.Windows.Forms.Form)ServiceFactory.GetMainForm();
            this.lomake.Close();
            kirjauslomake.OpenNew();
            kirjauslomake.Select();
        }
        if (vastaus == "tarkastele")
        {
            VisitForm kirjauslomake = new VisitForm();
            kirjauslomake.MdiParent = (System.Windows.Forms.Form)ServiceFactory.GetMainForm();
            kirjauslomake.alustaVanha(kaynti);
            this.lomake.Close();
            kirjauslomake.Select();
        }
        if (vastaus == "sulje")
        {
            this.lomake.Close();
        }
    }

    public void ReleaseView()
    {
        // After this, any method here that uses the form will throw a null reference exception.
        this.lomake = null;
    }
}
