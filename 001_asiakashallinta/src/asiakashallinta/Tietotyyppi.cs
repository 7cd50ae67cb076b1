using System;
using System.Collections.Generic;
using System.Data;
using MySql.Data.MySqlClient;
using log4net;
using System.Windows.Forms;

namespace asiakashallinta
{
    /// <summary>
    /// Base of all synchronised records. Each default here logs an error, so a subclass that uses a
    /// member must override it.
    /// </summary>
    public class Tietotyyppi
    {
        private static ILog log = LogManager.GetLogger(typeof(Tietotyyppi));

        public Tietotyyppi()
        {
        }

        public virtual DataTable annaTaulu()
        {
            log.Error("Tietotyyppi-luokan annaTaulu-metodia kutsuttu.");
            // Returns an empty table rather than throwing, so a missing override shows up only in
            // the log.
            return new DataTable();
        }

        public virtual int annaId()
        {
            log.Error("Tietotyyppi-luokan annaId-metodia kutsuttu.");
            return 0;
        }

        public virtual void asetaId(int uusiId)
        {
            log.Error("Tietotyyppi-luokan asetaId-metodia kutsuttu.");
        }

        public virtual DateTime annaAikatunniste()
        {
            log.Error("Tietotyyppi-luokan annaAikatunniste-metodia kutsuttu.");
            // The fallback gives the current local time, so a missing override produces a changing
            // timestamp instead of a stored one.
            return DateTime.Now;
        }

        public virtual void asetaAikatunniste(DateTime uusiAikatunniste)
        {
            log.Error("Tietotyyppi-luokan asetaAikatunniste-metodia kutsuttu.");
        }

        public virtual DataRow annaDataRow()
        {
            log.Error("Tietotyyppi-luokan annaDataRow-metodia kutsuttu.");
            return null;
        }

        public virtual DataRow annaDataRow(DataTable taulu)
        {
            log.Error("Tietotyyppi-luokan annaDataRow-metodia kutsuttu.");
            return null;
        }

        public virtual void lueDataRow(DataRow luettava)
        {
            log.Error("Tietotyyppi-luokan lueDataRow-metodia kutsuttu.");
        }

        /// <summary>
        /// Päivittää riippuvuudet. Jos syncattaessa lokaalin Lasku-olion Tyontekija_id:n
        /// takana oleva lokaali Tyontekija-olio on paikallisesti eri id:llä kuin serverillä,
        /// alkuperäisessä lokaalissa Lasku-oliossa on vielä lokaali id, ei serverin id.
        /// Tätä metodia kutsutaan ennen oikean syncauksen tekemistä, jolloin vanhat
        /// lokaalit id:t korvataan serverin id:illä.
        /// </summary>
        public virtual void paivitaRiippuvuus(Type tyyppi, int lokaaliId, int nettiId)
        {
            // Metodi valmis toteutus ovat aliluokissa, joissa on riippuvuuksia kolmannen osapuolen
            // olioihin (mm. Varaus ja Lasku).
        }

        /// <summary>
        /// Tämä metodi palauttaa aikaleimasarakkeen nimen.
        /// </summary>
        public virtual String annaAikatunnisteSarakkeenNimi()
        {
            // The default column name differs in case from the subclasses' "aikatunniste" columns,
            // and none of the shown subclasses override this method.
            return "Aikatunniste";
        }

        /// <summary>
        /// Palauttaa listan olioista tyyppeinä joista this-olio on riippuvainen.
        /// </summary>
        public virtual List<Type> annaRiippuvuudet()
        {
            return new List<Type>();
        }

        /// <summary>
        /// By default a record is always synchronisable. Subclasses with foreign keys narrow this
        /// down.
        /// </summary>
        public virtual Boolean onkoSynkronoitavissa()
        {
            return true;
        }
    }
}
