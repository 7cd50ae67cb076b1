/*
 * Models one Varasto record, a quantity varastossa of a Tuote at a Toimipiste, and maps it to and
 * from an ADO.NET DataRow whose schema tableTyyppi builds. It overrides the Tietotyyppi hooks used
 * in syncing: id and timestamp accessors, the list of referenced types, rewriting a referenced
 * local id to its net id, and a check that no reference is below -1. The two value constructors
 * start ids at -1, while the DataRow constructor takes every field from the row.
 */
using System;
using System.Data;
using System.Collections.Generic;
using log4net;

namespace asiakashallinta
{
    public class Varasto : Tietotyyppi
    {
        private int varasto_id;
        private int toimipiste_id;
        private int tuote_id;
        private int varastossa;
        private int muistutuksen_raja;
        private DateTime aikatunniste;
        private int poistettu;

        /// <summary>
        /// Every id starts at -1, which onkoSynkronoitavissa still accepts; aikatunniste stays at
        /// DateTime.MinValue until set.
        /// </summary>
        public Varasto()
        {
            varasto_id = -1;
            toimipiste_id = -1;
            tuote_id = -1;
            varastossa = 0;
            muistutuksen_raja = 0;
            poistettu = 0;
        }

        /// <summary>
        /// varasto_id stays -1 until asetaId or the setter assigns it, and muistutuksen_raja and
        /// poistettu start at 0.
        /// </summary>
        public Varasto(int uusiToimipiste, int uusiTuote, int uusiMaara)
        {
            varasto_id = -1;
            toimipiste_id = uusiToimipiste;
            tuote_id = uusiTuote;
            varastossa = uusiMaara;
            muistutuksen_raja = 0;
            poistettu = 0;
        }

        public Varasto(DataRow row)
        {
            lueDataRow(row);
        }

        /// <summary>
        /// A new, empty table is built on each call, with varasto_id as the only primary-key
        /// column; lueDataRow and annaDataRow depend on these exact column names.
        /// </summary>
        public static DataTable tableTyyppi()
        {

            string intTyyppi = typeof(Int32).ToString();
            string dateTimeTyyppi = typeof(DateTime).ToString();

            DataTable dt = new DataTable("varasto_varastot");
            AppUtilities.CreateColumn("varasto_id", intTyyppi, dt, -1);
            AppUtilities.CreateColumn("toimipiste_id", intTyyppi, dt, -1);
            AppUtilities.CreateColumn("tuote_id", intTyyppi, dt, -1);
            AppUtilities.CreateColumn("varastossa", intTyyppi, dt, -1);
            AppUtilities.CreateColumn("muistutuksen_raja", intTyyppi, dt, -1);
            AppUtilities.CreateColumn("aikatunniste", dateTimeTyyppi, dt, -1);
            AppUtilities.CreateColumn("poistettu", intTyyppi, dt, -1);

            DataColumn[] keys = new DataColumn[1];
            keys[0] = dt.Columns["varasto_id"];

            dt.PrimaryKey = keys;

            return dt;
        }

        /// <summary>
        /// Linear search that returns the first entry matching both Tuote_id and Toimipiste_id, or
        /// null for no match or an empty list; entries with poistettu set are not skipped.
        /// </summary>
        public static Varasto haeVarasto(int tp_id, int tuote_id, List<Varasto> lista)
        {
            foreach (Varasto varasto in lista)
            {
                if (varasto.Tuote_id == tuote_id && varasto.Toimipiste_id == tp_id)
                {
                    return varasto;
                }
            }
            return null;
        }

        /// <summary>
        /// Each cell is converted through its string form, so a DBNull or non-numeric cell throws,
        /// and fields read before the failing one keep their new values.
        /// </summary>
        public override void lueDataRow(DataRow row)
        {
            varasto_id = Convert.ToInt32(row["varasto_id"].ToString());
            toimipiste_id = Convert.ToInt32(row["toimipiste_id"].ToString());
            tuote_id = Convert.ToInt32(row["tuote_id"].ToString());
            varastossa = Convert.ToInt32(row["varastossa"].ToString());
            muistutuksen_raja = Convert.ToInt32(row["muistutuksen_raja"].ToString());
            aikatunniste = Convert.ToDateTime(row["aikatunniste"].ToString());
            poistettu = Convert.ToInt32(row["poistettu"].ToString());
        }

        /// <summary>
        /// Because tableTyyppi makes a fresh table, the returned row is detached from any table the
        /// caller already holds.
        /// </summary>
        public override DataRow annaDataRow()
        {
            return annaDataRow(tableTyyppi());
        }

        public override DataRow annaDataRow(DataTable taulu)
        {
            // NewRow gives a row with the table's schema that is not yet added to it; the caller
            // must add it.
            DataRow row = taulu.NewRow();
            row["varasto_id"] = varasto_id;
            row["toimipiste_id"] = toimipiste_id;
            row["tuote_id"] = tuote_id;
            row["varastossa"] = varastossa;
            row["muistutuksen_raja"] = muistutuksen_raja;
            // The "s" sortable format has no fractional seconds, so they are not carried into the
            // row.
            row["aikatunniste"] = aikatunniste.ToString("s");
            row["poistettu"] = poistettu;

            return row;
        }

        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }

        public override Int32 annaId()
        {
            return varasto_id;
        }

        public override void asetaId(Int32 uusiId)
        {
            this.varasto_id = uusiId;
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
        /// Only the field matching riippuvuusTyyppi is rewritten, and only while it still equals
        /// lokaaliId: Toimipiste_id 5 with (Toimipiste, 5, 42) becomes 42, while (Tuote, 5, 42)
        /// leaves it at 5.
        /// </summary>
        public override void paivitaRiippuvuus(Type riippuvuusTyyppi, int lokaaliId, int nettiId)
        {
            if (riippuvuusTyyppi == typeof(Toimipiste))
            {
                if (Toimipiste_id == lokaaliId)
                {
                    Toimipiste_id = nettiId;
                }
            }

            if (riippuvuusTyyppi == typeof(Tuote))
            {
                if (Tuote_id == lokaaliId)
                {
                    Tuote_id = nettiId;
                }
            }

        }

        public override List<Type> annaRiippuvuudet()
        {
            List<Type> tyypit = new List<Type>();
            tyypit.Add(typeof(Toimipiste));
            tyypit.Add(typeof(Tuote));

            return tyypit;
        }

        /// <summary>
        /// False if either reference is -2 or lower; the -1 set by the constructors still counts as
        /// syncable.
        /// </summary>
        public override bool onkoSynkronoitavissa()
        {
            if (Toimipiste_id <= -2)
            {
                return false;
            }

            if (Tuote_id <= -2)
            {
                return false;
            }

            return true;
        }

        public Int32 Varasto_id
        {
            get { return varasto_id; }
            set { varasto_id = value; }
        }

        public Int32 Toimipiste_id
        {
            get { return toimipiste_id; }
            set { toimipiste_id = value; }
        }
        public Int32 Tuote_id
        {
            get { return tuote_id; }
            set { tuote_id = value; }
        }
        public Int32 Varastossa
        {
            get { return varastossa; }
            set { varastossa = value; }
        }
        public Int32 Muistutuksen_raja
        {
            get { return muistutuksen_raja; }
            set { muistutuksen_raja = value; }
        }
        public DateTime Aikatunniste
        {
            get { return aikatunniste; }
            set { aikatunniste = value; }
        }
        public Int32 Poistettu
        {
            get { return poistettu; }
            set { poistettu = value; }
        }
    }
}
