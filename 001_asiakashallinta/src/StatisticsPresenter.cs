/*
 * Builds a statistics table on a StatisticsForm and loads the lists the form offers as filter
 * choices. FillStatisticsReport loads customers, visits, reservations, stock transactions, billing
 * transactions and invoices through ServiceFactory. It trims stock transactions and invoices to
 * the date range and passes each list through the seulo* filters. It then steps through the range
 * one day or one month at a time, calling the per-period count and sum helpers. It adds one grid
 * row per period with activity, then a totals row. Each load is wrapped in the form's laita and
 * palauta calls, and failures are logged through the shared log4net logger and shown in a
 * Huomiolomake dialog.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using asiakashallinta;

public class StatisticsPresenter
{
    /// <summary>
    /// The form whose taulukko grid is filled here and whose laita and palauta calls bracket each
    /// load.
    /// </summary>
    private StatisticsForm lomake;

    public StatisticsPresenter(StatisticsForm kontrolloitava)
    {
        // Stores the form for all later calls; the methods below use it without a null check.
        this.lomake = kontrolloitava;
    }

    public void FillStatisticsReport(System.DateTime alku, System.DateTime loppu, Tyontekija tekija, List<Palvelu> palvelut,
        Tuote tuote, Asiakasryhma aryhma, bool kuukausi, bool edistynyt)
    {
        // Only the date parts are compared, so a start and end on the same day with any times
        // pass. A reversed range returns before the grid is cleared, so the earlier rows stay on
        // screen.
        if (alku.Date > loppu.Date)
        {
            return;
        }

        // alku is truncated to midnight, and loppu is moved one day forward and then truncated,
        // giving an exclusive upper bound. Example: alku day 3 at 14:20 and loppu day 5 at 09:00
        // become day 3 at 00:00 and day 6 at 00:00.
        alku = new System.DateTime(alku.Year, alku.Month, alku.Day, 0, 0, 0);
        loppu = loppu.AddDays(1);
        loppu = new System.DateTime(loppu.Year, loppu.Month, loppu.Day, 0, 0, 0);

        // The try block below assigns every list, and the catch returns, so the code after it only
        // runs when all loads have finished.
        List<Asiakas> asiakkaat=null;
        List<Kaynti> kaynnit = null;
        List<Varaus> varaukset = null;
        List<Varastotapahtuma> myynnit = null;
        List<Laskutapahtuma> lt_lista = null;
        List<Lasku> laskut = null;

        lomake.taulukko.Rows.Clear();
        // laita is called after the grid is cleared; both the error return in the catch and the
        // normal end of the method call palauta to match it.
        lomake.laita();

        try
        {
            String[] v_nimi = { "" };
            CustomerRepository2 asV = ServiceFactory.GetCustomerRepository();
            asiakkaat = asV.GetAll();
            IKayntiDAO kV = ServiceFactory.annaKayntiDAO();
            // Visits and reservations are fetched with alku and loppu passed in, while the other
            // lists are fetched whole; only stock transactions and invoices are trimmed by date
            // below.
            kaynnit = kV.haeSanalla(v_nimi, alku, loppu, null);
            ReservationRepository vV = ServiceFactory.GetReservationRepository();
            varaukset = vV.haeSanalla(v_nimi, alku, loppu, false, false, null);
            IVarastotapahtumaDAO myyntiV = ServiceFactory.GetVarastotapahtumaDAO();
            // Customers and billing transactions are never trimmed by date, because the helpers
            // only look them up by id.
            myynnit = myyntiV.annaKaikki();
            IBillingTransactionService ltV = ServiceFactory.GetBillingTransactionService();
            lt_lista = ltV.annaKaikki();
            InvoiceRepository lV = ServiceFactory.GetInvoiceRepository();
            laskut = lV.annaKaikki();
        }
        catch (Exception ex)
        {
            // On any load failure the exception is logged and shown in a dialog, palauta is called
            // to pair with laita, and the method returns with the grid left empty.
            log.Error(ex.ToString());
            Huomiolomake suVlomake = new Huomiolomake(ex);
            suVlomake.ShowDialog();
            lomake.palauta();
            return;
        }

        // Poistetaan myyntitapahtumat, jotka eivät osu aikavälille.
        for (int i = 0; i < myynnit.Count; )
        {
            // i advances only when nothing is removed, because RemoveAt shifts the next item into
            // position i; advancing in both cases would skip it.
            Varastotapahtuma mt = myynnit[i];
            // The date test is done on .Date of both sides and stops before loppu.Date, the day
            // after the chosen end.
            if (!(mt.Paivamaara.Date >= alku.Date && mt.Paivamaara.Date < loppu.Date))
            {
                myynnit.RemoveAt(i);
            }
            else
                i++;
        }
        // Poistetaan laskut, jotka eivät osu aikavälille.
        for (int i = 0; i < laskut.Count; )
        {
            Lasku lasku = laskut[i];
            // This uses the same half-open test as the stock loop: days from alku up to, but not
            // including, loppu.
            if (!(lasku.Paivamaara.Date >= alku.Date && lasku.Paivamaara.Date < loppu.Date))
            {
                laskut.RemoveAt(i);
            }
            else
                i++;
        }
        // Seulotaan listat.
        kaynnit = seuloKaynnitTekijalla(kaynnit, tekija);
        // Each filter returns its input list unchanged when its criterion is null; otherwise it
        // returns a new list that keeps the original order. Visits and reservations are filtered
        // by employee, service and customer group. Stock transactions are filtered by employee,
        // product and group, and invoices only by employee and group.
        kaynnit = seuloKaynnitPalvelulla(kaynnit, palvelut);
        kaynnit = seuloKaynnitAsiakasryhmalla(kaynnit, asiakkaat, aryhma);
        varaukset = seuloVarauksetTekijalla(varaukset, tekija);
        varaukset = seuloVarauksetPalvelulla(varaukset, palvelut);
        varaukset = seuloVarauksetAsiakasryhmalla(varaukset, asiakkaat, aryhma);
        myynnit = seuloMyynnitTekijalla(myynnit, tekija);
        myynnit = seuloMyynnitTuotteella(myynnit, tuote);
        myynnit = seuloMyynnitAsiakasryhmalla(myynnit, asiakkaat, aryhma);
        laskut = seuloLaskutTekijalla(laskut, tekija);
        laskut = seuloLaskutAsiakasryhmalla(laskut, asiakkaat, aryhma);
        // Muuttujat sarakeyhteensä-riviä varten.
        int kaynnitYhteensa = 0;
        int varauksetYhteensa = 0;
        int myynnitYhteensa = 0;
        int muutYhteensa = 0;
        int asiakkaitaKayntiYhteensa = 0;
        int uusiaAsiakkaitaYhteensa = 0;

        // These totals accumulate only the periods that get a row, so the totals row equals the
        // column sums of the rows shown.
        double kaynnitHintaYhteensa = 0;
        double varauksetHintaYhteensa = 0;
        double myynnitHintaYhteensa = 0;
        double muutHintaYhteensa = 0;

        // Lasketaan päivä/kuukausi -riviä kohden ja lisätään listaan
        // loppu is the day after the chosen end, so the last day and month counted are those of
        // loppu minus one day.
        DateTime viimeinen = loppu.AddDays(-1);
        // In day mode the loop runs while the current day is on or before the last day. In month
        // mode it compares year*100+month keys. Example: alku on day 15 of month 1 of year Y and
        // viimeinen in month 3 give keys Y*100+1 up to Y*100+3. After three AddMonths calls alku
        // is in month 4 and the loop stops. alku keeps its day-of-month, and the helpers compare
        // only month and year in month mode.
        while (kuukausi == false && alku.Date <= viimeinen.Date ||
            kuukausi == true && alku.Year * 100 + alku.Month <= viimeinen.Year * 100 + viimeinen.Month)
        {
            // Kutsutaan paivan/kuukausittaisia laskentametodeita, nappaa tuloksen niistä.
            int kaynnit_kpl = kaynnitKpl(kaynnit, alku, kuukausi);
            double kaynnit_hinta = kaynnitHinta(kaynnit, lt_lista, alku, kuukausi);
            int varaukset_kpl = varauksetKpl(varaukset, lt_lista, alku, kuukausi);
            double varaukset_hinta = varauksetHinta(varaukset, lt_lista, alku, kuukausi);
            int myynnit_kpl = myynnitKpl(myynnit, alku, kuukausi);
            double myynnit_hinta = myynnitHinta(myynnit, lt_lista, alku, kuukausi);
            int muut_kpl = muutKpl(laskut, lt_lista, alku, kuukausi);
            double muut_hinta = muutHinta(laskut, lt_lista, alku, kuukausi);
            int kaynti_asiakkaat = kayntiAsiakkaat(kaynnit, asiakkaat, alku, kuukausi);
            // This queries the customer repository once per period and does not go through the
            // employee, service, product or group filters.
            int uudet_asiakkaat = uudetAsiakkaat(alku, kuukausi);

            // Tarkistetaan että jotain tapahtui eli että jokin kpl ei ole nolla.. missään;
            if (kaynnit_kpl + varaukset_kpl + myynnit_kpl + muut_kpl == 0)
            {
                // Jos ei ollut kyseisen ajankohdan kohdalta mitään, hyppää päivän/kuukauden eteenpäin.
                if (kuukausi == true)
                    alku = alku.AddMonths(1);
                else alku = alku.AddDays(1);
            }
            else
            {
                // Muutoin muodostetaan mitä tilastoitavaa löytyi ja lisätään se lomakkeen taulukkoon
                string[] rivi = new string[12];
                // The month label comes from the Translator key "kuukausi_" followed by the month
                // number 1 to 12, plus the year.
                if (kuukausi == true)
                    rivi[0] = Translator.Translate("Yleiset", "kuukausi_" + alku.Month) + " " + alku.Year;
                else
                    rivi[0] = alku.ToString("dd.MM.yyyy");
                rivi[1] = kaynnit_kpl.ToString();
                // "f2" gives two decimals with the current culture's decimal separator; the same
                // format is used for every price column.
                rivi[2] = kaynnit_hinta.ToString("f2");
                rivi[3] = varaukset_kpl.ToString();
                rivi[4] = varaukset_hinta.ToString("f2");
                rivi[5] = myynnit_kpl.ToString();
                rivi[6] = myynnit_hinta.ToString("f2");
                rivi[7] = muut_kpl.ToString();
                rivi[8] = muut_hinta.ToString("f2");
                rivi[9] = kaynti_asiakkaat.ToString();
                rivi[10] = uudet_asiakkaat.ToString();
                // The last column is the sum of the four price columns for this period.
                rivi[11] = (kaynnit_hinta + varaukset_hinta + myynnit_hinta + muut_hinta).ToString("f2");
                lomake.taulukko.Rows.Add(rivi);
                // The row header cell is set to an empty string for each added row.
                lomake.taulukko.Rows[lomake.taulukko.Rows.Count - 1].HeaderCell.Value = "";

                // Summataan tuloksia sarakeyhteensä-riviä varten
                kaynnitYhteensa += kaynnit_kpl;
                kaynnitHintaYhteensa += kaynnit_hinta;
                myynnitYhteensa += myynnit_kpl;
                myynnitHintaYhteensa += myynnit_hinta;
                varauksetYhteensa += varaukset_kpl;
                varauksetHintaYhteensa += varaukset_hinta;
                muutYhteensa += muut_kpl;
                muutHintaYhteensa += muut_hinta;
                asiakkaitaKayntiYhteensa += kaynti_asiakkaat;
                uusiaAsiakkaitaYhteensa += uudet_asiakkaat;

                // Hypätään päivän/kuukauden yli
                if (kuukausi == true)
                    alku = alku.AddMonths(1);
                else alku = alku.AddDays(1);
            }
        }

        // Sarakeyhteensä-rivin lisäys.
        string[] vika = new string[12];
        // Column 9 sums the per-period counts of distinct visiting customers, so a customer who
        // visits in two different periods is counted twice here.
        vika[0] = Translator.Translate("Tilastolomake", "yhteensa");
        vika[1] = kaynnitYhteensa.ToString();
        vika[2] = kaynnitHintaYhteensa.ToString("f2");
        vika[3] = varauksetYhteensa.ToString();
        vika[4] = varauksetHintaYhteensa.ToString("f2");
        vika[5] = myynnitYhteensa.ToString();
        vika[6] = myynnitHintaYhteensa.ToString("f2");
        vika[7] = muutYhteensa.ToString();
        vika[8] = muutHintaYhteensa.ToString("f2");
        vika[9] = asiakkaitaKayntiYhteensa.ToString();
        vika[10] = uusiaAsiakkaitaYhteensa.ToString();
        vika[11] = (kaynnitHintaYhteensa + varauksetHintaYhteensa + myynnitHintaYhteensa + muutHintaYhteensa).ToString("f2");
        lomake.taulukko.Rows.Add(vika);
        lomake.taulukko.Rows[lomake.taulukko.Rows.Count - 1].HeaderCell.Value = "";
        // Pairs with the laita call made after the grid was cleared.
        lomake.palauta();
    }

    /**
     * Metodilla saadaan kaynti lista ja paiva. Loopataan lista läpi ja tutkitaan löytyykö sieltä annetun ajankohdan kohdalta 
     * kyseisellä päivämäärällä olevia käyntejä. Jos löytyy, kasvatetaan laskuria.
     * */
    private int kaynnitKpl(List<Kaynti> kaikki, DateTime paiva, Boolean kuukausi)
    {
        // Visits with Poistettu equal to 1 are skipped. In day mode the full date must match; in
        // month mode only the month and year must match.
        int yhteenSumma = 0;
        foreach (Kaynti kayntii in kaikki)
        {
            if (kayntii.Poistettu == 1) continue;

            if ((!kuukausi && kayntii.Paivamaara.Date == paiva.Date) ||
                (kuukausi && kayntii.Paivamaara.Month == paiva.Month && kayntii.Paivamaara.Year == paiva.Year))
            {
                yhteenSumma++;
            }
        }
        return yhteenSumma;
    }

    /**
     * Sama kuin ylempi, mutta onkin hintojen summaus.
     * */
    private double kaynnitHinta(List<Kaynti> kaikki, List<Laskutapahtuma> lt_lista, DateTime paiva, Boolean kuukausi)
    {
        // Each matching visit starts from its Kokonaishinta. The first non-deleted billing
        // transaction of type 1 whose Tapahtuma_id equals the visit's Kaynti_id replaces that
        // price. Example: Kokonaishinta 50 with such a transaction of 45 adds 45.
        double kokonaishinta = 0;
        foreach (Kaynti kayntiP in kaikki)
        {
            if (kayntiP.Poistettu == 1) continue;

            if ((!kuukausi && kayntiP.Paivamaara.Date == paiva.Date) ||
                (kuukausi && kayntiP.Paivamaara.Month == paiva.Month && kayntiP.Paivamaara.Year == paiva.Year))
            {
                double hinta = kayntiP.Kokonaishinta;
                foreach (Laskutapahtuma lt in lt_lista)
                {
                    if (lt.Poistettu == 1 || lt.Tyyppi != 1 || lt.Tapahtuma_id != kayntiP.Kaynti_id) continue;
                    hinta = lt.Hinta;
                    break;
                }
                kokonaishinta += hinta;
            }
        }
        return kokonaishinta;
    }


    /**
     * Sama kuin kaynnitKpl.
     * */
    private int varauksetKpl(List<Varaus> kaikki, List<Laskutapahtuma> lt_lista, DateTime paiva, Boolean kuukausi)
    {
        // Reservations are matched on the date of Aika_alkaa, and those with a nonzero Tauko are
        // left out. The billing list is not read here.
        int yhteenSumma = 0;

        foreach (Varaus varausT in kaikki)
        {
            if (varausT.Poistettu == 1) continue;
            if (varausT.Tauko != 0) continue;

            if ((!kuukausi && varausT.Aika_alkaa.Date == paiva.Date) ||
                (kuukausi && varausT.Aika_alkaa.Month == paiva.Month && varausT.Aika_alkaa.Year == paiva.Year))
            {
                yhteenSumma++;
            }
        }
        return yhteenSumma;
    }

    /**
    * Sama kuin kaynnitHinta.
    * */
    private double varauksetHinta(List<Varaus> kaikki, List<Laskutapahtuma> lt_lista, DateTime paiva, Boolean kuukausi)
    {
        // Unlike visits, a reservation has no base price: every non-deleted type-3 billing
        // transaction with its Varaus_id is added, with no break. A reservation with none adds 0,
        // and one with transactions of 20 and 30 adds 50.
        double kokonaishinta = 0;
        foreach (Varaus varausT in kaikki)
        {
            if (varausT.Poistettu == 1) continue;
            if (varausT.Tauko != 0) continue;

            if ((!kuukausi && varausT.Aika_alkaa.Date == paiva.Date) ||
                (kuukausi && varausT.Aika_alkaa.Month == paiva.Month && varausT.Aika_alkaa.Year == paiva.Year))
            {
                foreach (Laskutapahtuma lt in lt_lista)
                {
                    if (lt.Poistettu == 1 || lt.Tyyppi != 3 || lt.Tapahtuma_id != varausT.Varaus_id) continue;
                    kokonaishinta += lt.Hinta;
                }
            }
        }
        return kokonaishinta;
    }


    /**
    * Sama kuin kaynnitKpl.
    * */
    private int myynnitKpl(List<Varastotapahtuma> kaikki, DateTime paiva, Boolean kuukausi)
    {
        // Only entries with a negative Muutos are counted. A matching entry is left out when
        // another entry in the same filtered list mirrors it as a counter-entry.
        int yhteenSumma = 0;

        foreach (Varastotapahtuma myyntiP in kaikki)
        {
            if (myyntiP.Poistettu == 1) continue;
            if (myyntiP.Muutos >= 0) continue;

            if ((!kuukausi && myyntiP.Paivamaara.Date == paiva.Date) ||
               (kuukausi && myyntiP.Paivamaara.Month == paiva.Month && myyntiP.Paivamaara.Year == paiva.Year))
            {
                bool onkoVastakirjaus = false;

                // Onko taloushallinnon vastakirjausmyynti. Niitä ei haluta mukaan laskentaan.
                foreach (Varastotapahtuma vertailtava in kaikki)
                {
                    // The mirror entry must be a different object with the same customer, price,
                    // visit, branch and employee, the opposite Muutos, not deleted, and a Selite
                    // equal to the translated counter-entry text. Example: Muutos -2 with such an
                    // entry of +2 is not counted. The search runs over the already filtered list,
                    // so a mirror removed by the date, employee or product filters is not found.
                    if (!ReferenceEquals(myyntiP, vertailtava)
                        && myyntiP.Asiakas_id == vertailtava.Asiakas_id
                        && myyntiP.Hinta == vertailtava.Hinta
                        && myyntiP.Kaynti_id == vertailtava.Kaynti_id
                        && myyntiP.Muutos == -vertailtava.Muutos
                        && myyntiP.Toimipiste_id == vertailtava.Toimipiste_id
                        && myyntiP.Tyontekija_id == vertailtava.Tyontekija_id
                        && vertailtava.Poistettu != 1
                        && String.Compare(vertailtava.Selite, Translator.Translate("VTapahtumalomake", "selite_vastakirjaus")) == 0)
                    {
                        onkoVastakirjaus = true;
                        break;
                    }
                }

                if (!onkoVastakirjaus)
                {
                    yhteenSumma++;
                }
            }
        }
        return yhteenSumma;
    }

    /**
    * Sama kuin kaynnitHinta.
    * */
    private double myynnitHinta(List<Varastotapahtuma> kaikki, List<Laskutapahtuma> lt_lista, DateTime paiva, Boolean kuukausi)
    {
        // The same selection and counter-entry exclusion as myynnitKpl apply here, so counts and
        // sums cover the same entries.
        double kokonaishinta = 0;
        foreach (Varastotapahtuma myyntiP in kaikki)
        {
            if (myyntiP.Poistettu == 1) continue;
            if (myyntiP.Muutos >= 0) continue;

            if ((!kuukausi && myyntiP.Paivamaara.Date == paiva.Date) ||
                (kuukausi && myyntiP.Paivamaara.Month == paiva.Month && myyntiP.Paivamaara.Year == paiva.Year))
            {
                bool onkoVastakirjaus = false;

                // Onko taloushallinnon vastakirjausmyynti. Niitä ei haluta mukaan laskentaan.
                foreach (Varastotapahtuma vertailtava in kaikki)
                {
                    // This test must stay identical to the one in myynnitKpl, or the count and
                    // price columns would describe different sets of sales.
                    if (!ReferenceEquals(myyntiP, vertailtava)
                        && myyntiP.Asiakas_id == vertailtava.Asiakas_id
                        && myyntiP.Hinta == vertailtava.Hinta
                        && myyntiP.Kaynti_id == vertailtava.Kaynti_id
                        && myyntiP.Muutos == -vertailtava.Muutos
                        && myyntiP.Toimipiste_id == vertailtava.Toimipiste_id
                        && myyntiP.Tyontekija_id == vertailtava.Tyontekija_id
                        && vertailtava.Poistettu != 1
                        && String.Compare(vertailtava.Selite, Translator.Translate("VTapahtumalomake", "selite_vastakirjaus")) == 0)
                    {
                        onkoVastakirjaus = true;
                        break;
                    }
                }

                if (!onkoVastakirjaus)
                {
                    // The price starts from the entry's Hinta and is replaced by the first
                    // non-deleted type-2 billing transaction whose Tapahtuma_id equals
                    // Varastotapa_id.
                    double hinta = myyntiP.Hinta;
                    foreach (Laskutapahtuma lt in lt_lista)
                    {
                        if (lt.Poistettu == 1 || lt.Tyyppi != 2 || lt.Tapahtuma_id != myyntiP.Varastotapa_id) continue;

                        hinta = lt.Hinta;
                        break;
                    }
                    kokonaishinta += hinta;
                }
            }
        }
        return kokonaishinta;
    }

    /**
    * Sama kuin kaynnitKpl.
    * */
    private int muutKpl(List<Lasku> kaikki, List<Laskutapahtuma> lt_lista, DateTime paiva, Boolean kuukausi)
    {
        // This counts type-0 billing transactions linked by Lasku_id to non-deleted invoices in
        // the period, not the invoices themselves. An invoice with three such transactions adds 3,
        // and one with none adds 0.
        int yhteenSumma = 0;

        foreach (Lasku laskuT in kaikki)
        {
            if (laskuT.Poistettu == 1) continue;

            if ((!kuukausi && laskuT.Paivamaara.Date == paiva.Date) ||
                (kuukausi && laskuT.Paivamaara.Month == paiva.Month && laskuT.Paivamaara.Year == paiva.Year))
            {
                foreach (Laskutapahtuma lt in lt_lista)
                {
                    if (lt.Poistettu == 1 || lt.Tyyppi != 0 || laskuT.Lasku_id != lt.Lasku_id) continue;

                    yhteenSumma++;
                }
            }
        }

        return yhteenSumma;
    }
    /**
    * Sama kuin kaynnitHinta.
    * */
    private double muutHinta(List<Lasku> kaikki, List<Laskutapahtuma> lt_lista, DateTime paiva, Boolean kuukausi)
    {
        // This sums the Hinta of the same type-0 transactions that muutKpl counts, summing all of
        // them with no break.
        double kokonaishinta = 0;
        foreach (Lasku laskuT in kaikki)
        {
            if (laskuT.Poistettu == 1) continue;

            if ((!kuukausi && laskuT.Paivamaara.Date == paiva.Date) ||
                (kuukausi && laskuT.Paivamaara.Month == paiva.Month && laskuT.Paivamaara.Year == paiva.Year))
            {
                foreach (Laskutapahtuma lt in lt_lista)
                {
                    if (lt.Poistettu == 1 || lt.Tyyppi != 0 || laskuT.Lasku_id != lt.Lasku_id) continue;

                    kokonaishinta += lt.Hinta;
                }
            }
        }
        return kokonaishinta;
    }


    /// <summary>
    /// This counts distinct non-deleted customers with at least one non-deleted visit in the
    /// period. The break stops after a customer's first match, so a customer with three visits adds
    /// 1. Visits whose customer is missing from the list or deleted add nothing.
    /// </summary>
    private int kayntiAsiakkaat(List<Kaynti> kaynnit, List<Asiakas> asiakkaat, DateTime paiva, Boolean kuukausi)
    {
        int yhteenSumma = 0;

        foreach (Asiakas asiakasP in asiakkaat)
        {
            if (asiakasP.Poistettu == 1) continue;

            foreach (Kaynti kayntiP in kaynnit)
            {
                if (asiakasP.Asiakas_id != kayntiP.Asiakas_id || kayntiP.Poistettu == 1) continue;

                if ((!kuukausi && kayntiP.Paivamaara.Date == paiva.Date) ||
                    (kuukausi && kayntiP.Paivamaara.Month == paiva.Month && kayntiP.Paivamaara.Year == paiva.Year))
                {
                    yhteenSumma++;
                    break;
                }
            }
        }

        return yhteenSumma;
    }


    private int uudetAsiakkaat(DateTime paiva, Boolean kuukausi)
    {

        int yhteenSumma = 0;

        try
        {
            // The day range runs from 00:00:00 to 23:59:59 of that day, both ends inclusive.
            DateTime alku = paiva.Date;
            DateTime loppu = new DateTime(alku.Year, alku.Month, alku.Day, 23, 59, 59);

            if (kuukausi)
            {
                // The month range runs from the first day to the last day given by DaysInMonth, so
                // month 2 of a leap year ends on day 29.
                alku = new DateTime(paiva.Year, paiva.Month, 1, 0, 0, 0);
                loppu = new DateTime(paiva.Year, paiva.Month, DateTime.DaysInMonth(paiva.Year, paiva.Month), 23, 59, 59);
            }

            CustomerRepository2 asiakasV = ServiceFactory.GetCustomerRepository();
            yhteenSumma = asiakasV.uudetAsiakkaat(alku, loppu);
        }
        catch (Exception ex)
        {
            // On failure the error is logged and shown and palauta is called. The method then
            // returns 0, so the calling loop goes on with zero new customers for this period.
            log.Error(ex.ToString());
            Huomiolomake suAsiakaslomake = new Huomiolomake(ex);
            suAsiakaslomake.ShowDialog();
            lomake.palauta();
            return 0;
        }

        return yhteenSumma;
    }

    public List<Tyontekija> GetEmployees()
    {
        // There is no try/catch here, so an exception from ServiceFactory reaches the caller and
        // palauta is not called.
        lomake.laita();
        List<Tyontekija> tekijat = ServiceFactory.GetEmployees();
        lomake.palauta();

        return tekijat;
    }

    public List<Palvelu> GetServices()
    {
        lomake.laita();
        // The boolean argument is passed to ServiceFactory as is, and, as in GetEmployees, an
        // exception skips palauta.
        List<Palvelu> palvelut = ServiceFactory.GetServices(true);
        lomake.palauta();

        return palvelut;
    }

    public List<Palvelutyyppi> GetServiceTypes()
    {
        lomake.laita();

        List<Palvelutyyppi> palvelutyypit;

        try
        {
            IPalvelutyyppiDAO plV = ServiceFactory.GetPalvelutyyppiDAO();
            // On failure this returns null after the dialog, so callers must handle a null list.
            palvelutyypit = plV.annaKaikki();
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            Huomiolomake suPtlomake = new Huomiolomake(ex);
            suPtlomake.ShowDialog();
            lomake.palauta();
            return null;
        }

        lomake.palauta();

        return palvelutyypit;
    }

    public List<Toimipiste> GetBranches()
    {
        lomake.laita();
        // As in GetEmployees, a failing call leaves palauta uncalled.
        List<Toimipiste> toimipisteet = ServiceFactory.GetBranches(false);
        lomake.palauta();

        return toimipisteet;
    }

    public List<Tuote> GetProducts()
    {
        lomake.laita();

        List<Tuote> tuotteet;

        try
        {
            ITuoteDAO manV = ServiceFactory.GetTuoteDAO();
            // Returns null on failure, after logging, showing the dialog and calling palauta.
            tuotteet = manV.annaKaikki();
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            Huomiolomake suTuotelomake = new Huomiolomake(ex);
            suTuotelomake.ShowDialog();
            lomake.palauta();
            return null;
        }
        lomake.palauta();

        return tuotteet;
    }

    public List<Asiakasryhma> annaAsiakasRyhmat()
    {
        lomake.laita();

        List<Asiakasryhma> asiakasryhmat;

        try
        {
            ICustomerGroupService aryV = ServiceFactory.GetCustomerGroupService();
            // Returns null on failure, the same way as GetServiceTypes and GetProducts.
            asiakasryhmat = aryV.annaKaikki();
        }
        catch (Exception ex)
        {
            log.Error(ex.ToString());
            Huomiolomake suAsiakasryhmalomake = new Huomiolomake(ex);
            suAsiakasryhmalomake.ShowDialog();
            lomake.palauta();
            return null;
        }

        lomake.palauta();

        return asiakasryhmat;
    }

    private List<Kaynti> seuloKaynnitTekijalla(List<Kaynti> seulottavat, Tyontekija tekija)
    {
        // A null employee returns the same list instance; otherwise only entries with an equal
        // Tyontekija_id are kept.
        if (tekija == null) return seulottavat;

        List<Kaynti> seulotut = new List<Kaynti>();

        foreach (Kaynti kayntiT in seulottavat)
        {
            if (kayntiT.Tyontekija_id == tekija.Tyontekija_id)
            {
                seulotut.Add(kayntiT);
            }
        }
        return seulotut;
    }

    private List<Kaynti> seuloKaynnitPalvelulla(List<Kaynti> seulottavat, List<Palvelu> palvelut)
    {
        // Only null means no filtering; an empty service list keeps nothing. The break adds each
        // visit once, even if the service list repeats an id.
        if (palvelut == null) return seulottavat;

        List<Kaynti> seulotut = new List<Kaynti>();

        foreach (Kaynti kayntiP in seulottavat)
        {
            foreach (Palvelu palveluT in palvelut)
            {
                if (kayntiP.Palvelu_id == palveluT.Palvelu_id)
                {
                    seulotut.Add(kayntiP);
                    break;
                }
            }
        }

        return seulotut;
    }

    private List<Kaynti> seuloKaynnitAsiakasryhmalla(List<Kaynti> seulottavat, List<Asiakas> asiakkaat,
        Asiakasryhma aryhma)
    {
        // Each visit is checked against the first customer with the same Asiakas_id, whether
        // deleted or not. It is kept only when that customer's Luku2 equals the group's id, and
        // visits with no such customer are dropped.
        if (aryhma == null) return seulottavat;

        List<Kaynti> seulotut = new List<Kaynti>();

        foreach (Kaynti kayntiP in seulottavat)
        {
            foreach (Asiakas asiakasP in asiakkaat)
            {
                if (asiakasP.Asiakas_id == kayntiP.Asiakas_id)
                {
                    if (asiakasP.Luku2 != aryhma.Asiakasryhma_id) break;

                    seulotut.Add(kayntiP);
                    break;
                }
            }
        }

        return seulotut;
    }

    private List<Varaus> seuloVarauksetTekijalla(List<Varaus> seulottavat, Tyontekija tekija)
    {
        // Reservations are filtered by Tyontekija_id the same way as visits.
        if (tekija == null) return seulottavat;

        List<Varaus> seulotut = new List<Varaus>();

        foreach (Varaus varausT in seulottavat)
        {
            if (varausT.Tyontekija_id == tekija.Tyontekija_id)
            {
                seulotut.Add(varausT);
            }
        }
        return seulotut;
    }

    private List<Varaus> seuloVarauksetPalvelulla(List<Varaus> seulottavat, List<Palvelu> palvelut)
    {
        // The same rule as for visits applies: null keeps all, an empty list keeps none, and a
        // repeated id does not duplicate entries.
        if (palvelut == null) return seulottavat;

        List<Varaus> seulotut = new List<Varaus>();

        foreach (Varaus varausT in seulottavat)
        {
            foreach (Palvelu palveluP in palvelut)
            {
                if (varausT.Palvelu_id == palveluP.Palvelu_id)
                {
                    seulotut.Add(varausT);
                    break;
                }
            }
        }

        return seulotut;
    }

    private List<Varaus> seuloVarauksetAsiakasryhmalla(List<Varaus> seulottavat, List<Asiakas> asiakkaat,
        Asiakasryhma aryhma)
    {
        // The same first-match customer test applies as for visits, on the reservation's
        // Asiakas_id.
        if (aryhma == null) return seulottavat;

        List<Varaus> seulotut = new List<Varaus>();

        foreach (Varaus varausT in seulottavat)
        {
            foreach (Asiakas asiakasP in asiakkaat)
            {
                if (asiakasP.Asiakas_id == varausT.Asiakas_id)
                {
                    if (asiakasP.Luku2 != aryhma.Asiakasryhma_id) break;

                    seulotut.Add(varausT);
                    break;
                }
            }
        }

        return seulotut;
    }

    private List<Varastotapahtuma> seuloMyynnitTekijalla(List<Varastotapahtuma> seulottavat, Tyontekija tekija)
    {
        // Stock transactions are matched on Tyontekija_id, before the counter-entry search sees
        // them.
        if (tekija == null) return seulottavat;

        List<Varastotapahtuma> seulotut = new List<Varastotapahtuma>();

        foreach (Varastotapahtuma myyntiP in seulottavat)
        {
            if (myyntiP.Tyontekija_id == tekija.Tyontekija_id)
            {
                seulotut.Add(myyntiP);
            }
        }
        return seulotut;
    }

    private List<Varastotapahtuma> seuloMyynnitTuotteella(List<Varastotapahtuma> seulottavat, Tuote tuote)
    {
        // Only entries with an equal Tuote_id are kept, so counter-entries for other products are
        // also gone before the mirror search.
        if (tuote == null) return seulottavat;

        List<Varastotapahtuma> seulotut = new List<Varastotapahtuma>();

        foreach (Varastotapahtuma myyntiP in seulottavat)
        {
            if (myyntiP.Tuote_id == tuote.Tuote_id)
            {
                seulotut.Add(myyntiP);
            }
        }
        return seulotut;
    }

    private List<Varastotapahtuma> seuloMyynnitAsiakasryhmalla(List<Varastotapahtuma> seulottavat,
        List<Asiakas> asiakkaat, Asiakasryhma aryhma)
    {
        // The same first-match customer test applies as for visits, on the transaction's
        // Asiakas_id.
        if (aryhma == null) return seulottavat;

        List<Varastotapahtuma> seulotut = new List<Varastotapahtuma>();

        foreach (Varastotapahtuma myyntiT in seulottavat)
        {
            foreach (Asiakas asiakasP in asiakkaat)
            {
                if (asiakasP.Asiakas_id == myyntiT.Asiakas_id)
                {
                    if (asiakasP.Luku2 != aryhma.Asiakasryhma_id) break;

                    seulotut.Add(myyntiT);
                    break;
                }
            }
        }

        return seulotut;
    }

    private List<Lasku> seuloLaskutTekijalla(List<Lasku> seulottavat, Tyontekija tekija)
    {
        // Invoices are matched on their own Tyontekija_id, not on that of their billing
        // transactions.
        if (tekija == null) return seulottavat;

        List<Lasku> seulotut = new List<Lasku>();

        foreach (Lasku laskuP in seulottavat)
        {
            if (laskuP.Tyontekija_id == tekija.Tyontekija_id)
            {
                seulotut.Add(laskuP);
            }
        }
        return seulotut;
    }

    private List<Lasku> seuloLaskutAsiakasryhmalla(List<Lasku> seulottavat, List<Asiakas> asiakkaat,
        Asiakasryhma aryhma)
    {
        // The same first-match customer test applies, on the invoice's Asiakas_id. Billing
        // transactions are then reached only through the invoices kept here.
        if (aryhma == null) return seulottavat;

        List<Lasku> seulotut = new List<Lasku>();

        foreach (Lasku laskuP in seulottavat)
        {
            foreach (Asiakas asiakasP in asiakkaat)
            {
                if (asiakasP.Asiakas_id == laskuP.Asiakas_id)
                {
                    if (asiakasP.Luku2 != aryhma.Asiakasryhma_id) break;

                    seulotut.Add(laskuP);
                    break;
                }
            }
        }

        return seulotut;
    }

    /// <summary>
    /// A single static logger is shared by all instances and is used by every catch block above.
    /// </summary>
    static log4net.ILog log = log4net.LogManager.GetLogger(typeof(StatisticsPresenter));
}
