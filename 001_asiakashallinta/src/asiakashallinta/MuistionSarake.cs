/*
 * Holds one MuistionSarake record (nimi, id, jarjestys, poistettu, aikatunniste) and converts it
 * to and from DataRow form for the Tietotyyppi base. tableTyyppi defines the muistion_sarakkeet
 * schema with id as primary key. annaDataRow fills a detached row of that schema, and lueDataRow
 * reads the same columns back by name.
 */
using System;
using System.Data;

namespace asiakashallinta
{
    public class MuistionSarake : Tietotyyppi
    {
        private int id = 0;
        private int jarjestys = 0;
        private int poistettu = 0;

        private string nimi = "";
        private DateTime aikatunniste;

        public MuistionSarake()
        {
        }

        public MuistionSarake(DataRow row)
        {
            lueDataRow(row);
        }

        /// <summary>
        /// nimi is read with ToString, so a DBNull name becomes an empty string, while DBNull in an
        /// integer column throws FormatException from Convert.ToInt32.
        /// </summary>
        public override void lueDataRow(DataRow row)
        {
            id = Convert.ToInt32(row["id"].ToString());

            jarjestys = Convert.ToInt32(row["jarjestys"].ToString());
            nimi = row["nimi"].ToString();
            poistettu = Convert.ToInt32(row["poistettu"].ToString());
            aikatunniste = Convert.ToDateTime(row["aikatunniste"]);
        }

        public static DataTable tableTyyppi()
        {
            String tStr = "System.Int32";
            String tString = "System.String";
            String tDateTime = "System.DateTime";

            DataTable taulu = new DataTable("muistion_sarakkeet");

            AppUtilities.CreateColumn("id", tStr, taulu, -1);
            AppUtilities.CreateColumn("jarjestys", tStr, taulu, -1);
            // nimi is the only column here given 128 rather than -1 as the last CreateColumn
            // argument.
            AppUtilities.CreateColumn("nimi", tString, taulu, 128);
            AppUtilities.CreateColumn("aikatunniste", tDateTime, taulu, -1);
            AppUtilities.CreateColumn("poistettu", tStr, taulu, -1);

            DataColumn[] primary = { taulu.Columns["id"] };
            taulu.PrimaryKey = primary;

            return taulu;
        }

        public override DataRow annaDataRow()
        {
            return annaDataRow(null);
        }

        /// <summary>
        /// The row takes taulu's schema but is not added to it; a null taulu gets a freshly built
        /// schema table.
        /// </summary>
        public override DataRow annaDataRow(DataTable taulu)
        {
            if (taulu == null)
            {
                taulu = tableTyyppi();
            }

            DataRow row;
            row = taulu.NewRow();

            row["id"] = id;
            row["jarjestys"] = jarjestys;
            row["nimi"] = nimi;
            // The value is written as sortable "s" text, which keeps whole seconds only; the
            // DateTime column parses it back.
            row["aikatunniste"] = aikatunniste.ToString("s");
            row["poistettu"] = poistettu;

            return row;
        }

        /// <summary>
        /// The text form is the name alone, so a column with no name shows as an empty string.
        /// </summary>
        public override string ToString()
        {
            return nimi;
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

        public int Id
        {
            get { return id; }
            set { id = value; }
        }

        public int Jarjestys
        {
            get { return jarjestys; }
            set { jarjestys = value; }
        }

        public string Nimi
        {
            get { return nimi; }
            set { nimi = value; }
        }

        public DateTime Aikatunniste
        {
            get { return aikatunniste; }
            set { aikatunniste = value; }
        }

        public int Poistettu
        {
            get { return poistettu; }
            set { poistettu = value; }
        }
    }
}
