/*
 * Holds one Asiakasryhma record (id, nimi, a poistettu int and an aikatunniste DateTime) and
 * converts it to and from a DataRow built on the schema from tableTyyppi. lueDataRow fills the
 * fields from a row. annaDataRow writes them back into a new row. The Tietotyyppi overrides let
 * shared code read and set the id and aikatunniste without knowing the concrete type.
 */
using System.Windows.Forms;
using log4net;
using System;
using System.Collections.Generic;
using MySql.Data.MySqlClient;
using System.Data;

namespace asiakashallinta
{
    public class Asiakasryhma : Tietotyyppi
    {
        private int asiakasryhma_id;
        private string nimi;
        private int poistettu;
        private DateTime aikatunniste;

        /// <summary>
        /// Scans the list in order and returns the first element whose Asiakasryhma_id equals
        /// as_id, or null when none match; a null list makes the foreach throw
        /// NullReferenceException.
        /// </summary>
        public static Asiakasryhma etsiAsiakasryhma(List<Asiakasryhma> lista, int as_id)
        {
            foreach (Asiakasryhma a in lista)
            {
                if (a.Asiakasryhma_id == as_id)
                {
                    return a;
                }
            }
            return null;
        }

        public Asiakasryhma()
        {
        }

        public Asiakasryhma(DataRow row)
        {
            lueDataRow(row);
        }

        public override void lueDataRow(DataRow row)
        {
            // Each cell becomes text before conversion, so a DBNull cell turns into an empty
            // string and Convert.ToInt32 or Convert.ToDateTime throws FormatException.
            asiakasryhma_id = Convert.ToInt32(row["asiakasryhma_id"].ToString());
            nimi = row["nimi"].ToString();
            poistettu = Convert.ToInt32(row["poistettu"].ToString());
            aikatunniste = Convert.ToDateTime(row["aikatunniste"].ToString());
        }

        public static DataTable tableTyyppi()
        {
            string iType = typeof(int).ToString();
            string sType = typeof(string).ToString();
            string dateType = typeof(DateTime).ToString();
            DataTable table = new DataTable("asiakasryhmat");
            AppUtilities.CreateColumn("asiakasryhma_id", iType, table, -1);
            AppUtilities.CreateColumn("nimi", sType, table, 250);
            AppUtilities.CreateColumn("poistettu", iType, table, -1);
            AppUtilities.CreateColumn("aikatunniste", dateType, table, -1);

            // With asiakasryhma_id as primary key, adding a second row with the same id to this
            // table throws ConstraintException.
            DataColumn[] pk = new DataColumn[1];
            pk[0] = table.Columns["asiakasryhma_id"];
            table.PrimaryKey = pk;

            return table;
        }

        public override DataRow annaDataRow()
        {
            return annaDataRow(tableTyyppi());
        }

        public override DataRow annaDataRow(DataTable taulu)
        {
            // NewRow only gives the row taulu's schema and does not add it to taulu, so the caller
            // must add it.
            DataRow row = taulu.NewRow();
            row["asiakasryhma_id"] = asiakasryhma_id;
            row["nimi"] = nimi;
            row["poistettu"] = poistettu;
            // The "s" pattern (yyyy-MM-ddTHH:mm:ss) reads the same in every culture but drops
            // fractional seconds, so milliseconds are lost on a round trip through the row.
            row["aikatunniste"] = aikatunniste.ToString("s");
            return row;
        }

        public override string ToString()
        {
            // An object made with the parameterless constructor has no nimi, so this returns null
            // until Nimi is set.
            return nimi;
        }

        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }

        public override int annaId()
        {
            return asiakasryhma_id;
        }

        public override void asetaId(int uusiId)
        {
            asiakasryhma_id = uusiId;
        }

        public override DateTime annaAikatunniste()
        {
            return aikatunniste;
        }

        public override void asetaAikatunniste(DateTime uusiAikatunniste)
        {
            aikatunniste = uusiAikatunniste;
        }

        public int Asiakasryhma_id
        {
            get { return asiakasryhma_id; }
            set { asiakasryhma_id = value; }
        }

        public string Nimi
        {
            get { return nimi; }
            set { nimi = value; }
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
