using System;
using System.Collections.Generic;
using System.Data;

namespace asiakashallinta
{
    /// <summary>
    /// Synchronises the local database with the server. Buffered local rows (timestamp in year
    /// 3001) are sent type by type, each type after the types it refers to, so that the local
    /// ids in the rows still waiting are replaced by the server's ids; then the rows that changed
    /// on the server are fetched into the local database.
    /// </summary>
    public static class GeneerinenSynkro
    {
        private static readonly Dictionary<Type, ISynkrottavaTietotyyppi> tyypeittain = new Dictionary<Type, ISynkrottavaTietotyyppi>();
        private static readonly List<Action> uudempienHaut = new List<Action>();
        private static readonly List<Func<int>> merkitsijat = new List<Func<int>>();

        public static List<ISynkrottavaTietotyyppi> tietotyypit = new List<ISynkrottavaTietotyyppi>
        {
            luo<Toimipiste>(), luo<Tyoryhma>(), luo<Tyontekija>(), luo<Asiakasryhma>(), luo<Asiakas>(),
            luo<Palvelutyyppi>(), luo<Palvelu>(), luo<Aukiolo>(), luo<Poissaolo>(), luo<Tyovuorolista>(),
            luo<Tyovuorovaihtoehto>(), luo<Varaus>(), luo<Kaynti>(), luo<Tuote>(), luo<Varasto>(),
            luo<Varastotapahtuma>(), luo<Lisapalvelu>(), luo<Toimenpide>(), luo<Laakari>(), luo<Lahete>(),
            luo<LahetteenToimenpide>(), luo<PalvelunToimenpide>(), luo<Lasku>(), luo<Laskutapahtuma>(),
            luo<Maksusuoritus>(), luo<Maksuhuomautus>(), luo<Arvio>(), luo<Lausunto>(), luo<Suorakorvaus>(),
            luo<SuorakorvausRivi>(), luo<MuistionSarake>(), luo<MuistionRivi>(), luo<MuistionSolu>()
        };

        private static ISynkrottavaTietotyyppi luo<T>() where T : Tietotyyppi, new()
        {
            ISynkrottavaTietotyyppi tyyppi = new SynkrottavaTietotyyppi<T>(new T().annaRiippuvuudet());
            tyypeittain[typeof(T)] = tyyppi;
            uudempienHaut.Add(haeUudemmat<T>);
            merkitsijat.Add(merkitseLahettamattomat<T>);
            return tyyppi;
        }

        /// <summary>Sends every buffered row to the server, then fetches the server's newer rows.</summary>
        public static void tyhjennaPuskuri()
        {
            ServiceFactory.IsSynchronizing = true;
            try
            {
                foreach (ISynkrottavaTietotyyppi tyyppi in tietotyypit)
                    tyyppi.nollaaTilanne();

                bool edistyi = true;
                while (edistyi)
                {
                    edistyi = false;
                    foreach (ISynkrottavaTietotyyppi tyyppi in tietotyypit)
                    {
                        if (tyyppi.annaSynkroSuoritettu() || !riippuvuudetSynkronoitu(tyyppi))
                            continue;
                        tyyppi.tyhjennaPuskuri();
                        edistyi |= tyyppi.annaSynkroSuoritettu();
                    }
                }

                foreach (Action haku in uudempienHaut)
                    haku();
            }
            finally
            {
                ServiceFactory.IsSynchronizing = false;
            }
        }

        /// <summary>A type waits until every other type it refers to has been sent.</summary>
        private static bool riippuvuudetSynkronoitu(ISynkrottavaTietotyyppi tyyppi)
        {
            foreach (Type riippuvuus in tyyppi.annaTamaRiippuu())
            {
                ISynkrottavaTietotyyppi toinen;
                if (tyypeittain.TryGetValue(riippuvuus, out toinen) && toinen != tyyppi && !toinen.annaSynkroSuoritettu())
                    return false;
            }
            return true;
        }

        /// <summary>
        /// The server's rows changed since the newest one here go to the local database as they
        /// are. The timestamps run in whole seconds, so the newest second is fetched again.
        /// </summary>
        private static void haeUudemmat<T>() where T : Tietotyyppi, new()
        {
            T malli = new T();
            TableGateway taulu = new TableGateway(malli.annaTaulu().TableName);
            string sarake = malli.annaAikatunnisteSarakkeenNimi();
            object uusin = taulu.GetMax(sarake, sarake + " < '" + AppConstants.FarFutureStartDate.AddYears(-1).ToString("s") + "'");
            DateTime raja = new DateTime(1000, 1, 1);
            if (uusin != null && uusin != DBNull.Value && !(uusin is int))
                raja = Convert.ToDateTime(uusin).AddSeconds(-1);

            List<T> uudet = new GeneerinenDAO<T>().haeUudemmat(raja);
            if (uudet.Count > 0)
                new GeneerinenLokaaliDAO<T>().tallenna(uudet);
        }

        /// <summary>
        /// Marks the local rows that a failed save to the server left with a temporary id but no
        /// buffer mark, so that they are sent with the buffer. Returns how many were marked.
        /// </summary>
        public static int merkitseLahettamattomat()
        {
            int maara = 0;
            foreach (Func<int> merkitsija in merkitsijat)
                maara += merkitsija();
            return maara;
        }

        private static int merkitseLahettamattomat<T>() where T : Tietotyyppi, new()
        {
            DataTable malli = new T().annaTaulu();
            TableGateway taulu = new TableGateway(malli.TableName);
            string sarake = new T().annaAikatunnisteSarakkeenNimi();
            string ehto = malli.PrimaryKey[0].ColumnName + " < 0 AND " + sarake + " < '" + AppConstants.FarFutureStartDate.AddYears(-1).ToString("s") + "'";
            int maara = taulu.FindWhere(ehto).Rows.Count;
            if (maara > 0)
                taulu.RunStatement("UPDATE " + malli.TableName + " SET " + sarake + " = '" + AppConstants.FarFutureStartDate.ToString("s") + "' WHERE " + ehto);
            return maara;
        }
    }
}
