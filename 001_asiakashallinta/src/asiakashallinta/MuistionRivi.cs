/*
 * Holds one MuistionRivi record (id, jarjestys, poistettu, aikatunniste) and converts it to and
 * from DataRow form for the Tietotyyppi base. tableTyyppi defines the matching muistion_rivit
 * schema with id as primary key. annaDataRow fills a new row of that schema, and lueDataRow reads
 * the same columns back by name.
 */
using System;
using System.Data;

namespace asiakashallinta
{
    public class MuistionRivi : Tietotyyppi
    {
        private int id = 0;
        private int jarjestys = 0;
        private int poistettu = 0;

        private DateTime aikatunniste;

        public MuistionRivi()
        {
        }

        public MuistionRivi(DataRow row)
        {
            lueDataRow(row);
        }

        /// <summary>
        /// Integers go through ToString and Convert.ToInt32, so a DBNull column becomes an empty
        /// string and throws FormatException. A DBNull aikatunniste also fails in
        /// Convert.ToDateTime.
        /// </summary>
        public override void lueDataRow(DataRow row)
        {
            id = Convert.ToInt32(row["id"].ToString());

            jarjestys = Convert.ToInt32(row["jarjestys"].ToString());
            poistettu = Convert.ToInt32(row["poistettu"].ToString());
            aikatunniste = Convert.ToDateTime(row["aikatunniste"]);
        }

        /// <summary>
        /// Builds a new DataTable on each call. Because id is the primary key, adding a second row
        /// with the same id to this table raises a constraint error.
        /// </summary>
        public static DataTable tableTyyppi()
        {
            String tStr = "System.Int32";
            String tDateTime = "System.DateTime";

            DataTable taulu = new DataTable("muistion_rivit");

            AppUtilities.CreateColumn("id", tStr, taulu, -1);
            AppUtilities.CreateColumn("jarjestys", tStr, taulu, -1);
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
        /// NewRow only shapes a row by the table's schema; the row is not added to taulu, so the
        /// caller must add it. With a null taulu, a fresh schema table is built just to shape the
        /// row.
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
            // The "s" pattern writes whole seconds with no offset, so fractional seconds and
            // DateTimeKind are lost when the DateTime column parses the text back.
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
