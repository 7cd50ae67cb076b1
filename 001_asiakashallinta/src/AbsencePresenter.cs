/*
 * Connects an AbsenceForm to the absence repository: it loads, saves, updates and soft-deletes an
 * employee's absences and flags reservations that fall on absence days. Longer operations report
 * progress to the form through suoritetaanToimintoa percentages (30, 60, 80 or 90) and finish with
 * toimintoSuoritettu and the ready-status text. Only the constructor that takes a list fills
 * lista; the other leaves it until LoadAbsencesForEmployee runs.
 */
using System;
using System.Collections.Generic;
using asiakashallinta;

public class AbsencePresenter
{
    private AbsenceForm poissaololomake;

    private AbsenceRepository poissaolotdao;

    /// <summary>
    /// Assigned only inside CheckBookingConflicts, just before its search.
    /// </summary>
    private ReservationRepository varaukset;

    private List<Poissaolo> lista;

    /// <summary>
    /// These status texts are translated once, when the presenter is created.
    /// </summary>
    string latausteksti = Translator.Translate("Yleiset", "status_haku");

    string valmisteksti = Translator.Translate("Yleiset", "status_normaalitila");

    string talletusteksti = Translator.Translate("Poissaololomake", "status_talletetaan_tietoja");



    private static log4net.ILog log =
            log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType);

    public AbsencePresenter(AbsenceForm lomake)
    {
        poissaololomake = lomake;
        poissaolotdao = ServiceFactory.annaPoissaoloDAO();
    }

    /// <summary>
    /// Hands the given list to the form straight away, so the form must be able to display absences
    /// when this runs.
    /// </summary>
    public AbsencePresenter(AbsenceForm lomake, List<Poissaolo> poissa)
    {
        poissaolotdao = ServiceFactory.annaPoissaoloDAO();
        lista = poissa;
        poissaololomake = lomake;

        poissaololomake.alustaPoissaOlot(lista);
    }

    public void LoadAbsencesForEmployee(Tyontekija tekija)
    {
        if (tekija != null)
        {
            poissaololomake.suoritetaanToimintoa(30, latausteksti);
            lista = poissaolotdao.haeTekijalla(tekija.Tyontekija_id);
            poissaololomake.suoritetaanToimintoa(60, latausteksti);
            poissaololomake.alustaPoissaOlot(lista);
            poissaololomake.suoritetaanToimintoa(90, latausteksti);
            poissaololomake.toimintoSuoritettu(valmisteksti);
        }
    }

    /// <summary>
    /// Returns the repository's result, or -1 when no absence is given.
    /// </summary>
    public int SaveAbsence(Poissaolo olo)
    {
        if (olo != null)
        {
            return poissaolotdao.tallenna(olo);
        }
        return -1;
    }

    /// <summary>
    /// Soft delete: the record is marked with Poistettu = 1 and updated rather than removed.
    /// </summary>
    public void DeleteAbsence(Poissaolo olo)
    {
        if (olo != null)
        {
            olo.Poistettu = 1;
            poissaolotdao.paivita(olo);
        }
    }


    public void UpdateAbsence(Poissaolo olo)
    {
        if (olo != null)
        {
            poissaololomake.suoritetaanToimintoa(30, talletusteksti);

            poissaolotdao.paivita(olo);

            poissaololomake.suoritetaanToimintoa(90, talletusteksti);
            poissaololomake.toimintoSuoritettu(valmisteksti);
        }
    }


    public void CheckBookingConflicts(List<Poissaolo> poissaolopaivat, Tyontekija tekija)
    {
        if (poissaolopaivat != null && poissaolopaivat.Count >0 )
        {
            string tarkteksti = Translator.Translate("Poissaololomake", "status_tarkastetaan_poissaoloja");

            poissaololomake.suoritetaanToimintoa(30, tarkteksti);

            String[] nimilista = { tekija.Etunimi, tekija.Sukunimi };

            // The search window starts at today's date, so earlier reservations are never fetched.
            DateTime palvarispaiva = DateTime.Now.Date;

            DateTime pvm = poissaolopaivat[0].Alkaa.Date;

            foreach (Poissaolo olo in poissaolopaivat)
            {
                if (olo.Alkaa.Date >= pvm.Date)
                {
                    pvm = olo.Alkaa.Date;
                }
            }

            // The window ends the day after the latest absence start. For absences starting on the
            // 3rd and 5th, the window ends on the 6th, so reservations on the 5th are included.
            pvm = pvm.AddDays(1);

            pvm = pvm.Date;

            varaukset = ServiceFactory.GetReservationRepository();

            List<Varaus> haetutvaraukset = varaukset.haeSanalla(nimilista, palvarispaiva, pvm, true, false, null);

            List<Varaus> paasykielteisetvaraukset = new List<Varaus>();

            foreach (Varaus va in haetutvaraukset)
            {
                foreach (Poissaolo olo in poissaolopaivat)
                {
                    // The search is by name, so only reservations whose employee id matches are
                    // kept.
                    if (va.Tyontekija_id == tekija.Tyontekija_id)
                    {
                        // A reservation matches if it starts or ends on an absence's start date;
                        // it is added once for each absence it matches.
                        if (va.Aika_alkaa.Date == olo.Alkaa.Date || va.Aika_paattyy.Date == olo.Alkaa.Date)
                        {
                            if (va.Tauko == 0 && va.Poistettu == 0)
                            {
                                paasykielteisetvaraukset.Add(va);
                            }
                        }
                    }
                }
            }

            poissaololomake.suoritetaanToimintoa(80, tarkteksti);

            poissaololomake.toimintoSuoritettu(valmisteksti);

            // The form shows the overlap notice only when at least one reservation matched.
            if (paasykielteisetvaraukset.Count > 0) 
            {
                poissaololomake.tulostaPaallekkaisyysIlmoitus(paasykielteisetvaraukset);
            }
        }

        return;
    }
}
