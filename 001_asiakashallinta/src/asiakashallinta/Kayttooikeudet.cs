using System.Windows.Forms;

namespace asiakashallinta
{
    /// <summary>
    /// Every check here returns the same three-level code: 0 denies, 1 allows for the given
    /// employee only, 2 allows without restriction. Callers must treat 2 as at least as permissive
    /// as 1.
    /// </summary>
    public class Kayttooikeudet
    {
        /// <summary>
        /// <c>AjanvarauksenMuutokset</c> tarkastaa onko kirjautuneella käyttäjällä oikeuksia muokata ajanvarauksia minkäänlaisin määräyksin.
        /// </summary>
        /// <param name="tekija_id">Työntekijän id, jonka varauksia koskien lupaa tarkastellaan.</param>
        /// <returns>
        /// <paramref name="int"/> 0 = muokkaus ei sallittu, 1 = sallittu, 2 = muokkaus pakollinen.
        /// </returns>
        public static int AjanvarauksenMuutokset(int tekija_id)
        {
            // The bypass flag wins over every setting, so no later condition can deny access while
            // it is set.
            if (ServiceFactory.AllowExtras)
            {
                return 2;
            }
            // Both the security level and this feature flag must hold; if either is off the result
            // is 0, so an unconfigured level denies rather than allows.
            if (Settings.SecurityLevel == 1 && Settings.SecurityChangeBooking)
            {
                //Per tyontekija käyttöoikeudet
                if (Settings.Turv_tyontekijan_muutokset_ajanvaraus == true)
                {
                    // Ids 0 and -1 are accepted as "no specific employee", so a booking not tied
                    // to anyone stays editable under per-employee rules.
                    if (tekija_id == 0 || tekija_id == -1)
                    {
                        return 1;
                    }
                    // With no signed-in employee this comparison is skipped and the result falls
                    // through to 0.
                    if (ServiceFactory.KirjautunutTyontekija != null && ServiceFactory.KirjautunutTyontekija.Tyontekija_id == tekija_id)
                    {
                        return 1;
                    }
                    return 0;
                }
                // Feature enabled without the per-employee restriction grants full access
                // regardless of tekija_id.
                return 2;
            }
            return 0;
        }

        /// <summary>
        /// <c>AjanvarauksenTarkastelu</c> tarkastaa onko kirjautuneella käyttäjällä oikeuksia tarkastella ajanvarauksia.
        /// </summary>
        /// <param name="tekija_id">Onko kyseisen työntekijän tietojen tarkastelu sallittua.</param>
        /// <returns>
        /// <paramref name="int"/> 0 = tarkastelu ei sallittu, 1 = sallittu, 2 = tarkastelu pakollinen.
        /// </returns>
        public static int AjanvarauksenTarkastelu(int tekija_id)
        {
            if (ServiceFactory.AllowExtras)
            {
                return 2;
            }
            // Viewing uses its own flag pair, so an employee may be allowed to view bookings but
            // not change them, or the reverse.
            if (Settings.SecurityLevel == 1 && Settings.Turv_katselu_ajanvaraus)
            {
                //Per tyontekija käyttöoikeudet
                if (Settings.Turv_tyontekijan_katselu_ajanvaraus)
                {
                    // Same sentinel rule as for changes: 0 or -1 means no owner and is always
                    // viewable here.
                    if (tekija_id == 0 || tekija_id == -1)
                    {
                        return 1;
                    }
                    if (ServiceFactory.KirjautunutTyontekija != null && ServiceFactory.KirjautunutTyontekija.Tyontekija_id == tekija_id)
                    {
                        return 1;
                    }
                    return 0;
                }
                else 
                {
                    return 2;
                }
            }
            return 0;
        }

        /// <summary>
        /// <c>AsiakaskortistonMuutokset</c> tarkastaa onko kirjautuneella käyttäjällä oikeuksia muokata asiakkaiden kortistoa minkäänlaisin määräyksin.
        /// </summary>
        /// <param name="tekija_id">Työntekijän id, jonka varauksia koskien lupaa tarkastellaan.</param>
        /// <returns>
        /// <paramref name="int"/> 0 = muokkaus ei sallittu, 1 = sallittu, 2 = muokkaus pakollinen.
        /// </returns>
        public static int AsiakaskortistonMuutokset(int tekija_id)
        {
            if (ServiceFactory.AllowExtras)
            {
                return 2;
            }
            // Customer card edits follow the same order of checks as booking edits: bypass, then
            // level and feature, then per-employee ownership.
            if (Settings.SecurityLevel == 1 && Settings.SecurityChangeCustomerCards)
            {
                //Per tyontekija käyttöoikeudet
                if (Settings.Turv_tyontekijan_muutokset_asiakaskortisto)
                {
                    if (tekija_id == 0 || tekija_id == -1)
                    {
                        return 1;
                    }
                    if (ServiceFactory.KirjautunutTyontekija != null && ServiceFactory.KirjautunutTyontekija.Tyontekija_id == tekija_id)
                    {
                        return 1;
                    }
                    return 0;
                }
                return 2;
            }
            return 0;
        }

        /// <summary>
        /// <c>AsiakaskortistonTarkastelu</c> tarkastaa onko kirjautuneella käyttäjällä oikeuksia tarkastella asiakaskortistoa.
        /// </summary>
        /// <param name="tekija_id">Onko kyseisen työntekijän tietojen tarkastelu sallittua.</param>
        /// <returns>
        /// <paramref name="int"/> 0 = tarkastelu ei sallittu, 1 = sallittu, 2 = tarkastelu pakollinen.
        /// </returns>
        public static int AsiakaskortistonTarkastelu(int tekija_id)
        {
            if (ServiceFactory.AllowExtras)
            {
                return 2;
            }
            if (Settings.SecurityLevel == 1 && Settings.Turv_katselu_asiakaskortisto)
            {
                //Per tyontekija käyttöoikeudet
                if (Settings.Turv_tyontekijan_katselu_asiakaskortisto)
                {
                    if (tekija_id == 0 || tekija_id == -1)
                    {
                        return 1;
                    }
                    if (ServiceFactory.KirjautunutTyontekija != null && ServiceFactory.KirjautunutTyontekija.Tyontekija_id == tekija_id)
                    {
                        return 1;
                    }
                    return 0;
                }
                else
                {
                    return 2;
                }
            }
            return 0;
        }

        /// <summary>
        /// <c>AsiakkaanHenkKohtTietojenTarkastelu</c> tarkastaa onko kirjautuneella käyttäjällä oikeuksia tarkastella asiakkaiden henkilökohtaisia tietoja.
        /// </summary>
        /// <param name="tekija_id">Tarkasteltavan Asiakkaan varatun työntekijän id, jolta tarkastelu lupaa tarkastetaan.</param>
        /// <returns>
        /// <paramref name="int"/> 0 = tarkastelu ei sallittu, 1 = sallittu, 2 = tarkastelu pakollinen.
        /// </returns>
        public static int AsiakkaanHenkKohtTietojenTarkastelu(int tekija_id)
        {
            if (ServiceFactory.AllowExtras)
            {
                return 2;
            }
            // Personal details are gated by the customer tab flags, not by the card viewing flags,
            // so hiding the tabs does not hide the card itself.
            if (Settings.SecurityLevel == 1 && Settings.Turv_asiakas_valilehdet)
            {
                //Per tyontekija käyttöoikeudet
                if (Settings.Turv_tyontekijan_asiakas_valilehdet)
                {
                    if (tekija_id == 0 || tekija_id == -1)
                    {
                        return 1;
                    }
                    if (ServiceFactory.KirjautunutTyontekija != null && ServiceFactory.KirjautunutTyontekija.Tyontekija_id == tekija_id)
                    {
                        return 1;
                    }
                    return 0;
                }
                return 2;
            }
            return 0;
        }
    }
}
