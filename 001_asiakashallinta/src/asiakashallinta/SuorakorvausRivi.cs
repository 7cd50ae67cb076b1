/*
 * SuorakorvausRivi is one line of a Suorakorvaus. It refers to its header by suorakorvaus_id and
 * also holds an asiakas_id and a tapahtuma_id. It carries a type, a number, two dates and three
 * amounts (kustannukset, korvaus, omavastuu), which Suorakorvaus sums. It maps to and from a
 * DataRow of the "suorakorvaus_rivit" table, whose columns are all integer, date or double typed.
 * For synchronisation it names Suorakorvaus as its only dependency, so paivitaRiippuvuus can
 * replace a local header id with nettiId.
 */
using System;
using System.Collections.Generic;
using log4net;
using System.Data;

namespace asiakashallinta
{
    /**
     * Datatyyppi, joka vastaa suorakorvauksen rivin tietoja
     * */
    public class SuorakorvausRivi : Tietotyyppi
    {
        private int suorakorvausrivi_id;
        /// <summary>
        /// The id of the owning Suorakorvaus header; paivitaRiippuvuus rewrites this value and
        /// onkoSynkronoitavissa checks it.
        /// </summary>
        private int suorakorvaus_id;
        private int asiakas_id;
        private int tapahtuma_id;
        private int tyyppi;
        private int numero;
        private DateTime kateismaksu_paiva;
        private DateTime tilisiirron_erapaiva;
        private double kustannukset;
        private double korvaus;
        private double omavastuu;
        private DateTime aikatunniste;
        private int poistettu;
        /// <summary>
        /// Kept alongside asiakas_id but independent of it: setting one does not change the other,
        /// and only asiakas_id goes into the DataRow.
        /// </summary>
        private Asiakas asiakas;
        
        /// <summary>
        /// All fields stay at their defaults: ids and amounts 0, dates DateTime.MinValue and
        /// asiakas null.
        /// </summary>
        public SuorakorvausRivi()
	{
	}

        public SuorakorvausRivi(DataRow row)
        {
            lueDataRow(row);
        }

        /// <summary>
        /// Reads all thirteen columns. The two payment dates and aikatunniste are converted from
        /// the cell object directly; the rest are parsed from their text, with the three amounts
        /// parsed as doubles in the current culture. asiakas is not set.
        /// </summary>
        public override void lueDataRow(DataRow row)
        {
            suorakorvausrivi_id = Convert.ToInt32(row["suorakorvausrivi_id"].ToString());
            suorakorvaus_id = Convert.ToInt32(row["suorakorvaus_id"].ToString());
            asiakas_id = Convert.ToInt32(row["asiakas_id"].ToString());
            tapahtuma_id = Convert.ToInt32(row["tapahtuma_id"].ToString());
            tyyppi = Convert.ToInt32(row["tyyppi"].ToString());
            numero = Convert.ToInt32(row["numero"].ToString());
            kateismaksu_paiva = Convert.ToDateTime(row["kateismaksu_paiva"]);
            tilisiirron_erapaiva = Convert.ToDateTime(row["tilisiirron_erapaiva"]);
            kustannukset = Convert.ToDouble(row["kustannukset"].ToString());
            korvaus = Convert.ToDouble(row["korvaus"].ToString());
            omavastuu = Convert.ToDouble(row["omavastuu"].ToString());
            aikatunniste = Convert.ToDateTime(row["aikatunniste"]);
            poistettu = Convert.ToInt32(row["poistettu"].ToString());
        }

        public static DataTable tableTyyppi()
        {
            const String integerTyyppi = "System.Int32";
            const String timedateTyyppi = "System.DateTime";
            const String doubleTyyppi = "System.Double";

            // No column has a length limit, since none of them holds text.
            DataTable table = new DataTable("suorakorvaus_rivit");
            AppUtilities.CreateColumn("suorakorvausrivi_id", integerTyyppi, table, -1);
            AppUtilities.CreateColumn("suorakorvaus_id", integerTyyppi, table, -1);
            AppUtilities.CreateColumn("asiakas_id", integerTyyppi, table, -1);
            AppUtilities.CreateColumn("tapahtuma_id", integerTyyppi, table, -1);
            AppUtilities.CreateColumn("tyyppi", integerTyyppi, table, -1);
            AppUtilities.CreateColumn("numero", integerTyyppi, table, -1);
            AppUtilities.CreateColumn("kateismaksu_paiva", timedateTyyppi, table, -1);
            AppUtilities.CreateColumn("tilisiirron_erapaiva", timedateTyyppi, table, -1);
            AppUtilities.CreateColumn("kustannukset", doubleTyyppi, table, -1);
            AppUtilities.CreateColumn("korvaus", doubleTyyppi, table, -1);
            AppUtilities.CreateColumn("omavastuu", doubleTyyppi, table, -1);
            AppUtilities.CreateColumn("aikatunniste", timedateTyyppi, table, -1);
            AppUtilities.CreateColumn("poistettu", integerTyyppi, table, -1);
            // suorakorvausrivi_id alone is the primary key, so many lines may share one
            // suorakorvaus_id.
            table.PrimaryKey = new DataColumn[] { table.Columns["suorakorvausrivi_id"]};
            return table;

        }

        public override DataRow annaDataRow()
        {
            return annaDataRow(tableTyyppi());
        }

        public override DataRow annaDataRow(DataTable taulu)
        {
            // Creates a detached row with taulu's schema; the caller decides whether to add it to
            // taulu.Rows.
            DataRow laskurivi = taulu.NewRow();
            laskurivi["suorakorvausrivi_id"] = suorakorvausrivi_id;
            laskurivi["suorakorvaus_id"] = suorakorvaus_id;
            laskurivi["asiakas_id"] = asiakas_id;
            laskurivi["tapahtuma_id"] = tapahtuma_id;
            laskurivi["tyyppi"] = tyyppi;
            laskurivi["numero"] = numero;
            // Dates are written in the sortable "s" pattern, so any part below one second is lost.
            laskurivi["kateismaksu_paiva"] = kateismaksu_paiva.ToString("s");
            laskurivi["tilisiirron_erapaiva"] = tilisiirron_erapaiva.ToString("s");
            laskurivi["kustannukset"] = kustannukset;
            laskurivi["korvaus"] = korvaus;
            laskurivi["omavastuu"] = omavastuu;
            laskurivi["aikatunniste"] = aikatunniste.ToString("s");
            laskurivi["poistettu"] = poistettu;
            return laskurivi;
        }

        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }

        public override int annaId()
        {
            return suorakorvausrivi_id;
        }

        public override void asetaId(int uusiId)
        {
            suorakorvausrivi_id = uusiId;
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
        /// Rewrites the header id only when riippuvuusTyyppi is Suorakorvaus and the current id
        /// equals lokaaliId. For example, lokaaliId -3 with nettiId 120 turns a line with
        /// Suorakorvaus_id -3 into 120 and leaves a line with 15 unchanged.
        /// </summary>
        public override void paivitaRiippuvuus(Type riippuvuusTyyppi, int lokaaliId, int nettiId)
        {
            if (riippuvuusTyyppi == typeof(Suorakorvaus) && Suorakorvaus_id == lokaaliId)
            {
                Suorakorvaus_id = nettiId;
            }
        }

        /// <summary>
        /// Returns a new single-item list on each call, holding typeof(Suorakorvaus); no dependency
        /// is reported for asiakas_id or tapahtuma_id.
        /// </summary>
        public override List<Type> annaRiippuvuudet()
        {
            List<Type> riippuvuudet = new List<Type>();
            riippuvuudet.Add(typeof(Suorakorvaus));
            return riippuvuudet;
        }

        /// <summary>
        /// True for a Suorakorvaus_id of -1 or more and false for -2 or less; the line's own id is
        /// not considered.
        /// </summary>
        public override Boolean onkoSynkronoitavissa()
        {
            return Suorakorvaus_id > -2;
        }

        public int Suorakorvausrivi_id
        {
            get
            {
                return suorakorvausrivi_id;
            }
            set
            {
                suorakorvausrivi_id = value;
            }
        }

        public int Suorakorvaus_id
        {
            get
            {
                return suorakorvaus_id;
            }
            set
            {
                suorakorvaus_id = value;
            }
        }

        public int Asiakas_id
        {
            get
            {
                return asiakas_id;
            }
            set
            {
                asiakas_id = value;
            }
        }

        public int Tapahtuma_id
        {
            get
            {
                return tapahtuma_id;
            }
            set
            {
                tapahtuma_id = value;
            }
        }

        /// <summary>
        /// Stored as a plain int; this class gives its values no meaning.
        /// </summary>
        public int Tyyppi
        {
            get
            {
                return tyyppi;
            }
            set
            {
                tyyppi = value;
            }
        }

        public int Numero
        {
            get
            {
                return numero;
            }
            set
            {
                numero = value;
            }
        }

        public DateTime Kateismaksu_paiva
        {
            get
            {
                return kateismaksu_paiva;
            }
            set
            {
                kateismaksu_paiva = value;
            }
        }

        public DateTime Tilisiirron_erapaiva
        {
            get
            {
                return tilisiirron_erapaiva;
            }
            set
            {
                tilisiirron_erapaiva = value;
            }
        }

        /// <summary>
        /// One of the three per-line amounts that Suorakorvaus totals; no relation between the
        /// three is enforced here.
        /// </summary>
        public double Kustannukset
        {
            get
            {
                return kustannukset;
            }
            set
            {
                kustannukset = value;
            }
        }

        public double Korvaus
        {
            get
            {
                return korvaus;
            }
            set
            {
                korvaus = value;
            }
        }

        public double Omavastuu
        {
            get
            {
                return omavastuu;
            }
            set
            {
                omavastuu = value;
            }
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

        /// <summary>
        /// A plain reference with no loading logic; it is null unless a caller assigns it.
        /// </summary>
        public Asiakas Asiakas
        {
            get
            {
                return asiakas;
            }
            set
            {
                asiakas = value;
            }
        }
    }
}
