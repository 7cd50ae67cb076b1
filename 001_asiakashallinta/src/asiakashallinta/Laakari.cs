/*
 * Holds one doctor record and converts it to and from a DataRow of the "laakarit" table whose
 * schema tableTyyppi builds. lueDataRow fills the fields from a row by column name. annaDataRow
 * writes them back into a new detached row, using either a table the caller gives or a fresh one
 * from tableTyyppi, so the column names in these three methods must stay in step. The Tietotyyppi
 * overrides expose laakari_id as the id and aikatunniste as the timestamp; every other field is
 * reached only through its property.
 */
using System;
using System.Data;

namespace asiakashallinta
{
    // Lääkärin tiedot.
    public class Laakari : Tietotyyppi
    {
        /// <summary>
        /// Primary key column of the table built by tableTyyppi; annaId and asetaId read and write
        /// it.
        /// </summary>
        private int laakari_id;
        private string sv_numero;
        private string nimi;
        private string puhelin;
        private DateTime aikatunniste;
        /// <summary>
        /// Kept as an int and copied to and from the "poistettu" column unchanged; nothing in this
        /// class interprets its value.
        /// </summary>
        private int poistettu;
        /// <summary>
        /// Exposed as Number1 and Number2, while the fields and columns keep the names luku1 and
        /// luku2.
        /// </summary>
        private int luku1, luku2;
        /// <summary>
        /// Start as empty strings, unlike sv_numero, nimi and puhelin, which stay null until set or
        /// read from a row.
        /// </summary>
        private string teksti1 = "", teksti2 = "", teksti3 = "", teksti4 = "";
        /// <summary>
        /// Defaults to the construction time, while aikatunniste keeps DateTime.MinValue until it
        /// is set or read.
        /// </summary>
        private DateTime paiva1 = DateTime.Now;

        public Laakari() { }
        public Laakari(DataRow row)
        {
            // Throws whenever lueDataRow does: on a missing column or on an empty or unparsable
            // number or date cell.
            lueDataRow(row);
        }

        // Lukee data rivin tiedot muuttujiin. Nämä tiedot vastaavat data rivin jäseniä
        // samalla nimellä.
        public override void lueDataRow(DataRow row)
        {
            // Integers pass through ToString before Convert.ToInt32, so a DBNull cell becomes ""
            // and throws FormatException; every int column must hold a number.
            this.laakari_id = Convert.ToInt32(row["laakari_id"].ToString());
            this.sv_numero = row["sv_numero"].ToString();
            this.nimi = row["nimi"].ToString();
            this.puhelin = row["puhelin"].ToString();
            // Convert.ToDateTime uses a DateTime cell as is, parses a string cell with the current
            // culture, and throws InvalidCastException on DBNull.
            this.aikatunniste = Convert.ToDateTime(row["aikatunniste"]);
            this.poistettu = Convert.ToInt32(row["poistettu"].ToString());

            this.teksti1 = row["teksti1"].ToString();
            this.teksti2 = row["teksti2"].ToString();
            this.teksti3 = row["teksti3"].ToString();
            this.teksti4 = row["teksti4"].ToString();
            this.luku1 = Convert.ToInt32(row["luku1"].ToString());
            this.luku2 = Convert.ToInt32(row["luku2"].ToString());
            this.paiva1 = Convert.ToDateTime(row["paiva1"]);
        }

        /// <summary>
        /// Builds a new empty DataTable on every call, so rows made from separate calls never share
        /// a table or its key constraint.
        /// </summary>
        public static DataTable tableTyyppi()
        {
            // "Anonyymejä" perustyyppejä.
            string type_int = "System.Int32";
            string type_string = "System.String";
            string type_date = "System.DateTime";

            // Määrää tietokantataulun juuri niin kuin tässä annetaan.
            DataTable taulu = new DataTable("laakarit");
            // The last argument is -1 for each int and date column and a length value for each
            // string column.
            AppUtilities.CreateColumn("laakari_id", type_int, taulu,-1);
            AppUtilities.CreateColumn("sv_numero", type_string, taulu, 250);
            AppUtilities.CreateColumn("nimi", type_string, taulu, 250);
            AppUtilities.CreateColumn("puhelin", type_string, taulu, 250);
            AppUtilities.CreateColumn("aikatunniste", type_date, taulu, -1);
            AppUtilities.CreateColumn("poistettu", type_int, taulu, -1);
            AppUtilities.CreateColumn("teksti1", type_string, taulu, 65535);
            AppUtilities.CreateColumn("teksti2", type_string, taulu, 65535);
            AppUtilities.CreateColumn("teksti3", type_string, taulu, 65535);
            AppUtilities.CreateColumn("teksti4", type_string, taulu, 65535);
            AppUtilities.CreateColumn("luku1", type_int, taulu, -1);
            AppUtilities.CreateColumn("luku2", type_int, taulu, -1);
            AppUtilities.CreateColumn("paiva1", type_date, taulu, -1);
            // Määrittää lääkärin_id sarakkeen tietokannan pääavaimeksi.
            DataColumn[] primary = new DataColumn[1]; // Taulussa vain yksi pääavain, jonka ID on kysymyksessä.
            // With this key set, adding two rows with the same laakari_id to one table throws
            // ConstraintException.
            primary[0] = taulu.Columns["laakari_id"];
            taulu.PrimaryKey = primary;

            return taulu;
        }

        // Funktio data rivin luomiseksi.
        public override DataRow annaDataRow()
        {
            DataTable taulun_tyyppi = tableTyyppi();

            return annaDataRow(taulun_tyyppi);
        }

        public override DataRow annaDataRow(DataTable taulu)
        {
            // Määrää data rivin sarakkeet ja arvot muuttujien tietojen mukaan.
            DataRow row = taulu.NewRow();
            // NewRow only creates a row with taulu's schema and does not add it, so the caller
            // must add it to Rows. taulu must not be null, since NewRow is called on it directly.
            row["laakari_id"] = this.laakari_id;
            row["sv_numero"] = this.sv_numero;
            row["nimi"] = this.nimi;
            row["puhelin"] = this.puhelin;
            // Dates are written in the sortable "s" pattern, which drops fractions of a second;
            // lueDataRow reads the text back through Convert.ToDateTime.
            row["aikatunniste"] = this.aikatunniste.ToString("s");
            row["poistettu"] = this.poistettu;

            row["teksti1"] = this.teksti1;
            row["teksti2"] = this.teksti2;
            row["teksti3"] = this.teksti3;
            row["teksti4"] = this.teksti4;
            row["luku1"] = this.luku1;
            row["luku2"] = this.luku2;
            row["paiva1"] = paiva1.ToString("s");

            return row;
        }

        public override string ToString()
        {
            // Returns nimi alone; Lahete.ToString appends this text after a referral's date.
            return this.nimi;
        }

        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }

        public override int annaId()
        {
            return this.laakari_id;
        }

        public override void asetaId(int uusiId)
        {
            this.laakari_id = uusiId;
        }

        public override DateTime annaAikatunniste()
        {
            return this.aikatunniste;
        }

        public override void asetaAikatunniste(DateTime uusiAikatunniste)
        {
            this.aikatunniste = uusiAikatunniste;
        }

        public int Laakari_id { get { return this.laakari_id; } set { this.laakari_id = value; } }

        public string Sv_numero { get { return this.sv_numero; } set { this.sv_numero = value; } }

        public string Nimi { get { return this.nimi; } set { this.nimi = value; } }

        public string Puhelin { get { return this.puhelin; } set { this.puhelin = value; } }

        public DateTime Aikatunniste { get { return this.aikatunniste; } set { this.aikatunniste = value; } }

        public int Poistettu { get { return this.poistettu; } set { this.poistettu = value; } }

        public string Teksti1 { get { return this.teksti1; } set { this.teksti1 = value; } }

        public string Teksti2 { get { return this.teksti2; } set { this.teksti2 = value; } }

        public string Teksti3 { get { return this.teksti3; } set { this.teksti3 = value; } }

        public string Teksti4 { get { return this.teksti4; } set { this.teksti4 = value; } }

        public int Number1 { get { return this.luku1; } set { this.luku1 = value; } }

        public int Number2 { get { return this.luku2; } set { this.luku2 = value; } }

        public DateTime Paiva1 { get { return this.paiva1; } set { this.paiva1 = value; } }
    }
}
