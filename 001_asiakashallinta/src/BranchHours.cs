using System;
using System.Collections.Generic;
using asiakashallinta;

/// <summary>
/// Toimipisteiden aukioloajat ja varausyksikön pituus. Aukiolot luetaan kerran
/// muistiin (muodostaTiedot) ja luetaan uudelleen, kun niitä on muutettu.
/// </summary>
public static class BranchHours
{
    private static List<Aukiolo> aukiolot = null;

    /// <summary>
    /// Lukee aukioloajat tietokannasta, jos niitä ei ole vielä luettu tai paivita on tosi.
    /// </summary>
    public static void muodostaTiedot(bool paivita)
    {
        if (aukiolot == null || paivita)
        {
            aukiolot = ServiceFactory.Aukiolot().annaKaikki();
        }
    }

    /// <summary>
    /// Palauttaa toimipisteen voimassa olevat aukioloajat tai null, jos niitä ei ole annettu.
    /// </summary>
    public static Aukiolo NaytaKelloaToimipaikkaan(int toimipiste_id)
    {
        muodostaTiedot(false);
        foreach (Aukiolo a in aukiolot)
        {
            if (a.Toimipiste_id == toimipiste_id && a.Poistettu != 1)
            {
                return a;
            }
        }
        return null;
    }

    /// <summary>
    /// Toimipisteen aukeamisaika annettuna päivänä. AppConstants.FarFutureStartDate
    /// tarkoittaa, että toimipiste on sinä päivänä kiinni.
    /// </summary>
    public static DateTime GetOpeningTime(DateTime paiva, int toimipiste_id)
    {
        Aukiolo a = NaytaKelloaToimipaikkaan(toimipiste_id);
        if (a == null)
        {
            return AppConstants.FarFutureStartDate;
        }
        return paivanAika(paiva, a.annaAlku(paiva));
    }

    /// <summary>
    /// Toimipisteen sulkemisaika annettuna päivänä, kiinni olevana päivänä FarFutureStartDate.
    /// </summary>
    public static DateTime GetClosingTime(DateTime paiva, int toimipiste_id)
    {
        Aukiolo a = NaytaKelloaToimipaikkaan(toimipiste_id);
        if (a == null)
        {
            return AppConstants.FarFutureStartDate;
        }
        return paivanAika(paiva, a.annaLoppu(paiva));
    }

    private static DateTime paivanAika(DateTime paiva, DateTime kellonaika)
    {
        if (kellonaika.Date == AppConstants.FarFutureStartDate)
        {
            return AppConstants.FarFutureStartDate;
        }
        return paiva.Date.Add(kellonaika.TimeOfDay);
    }

    /// <summary>
    /// Yhden varausnäkymän solun (varausyksikön) pituus.
    /// </summary>
    public static TimeSpan GetSlotLength()
    {
        return new TimeSpan(0, Settings.BookingUnit, 0);
    }
}
