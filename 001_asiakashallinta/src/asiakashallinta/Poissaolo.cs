/*
 * Poissaolo holds one absence for a Tyontekija id from alkaa to paattyy, with free text, a
 * timestamp and a deletion flag. It maps to and from a DataRow of the "poissaolot" table, whose
 * columns are built through AppUtilities.CreateColumn. For synchronisation it reports Tyontekija
 * as its only dependency: annaRiippuvuudet names it, paivitaRiippuvuus swaps a matching local
 * Tyontekija id for nettiId, and onkoSynkronoitavissa decides from that id whether the record
 * qualifies.
 */
namespace asiakashallinta
{
    using System;
    using System.Collections.Generic;
    using System.Data;
    using log4net;
    using NHibernate;

    public class Poissaolo : Tietotyyppi{

        protected int poissaolo_id, tyontekija_id;
        protected DateTime alkaa, paattyy;
        protected String lisatietoja;
        protected DateTime aikatunniste;
        protected int poistettu;        

        /// <summary>
        /// A new absence has id -1 and is not deleted; the other fields keep their defaults
        /// (Tyontekija id 0, dates DateTime.MinValue, lisatietoja null).
        /// </summary>
        public Poissaolo()
        {
            poissaolo_id = -1;
            poistettu = 0;
        }

        public Poissaolo(DataRow row)
        {
            lueDataRow(row);
        }

        /// <summary>
        /// Parses each column from its string form, so all seven columns must exist and hold values
        /// that can be parsed.
        /// </summary>
        public override void lueDataRow(DataRow row)
        {
            poissaolo_id = Convert.ToInt32(row["poissaolo_id"].ToString());
            tyontekija_id = Convert.ToInt32(row["tyontekija_id"].ToString());
            alkaa = Convert.ToDateTime(row["alkaa"].ToString());
            paattyy = Convert.ToDateTime(row["paattyy"].ToString());
            lisatietoja = row["lisatietoja"].ToString();
            aikatunniste = Convert.ToDateTime(row["aikatunniste"].ToString());
            poistettu = Convert.ToInt32(row["poistettu"].ToString());           
        }

        public static DataTable tableTyyppi()
        {
            const String integerTyyppi = "System.Int32";
            const String stringTyyppi = "System.String";
            const String timedateTyyppi = "System.DateTime";

            DataTable poissaolot = new DataTable("poissaolot");
            AppUtilities.CreateColumn("poissaolo_id", integerTyyppi, poissaolot, -1);
            AppUtilities.CreateColumn("tyontekija_id", integerTyyppi, poissaolot, -1);
            AppUtilities.CreateColumn("alkaa", timedateTyyppi, poissaolot, -1);
            AppUtilities.CreateColumn("paattyy", timedateTyyppi, poissaolot, -1);
            // lisatietoja is the only length-limited column, at 200 characters.
            AppUtilities.CreateColumn("lisatietoja", stringTyyppi, poissaolot, 200);
            AppUtilities.CreateColumn("aikatunniste", timedateTyyppi, poissaolot, -1);
            AppUtilities.CreateColumn("poistettu", integerTyyppi, poissaolot, -1);
            poissaolot.PrimaryKey = new DataColumn[] { poissaolot.Columns["poissaolo_id"] };
            return poissaolot;
        }

        public override DataRow annaDataRow()
        {
            return annaDataRow(tableTyyppi());
        }

        public override DataRow annaDataRow(DataTable taulu)
        {
            DataRow row = taulu.NewRow();
            row["poissaolo_id"] = poissaolo_id;
            row["tyontekija_id"] = tyontekija_id;
            // Dates are written in the sortable "s" pattern, so fractions of a second are lost.
            row["alkaa"] = alkaa.ToString("s");
            row["paattyy"] = paattyy.ToString("s");
            row["lisatietoja"] = lisatietoja;
            row["aikatunniste"] = aikatunniste.ToString("s");
            row["poistettu"] = poistettu;
            return row;
        }

        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }

        public override int annaId()
        {
            return poissaolo_id;
        }

        public override void asetaId(int uusiId)
        {
            poissaolo_id = uusiId;
        }

        public override DateTime annaAikatunniste()
        {
            return aikatunniste;
        }

        public override void asetaAikatunniste(DateTime uusiAikatunniste)
        {
            aikatunniste = uusiAikatunniste;
        }

        /// <summary>
        /// Only a Tyontekija id equal to lokaaliId is replaced. For example, with lokaaliId -5 and
        /// nettiId 42 a record with Tyontekija_id -5 gets 42, while one with 7, or a call with
        /// another riippuvuusTyyppi, leaves it unchanged.
        /// </summary>
        public override void paivitaRiippuvuus(Type riippuvuusTyyppi, int lokaaliId, int nettiId)
        {
            if (riippuvuusTyyppi == typeof(Tyontekija) && Tyontekija_id == lokaaliId)
            {
                Tyontekija_id = nettiId;
            }
        }

        /// <summary>
        /// Returns a new list on each call, holding typeof(Tyontekija) alone.
        /// </summary>
        public override List<Type> annaRiippuvuudet()
        {
            List<Type> riippuvuudet = new List<Type>();
            riippuvuudet.Add(typeof(Tyontekija));
            return riippuvuudet;
        }

        /// <summary>
        /// True for any Tyontekija_id from -1 upward and false for -2 or lower; for example, 0 and
        /// -1 pass while -3 does not.
        /// </summary>
        public override Boolean onkoSynkronoitavissa()
        {
            return Tyontekija_id > -2;
        }

        /// <summary>
        /// Uses ToShortDateString, so the text follows the current culture and shows no time.
        /// </summary>
        public override String ToString()
        {
            return Alkaa.ToShortDateString();
        }

        public DateTime Aikatunniste
        {
            get
            {
                return aikatunniste;
            }
            set
            {
                aikatunniste = value;
            }
        }

        public string Lisatietoja
        {
            get
            {
                return lisatietoja;
            }
            set
            {
                lisatietoja = value;
            }
        }

        public DateTime Alkaa
        {
            get
            {
                return alkaa;
            }
            set
            {
                alkaa = value;
            }
        }

        public DateTime Paattyy
        {
            get
            {
                return paattyy;
            }
            set
            {
                paattyy = value;
            }
        }

        public int Tyontekija_id
        {
            get
            {
                return tyontekija_id;
            }
            set
            {
                tyontekija_id = value;
            }
        }

        public int Poissaolo_id
        {
            get
            {
                return poissaolo_id;
            }
            set
            {
                poissaolo_id = value;
            }
        }

        public int Poistettu
        {
            get
            {
                return poistettu;
            }
            set
            {
                poistettu = value;
            }
        }
    }
}
