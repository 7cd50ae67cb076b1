/*
 * Drives customer lookup, booking save and booking deletion for a reservation form, reading and
 * writing through repositories and table gateways and reporting each outcome in message boxes. A
 * form-bound instance brackets its database work with the form's tietoaHaetaan and tietoaEiHaeta
 * calls, and it closes the form after a successful save or delete. SaveReservation checks the demo
 * limit, validates the booking, checks it for overlaps and validates the customer, and only then
 * stores the customer and the booking, in that order, so that the booking carries the customer's
 * key. DeleteReservation marks bookings as deleted instead of removing rows, and it can also do so
 * for the future rows of a recurring series.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.Windows.Forms;
using Utils.MessageBoxExLib;
using log4net;
using asiakashallinta;

public class ReservationController
{
    /// <summary>
    /// One static logger keyed on this type; every caught exception below is logged here before any
    /// dialog is shown.
    /// </summary>
    private static ILog log = LogManager.GetLogger(typeof(ReservationController));

    /// <summary>
    /// Stays null when the parameterless constructor is used, so every use of the form below is
    /// guarded and such an instance does its data work without touching any UI form.
    /// </summary>
    ReservationForm lomake;

    public ReservationController(ReservationForm lomake)
    {
        this.lomake = lomake;
    }

    public ReservationController()
    {
    }
    
    /// <summary>
    /// Returns customers whose first and last names contain the given fragments and whose poistettu
    /// column equals the given flag. Single quotes are doubled before the text goes into the LIKE
    /// patterns, so O'Neil becomes O''Neil, and the LIMIT clause caps the list at 50 rows.
    /// </summary>
    public List<Asiakas> SearchCustomers(String etunimi, String sukunimi, int poistettu)
    {
        TableGateway dao = new TableGateway("asiakkaat");

        DataTable dt = dao.FindWhere("(etunimi like '%" + etunimi.Replace("'", "''") + "%' and sukunimi like '%" + sukunimi.Replace("'", "''") + "%' and poistettu=" + poistettu + ") LIMIT 50");

        return AppUtilities.DataTableToAsiakasList(dt);
    }

    public void ShowCustomer(int asiakas_id)
    {
        // Without a form there is nothing to fill, so nothing is fetched.
        if (lomake == null) { return; }
        lomake.tietoaHaetaan();

        CustomerRepository2 dao = ServiceFactory.GetCustomerRepository();
        Asiakas asiakas;
        try
        {
            asiakas = dao.annaAsiakas(asiakas_id);
        }
        catch (Exception e)
        {
            log.Error(e.ToString());
            // This local is named lomake and hides the field, which is why the next line reaches
            // the form through this.lomake.
            Huomiolomake lomake = new Huomiolomake(e);
            lomake.ShowDialog();
            this.lomake.tietoaEiHaeta();
            return;
        }
        String peruuttamattomatKerrat = null;
        // When the repository returns no customer, the form is left unfilled, but the
        // tietoaEiHaeta call below still runs.
        if (asiakas != null)
        {
            // The text is null when the customer has no unmatched bookings, and the form receives
            // that null as it is.
            peruuttamattomatKerrat = haePeruuttamattomatKerrat(asiakas_id);
            lomake.lueAsiakastiedot(asiakas, peruuttamattomatKerrat);
        }
        lomake.tietoaEiHaeta();
    }

    /**
     * Metodi, jota kutsutaan, kun halutaan tallentaa varaus. Varaus annetaan parametrina, ja mahdolliset asiakkaan tiedot.
     * Selittävä kuvaus vastaa sitä, mitä lomakkeelta saatu parametri eli asiakas tallennetaan, ja palautettu arvo kertoo, olliko tallennus
     * onnistuneen vai ei.
     */ 
    public bool SaveReservation(Varaus varaus, Asiakas asiakas, Tyontekija tekija, Varaus vanha, bool naytaMessageBoksi)
    {
        // The demo row limit applies only in demo mode and not against the web booking database.
        // With a limit of 100, the 101st save is refused once the table already holds 100 rows,
        // and the method returns before the form's tietoaHaetaan is called.
        if(LicenseForm.IsDemo && !Settings.IsWebBookingDatabase())
        {
            TableGateway dao = new TableGateway("varaukset");
            if (dao.CountRows() >= LicenseForm.DemoAppointmentLimit)
            {
                MessageBoxEx msgb = ServiceFactory.CreateMessageBox();
                msgb.Text = Translator.Translate("Lisenssinhallinta", "demoraja_alku") + LicenseForm.DemoAppointmentLimit + Translator.Translate("Lisenssinhallinta", "demoraja_varaukset");
                msgb.Show();
                return false;
            }
        }

        // The ids are copied before saving. Later, varaus_id still tells whether this was a new
        // booking (-1; stored local rows also have negative ids) even after Varaus_id has been overwritten with the inserted key.
        int asiakas_id = varaus.Asiakas_id;
        int varaus_id = varaus.Varaus_id;
        //Jos perustiedossa ollaan, näytetään lataa-ruutu
        if (lomake != null)
        {
            lomake.tietoaHaetaan();
        }

        // A failed validation blocks the save only when Tauko is 0, so a booking with a nonzero
        // Tauko goes on to the overlap check even if validoi returns false.
        if (!varaus.validoi() && varaus.Tauko == 0)
        {
            MessageBoxEx msgb = ServiceFactory.CreateMessageBox();
            msgb.Caption = Translator.Translate("Yleiset", "virhe_otsikko");
            msgb.Text = varaus.annaVirheilmoitus();
            msgb.Show();
            if (lomake != null)
            {
                lomake.tietoaEiHaeta();
            }
            return false;
        }

        // Overlaps are checked before the customer is written, so a rejected booking never leaves
        // a newly inserted customer row behind.
        if (!tarkistaPaallekkaisyydet(varaus))
        {
            MessageBoxEx msgb = ServiceFactory.CreateMessageBox();
            msgb.Caption = Translator.Translate("Yleiset", "virhe_otsikko");
            msgb.Text = Translator.Translate("Varauslomake", "paallekkainen_varaus");
            msgb.Show();
            if (lomake != null)
            {
                lomake.tietoaEiHaeta();
            }
            return false;
        }

        if (asiakas != null)
        {
            if (!asiakas.validoi())
            {
                MessageBoxEx msgb = ServiceFactory.CreateMessageBox();
                msgb.Caption = Translator.Translate("Yleiset", "virhe_otsikko");
                msgb.Text = asiakas.annaVirheIlmoitus();
                msgb.Show();
                if (lomake != null)
                {
                    lomake.tietoaEiHaeta();
                }
                return false;
            }
            CustomerRepository2 dao = ServiceFactory.GetCustomerRepository();
            try
            {
                // An id of -1 marks a new customer. The key returned by tallenna becomes the id
                // used for the booking, while an existing customer keeps its own id.
                if (asiakas.Asiakas_id == -1)
                {
                    asiakas_id = (int)dao.tallenna(asiakas);
                }
                else
                {
                    //Info :: ei enää turhaa tietokannan päivitystä asiakkaalle, jolla ei ole muuttunut tietoja
                    if (asiakas.tietojaMuokattu)
                    {
                        dao.paivita(asiakas);
                    }
                    asiakas_id = asiakas.Asiakas_id;
                }
            }
            catch (Exception e)
            {
                log.Error(e.ToString());
                Huomiolomake lomake = new Huomiolomake(e);
                lomake.ShowDialog();
                if (this.lomake != null)
                {
                    this.lomake.tietoaEiHaeta();
                }
                return false;
            }
        }
        // When no customer object was passed, asiakas_id still holds the value copied from the
        // booking, so the booking keeps its original customer.
        varaus.Asiakas_id = asiakas_id;
        ReservationRepository varausDAO = ServiceFactory.GetReservationRepository();
        try
        {
            if (varaus.Varaus_id == -1)
            {
                // For a new booking the inserted key is written back into the object, so the
                // caller sees the stored id.
                varaus.Varaus_id = (int)varausDAO.tallenna(varaus);
            }
            else
            {
                varausDAO.paivita(varaus);
            }
        }
        catch (Exception e)
        {
            log.Error(e.ToString());
            Huomiolomake lomake = new Huomiolomake(e);
            lomake.ShowDialog();
            if (this.lomake != null)
            {
                this.lomake.tietoaEiHaeta();
            }
            return false;
        }

        if (naytaMessageBoksi)
        {
            MessageBoxEx uusiVaraus = ServiceFactory.CreateMessageBox();
            uusiVaraus.Caption = Translator.Translate("Varauslomake", "varaus_onnistunut_otsikko");
            String teksti;
            if (varaus_id == -1)
            {
                teksti = Translator.Translate("Varauslomake", "varaus_onnistunut");
            } else
            {
                teksti = Translator.Translate("Varauslomake", "tiedot_paivitetty");
            }
            // A booking that starts and ends on the same day prints only the end time, for example
            // "klo 09:00 - 10:30". One that crosses midnight prints the end's weekday and date in
            // the same format as the start.
            teksti = teksti + " " +  varaus.Aika_alkaa.ToString("ddd dd.MM klo HH:mm") + " - ";
            if (varaus.Aika_alkaa.Date == varaus.Aika_paattyy.Date)
            {
                teksti += varaus.Aika_paattyy.ToString("HH:mm");
            } else
            {
                teksti += varaus.Aika_paattyy.ToString("ddd dd.MM klo HH:mm");
            }
            if (asiakas != null)
            {
                teksti = teksti + "\r\n" + Translator.Translate("Yleiset", "asiakas") + ": " + asiakas.ToString();
            }
            if (tekija != null)
            {
                teksti = teksti + "\r\n" + Translator.Translate("Yleiset", "tyontekija") + ": " + tekija.ToString();
            }
            uusiVaraus.Text = teksti;
            uusiVaraus.Show();
        }
        if (lomake != null)
        {
            lomake.tietoaEiHaeta();
            // The form is closed only on this success path. Every failure above leaves it open
            // after tietoaEiHaeta.
            lomake.Close();
        }
        return true;
    }

    //Tarkistaa varauksen päällekkäisyyden erillisellä metodilla. Hakee aluksi kaikki tietokannasta varaukset, jotka ovat tyontekijan varauksen
    //alkamis ja päättymisaikojen välillä (merkityksetön string[] arguments). Onnistuessaan tarkistaa kutakin aikaisemmin haettua varausta kohden,
    //onko varaus poistettu, kyseessä itse varaus ja jos kaikki nämä ovat falsea, palauttaa metodi falsen ja lopettaa läpikäynnin. 
    private bool tarkistaPaallekkaisyydet(Varaus varaus)
    {
        // Fetches every booking in the new booking's start-to-end window, passing one empty search
        // word.
        String[] arguments = new String[1];
        arguments[0] = "";
        List<Varaus> res = null;
        ReservationRepository dao = ServiceFactory.GetReservationRepository();
        try
        {
            res = dao.haeSanalla(arguments, varaus.Aika_alkaa, varaus.Aika_paattyy, false, false, null);
        }
        catch (Exception e)
        {
            log.Error(e.ToString());
            Huomiolomake lomake = new Huomiolomake(e);
            lomake.ShowDialog();
            if (this.lomake != null)
            {
                this.lomake.tietoaEiHaeta();
            }
            // A failed lookup, like a null result on the next line, counts as no overlap, so
            // SaveReservation goes on and saves.
            return true;
        }
        if (res == null) { return true; }
        foreach (Varaus v in res)
        {
            // A row conflicts only if it is not deleted, is not this booking and belongs to the
            // same employee. A booking for another employee in the same window is allowed, and an
            // update does not clash with its own stored row.
            if (v.Poistettu != 1 && v.Varaus_id != varaus.Varaus_id && v.Tyontekija_id == varaus.Tyontekija_id)
            {
                return false;
            }
        }
        return true;
    }

    public void DeleteReservation(Varaus varaus)
    {
        // Falls back to the customer object already on the booking. The lookups below only replace
        // it, or set the employee, when the id is neither 0 nor -1, and a failed lookup is logged
        // and leaves the fallback in place.
        Asiakas asiakas = varaus.asiakas;
        Tyontekija tyontekija = null;
        if (varaus.Asiakas_id != 0 &&
                varaus.Asiakas_id != -1)
        {
            try
            {
                CustomerDao asiakasDAO = new CustomerDao();
                asiakas = asiakasDAO.annaAsiakas(varaus.Asiakas_id);
            }
            catch (Exception e)
            {
                log.Error(e.ToString());
            }
        }
        if (varaus.Tyontekija_id != 0 &&
                varaus.Tyontekija_id != -1)
        {
            try
            {
                TyontekijaLokaaliDAO tyontekijaDAO = new TyontekijaLokaaliDAO();
                tyontekija = tyontekijaDAO.annaTyontekija(varaus.Tyontekija_id);
            }
            catch (Exception e)
            {
                log.Error(e.ToString());
            }
        }
        MessageBoxEx msgb = ServiceFactory.CreateConfirmMessageBox();
        msgb.Caption = Translator.Translate("Varauslomake", "poisto_otsikko");
        String teksti = Translator.Translate("Varauslomake", "poisto");
        teksti = teksti + " " +  varaus.Aika_alkaa.ToString("ddd dd.MM klo HH:mm") + " - ";
        if (varaus.Aika_alkaa.Date == varaus.Aika_paattyy.Date)
        {
            teksti += varaus.Aika_paattyy.ToString("HH:mm");
        } else
        {
            teksti += varaus.Aika_paattyy.ToString("ddd dd.MM klo HH:mm");
        }
        if (asiakas != null)
        {
            teksti = teksti + "\r\n" + Translator.Translate("Yleiset", "asiakas") + ": " + asiakas.ToString();
        }
        if (tyontekija != null)
        {
            teksti = teksti + "\r\n" + Translator.Translate("Yleiset", "tyontekija") + ": " + tyontekija.ToString();
        }
        msgb.Text = teksti;

        String result = msgb.Show();
        // Nothing changes unless the confirmation box returns "kylla", and any other answer leaves
        // through the else branch below.
        if (result == "kylla")
        {
            if (lomake != null)
            {
                lomake.tietoaHaetaan();
            }
            try
            {
                ReservationRepository dao = ServiceFactory.GetReservationRepository();
                // Deletion is a soft delete: the row is kept, marked with Poistettu = 1 and stored
                // through paivita.
                varaus.Poistettu = 1;
                dao.paivita(varaus);
                // For a booking in a series, a second confirmation decides whether the rest of the
                // series goes too. The single booking above is already stored as deleted before
                // this question is asked.
                if (varaus.Toistuva_id != 0)
                {
                    MessageBoxEx toistuvatTaiVain = ServiceFactory.CreateConfirmMessageBox();
                    toistuvatTaiVain.Caption = Translator.Translate("Varauslomake", "poista_toistuvat_otsikko");
                    toistuvatTaiVain.Text = Translator.Translate("Varauslomake", "poista_toistuvat");
                    result = toistuvatTaiVain.Show();
                    if (result == "kylla")
                    {
                        String[] arguments = new String[1];
                        arguments[0] = "";
                        // This overload takes no time window, so all bookings are fetched and
                        // filtered here. Only rows with the same Toistuva_id that start after the
                        // current moment are marked deleted, while past rows of the series are
                        // kept.
                        List<Varaus> res = dao.haeSanalla(arguments, false, false, null);
                        foreach (Varaus v in res)
                        {
                            if (v.Toistuva_id == varaus.Toistuva_id && v.Aika_alkaa > System.DateTime.Now)
                            {
                                v.Poistettu = 1;
                                dao.paivita(v);
                            }
                        }
                    }
                }
            }
            catch (Exception e)
            {
                // An exception, even one partway through the series loop, skips the confirmation
                // message, the open form update and the refresh below. Rows that were already
                // stored as deleted stay deleted.
                log.Error(e.ToString());
                Huomiolomake lomake = new Huomiolomake(e);
                lomake.ShowDialog();
                if (this.lomake != null)
                {
                    this.lomake.tietoaEiHaeta();
                }
                return;
            }
        }
        else
        {
            return;
        }
        MessageBoxEx msgbw = ServiceFactory.CreateMessageBox();
        msgbw.Caption = Translator.Translate("Varauslomake", "poistettu_otsikko");
        teksti = Translator.Translate("Varauslomake", "poistettu");
        teksti = teksti + " " +  varaus.Aika_alkaa.ToString("ddd dd.MM klo HH:mm") + " - ";
        if (varaus.Aika_alkaa.Date == varaus.Aika_paattyy.Date)
        {
            teksti += varaus.Aika_paattyy.ToString("HH:mm");
        } else
        {
            teksti += varaus.Aika_paattyy.ToString("ddd dd.MM klo HH:mm");
        }
        if (asiakas != null)
        {
            teksti = teksti + "\r\n" + Translator.Translate("Yleiset", "asiakas") + ": " + asiakas.ToString();
        }
        if (tyontekija != null)
        {
            teksti = teksti + "\r\n" + Translator.Translate("Yleiset", "tyontekija") + ": " + tyontekija.ToString();
        }
        msgbw.Text = teksti;
        msgbw.Show();
        // Tells the currently open form, if any, to drop the deleted booking from its view, after
        // which the shared application context is refreshed.
        if (OpenForms2.Avattu != null)
        {
            OpenForms2.Avattu.poistaPoistettu(varaus);
        }
        if (lomake != null)
        {
            lomake.tietoaEiHaeta();
            lomake.Close();
        }

        if (AppContext.Instance != null)
        {
            AppContext.Instance.Refresh();
        }
    }

    /// <summary>
    /// Builds the label about unmatched bookings, or returns null when there are none. For example,
    /// 3 rows give the translation of label_saapumatta_kertoja_1, then "3", then the translation of
    /// label_saapumatta_kertoja_2.
    /// </summary>
    private String haePeruuttamattomatKerrat(int asiakas_id)
    {
        VarausLokaaliDAO dao = new VarausLokaaliDAO();
        List<Varaus> peruuttamattomat = dao.haePeruuttamattomat(asiakas_id);
        int peruuttamattomat_kertaa = peruuttamattomat.Count;
        if (peruuttamattomat_kertaa == 0)
        {
            return null;
        } else
        {
            String teksti = Translator.Translate("Varauslomake", "label_saapumatta_kertoja_1") + peruuttamattomat_kertaa.ToString() + Translator.Translate("Varauslomake", "label_saapumatta_kertoja_2");
            return teksti;
        }

    }
}
