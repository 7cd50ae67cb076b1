/*
 * Holds one Maksuhuomautus record that is tied to a Lasku by lasku_id, with a date and a message
 * text, and converts it to and from a DataRow whose columns tableTyyppi defines, keyed by id.
 * paivitaRiippuvuus remaps only the Lasku reference, and onkoSynkronoitavissa checks only that
 * reference. ToString shows the date alone.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace asiakashallinta
{
    public class Maksuhuomautus : Tietotyyppi
    {
        /// <summary>
        /// poistettu has no initializer and therefore defaults to 0.
        /// </summary>
        private int 
            id = 0,
            lasku_id = 0,
            poistettu;
        /// <summary>
        /// paiva defaults to the construction time, while aikatunniste stays at default(DateTime)
        /// until it is set or loaded.
        /// </summary>
        private DateTime aikatunniste,
            paiva = DateTime.Now;
        /// <summary>
        /// The default message is read from Settings.Maksuhuomautus_viesti when each object is
        /// created.
        /// </summary>
        private string viesti = Settings.Maksuhuomautus_viesti;

        public Maksuhuomautus()
        {
        }
        public Maksuhuomautus(DataRow row)
        {
        }

        /// <summary>
        /// All six columns must exist. Integer cells go through ToString and Convert, so a DBNull
        /// throws FormatException.
        /// </summary>
        public override void lueDataRow(DataRow row)
        {
            id = Convert.ToInt32(row["id"].ToString());
            lasku_id = Convert.ToInt32(row["lasku_id"].ToString());
            paiva = Convert.ToDateTime(row["paiva"]);
            viesti = row["viesti"].ToString();
            poistettu = Convert.ToInt32(row["poistettu"].ToString());
            aikatunniste = Convert.ToDateTime(row["aikatunniste"]);
        }
        /// <summary>
        /// Builds a new table on each call. The viesti column is given 2048, and the column names
        /// must match the keys used in lueDataRow and annaDataRow.
        /// </summary>
        public static DataTable tableTyyppi()
        {
            string i32 = "System.Int32";
            string str = "System.String";
            string dt = "System.DateTime";

            DataTable Maksuhuomautukset = new DataTable("maksuhuomautukset");
            AppUtilities.CreateColumn("id", i32, Maksuhuomautukset, -1);
            AppUtilities.CreateColumn("lasku_id", i32, Maksuhuomautukset, -1);
            AppUtilities.CreateColumn("paiva", dt, Maksuhuomautukset, -1);
            AppUtilities.CreateColumn("viesti", str, Maksuhuomautukset, 2048);
            AppUtilities.CreateColumn("poistettu", i32, Maksuhuomautukset, -1);
            AppUtilities.CreateColumn("aikatunniste", dt, Maksuhuomautukset, -1);

            Maksuhuomautukset.PrimaryKey = new DataColumn[] {
                Maksuhuomautukset.Columns["id"]
            };

            return Maksuhuomautukset;
        }
        public override DataRow annaDataRow()
        {
            return annaDataRow(tableTyyppi());
        }
        /// <summary>
        /// taulu needs the tableTyyppi columns. Both dates are written as "s" text, and the row is
        /// returned without being added to taulu.
        /// </summary>
        public override DataRow annaDataRow(DataTable taulu)
        {
            DataRow row = taulu.NewRow();

            row["id"] = id;
            row["lasku_id"] = lasku_id;
            row["paiva"] = paiva.ToString("s");
            row["viesti"] = viesti;
            row["poistettu"] = poistettu;
            row["aikatunniste"] = aikatunniste.ToString("s");

            return row;
        }
        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }
        public override int annaId()
        {
            return id;
        }
        public override void asetaId(int uusiId)
        {
            id = uusiId;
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
        /// Lasku is the only reference this type has. Example: calling with (Lasku, 4, 90) changes
        /// Lasku_id 4 to 90.
        /// </summary>
        public override void paivitaRiippuvuus(Type tyyppi, int lokaaliId, int nettiId)
        {
            if (tyyppi == typeof(Lasku))
            {
                if (Lasku_id == lokaaliId)
                    Lasku_id = nettiId;
            }
        }
        public override List<Type> annaRiippuvuudet()
        {
            List<Type> lista = new List<Type>();
            lista.Add(typeof(Lasku));
            return lista;
        }

        /// <summary>
        /// Lasku_id -1 or higher passes, while -2 or lower fails.
        /// </summary>
        public override bool onkoSynkronoitavissa()
        {
            if (Lasku_id > -2)
                return true;
            return false;
        }

        /// <summary>
        /// Uses the current culture's short date format, so the text differs from one locale to
        /// another.
        /// </summary>
        public override string ToString()
        {
            return paiva.ToShortDateString();
        }

        public int Id
        {
            get { return id; }
            set { id = value; }
        }
        public int Lasku_id
        {
            get { return lasku_id; }
            set { lasku_id = value; }
        }
        public DateTime Paiva
        {
            get { return paiva; }
            set { paiva = value; }
        }
        public String Viesti
        {
            get { return viesti; }
            set { viesti = value; }
        }
        public int Poistettu
        {
            get { return poistettu; }
            set { poistettu = value; }
        }
        public DateTime Aikatunniste
        {
            get { return aikatunniste; }
            set { aikatunniste = value; }
        }
    }
}
