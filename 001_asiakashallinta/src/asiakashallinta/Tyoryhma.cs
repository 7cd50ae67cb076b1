/*
 * Holds one Tyoryhma record and maps it to and from a DataRow of the tyoryhmat table, keyed on
 * ryhma_id. Field initializers supply the defaults for a new group, and the DataRow constructor
 * replaces them with stored values. ToString shows the name, in parentheses when poistettu is
 * non-zero.
 */
using System;
using System.Data;

namespace asiakashallinta
{
    public class Tyoryhma : Tietotyyppi
    {

        private int ryhma_id;
        private int ryhma_numero;
        /// <summary>
        /// Initializers run in both constructors, so a new group has this name, empty lisatiedot
        /// and its creation time as aikatunniste until these are overwritten.
        /// </summary>
        private string ryhma_nimi = "Uusi työvuororyhmä";
        private int ryhma_vari;
        private string ryhma_lisatiedot = "";
        /// <summary>
        /// Holds the local time of construction; annaDataRow later writes it to whole seconds only.
        /// </summary>
        private DateTime aikatunniste = DateTime.Now;
        private int poistettu;


        #region Konstruktorit
        /// <summary>
        /// Leaves ryhma_id, ryhma_numero, ryhma_vari and poistettu at 0.
        /// </summary>
        public Tyoryhma()
        {
        }

        public Tyoryhma(DataRow row)
        {
            lueDataRow(row);
        }
        #endregion

        #region Datarowhommat
        public override void lueDataRow(DataRow row)
        {
            // Every integer column is parsed from text, so an empty or DBNull value throws
            // FormatException. aikatunniste is converted from the field object directly.
            ryhma_id = Convert.ToInt32(row["ryhma_id"].ToString());
            ryhma_numero = Convert.ToInt32(row["ryhma_numero"].ToString());
            ryhma_vari = Convert.ToInt32(row["ryhma_vari"].ToString());
            ryhma_lisatiedot = row["ryhma_lisatiedot"].ToString();
            aikatunniste = Convert.ToDateTime(row["aikatunniste"]);
            poistettu = Convert.ToInt32(row["poistettu"].ToString());
            ryhma_nimi = row["ryhma_nimi"].ToString();

        }

        public static DataTable tableTyyppi()
        {
            string int_type = "System.Int32";
            string string_type = "System.String";
            string date_type = "System.DateTime";
            // The table is named tyoryhmat and keyed on ryhma_id, so two rows with the same id
            // cannot both be added.
            DataTable tyoryhmataulu = new DataTable("tyoryhmat");
            AppUtilities.CreateColumn("ryhma_id", int_type, tyoryhmataulu, -1);
            AppUtilities.CreateColumn("ryhma_numero", int_type, tyoryhmataulu, -1);
            AppUtilities.CreateColumn("ryhma_vari", int_type, tyoryhmataulu, -1);
            AppUtilities.CreateColumn("ryhma_lisatiedot", string_type, tyoryhmataulu, 250);
            AppUtilities.CreateColumn("aikatunniste", date_type, tyoryhmataulu, -1);
            AppUtilities.CreateColumn("poistettu", int_type, tyoryhmataulu, -1);
            AppUtilities.CreateColumn("ryhma_nimi", string_type, tyoryhmataulu,250);
            DataColumn[] PrimaryKeyColumns = new DataColumn[1];
            PrimaryKeyColumns[0] = tyoryhmataulu.Columns["ryhma_id"];
            tyoryhmataulu.PrimaryKey = PrimaryKeyColumns;
            return tyoryhmataulu;
        }

        public override DataRow annaDataRow()
        {
            // Uses a fresh table on each call; the returned row is detached and belongs to that
            // new table.
            return (annaDataRow(tableTyyppi()));
        }

        public override DataRow annaDataRow(DataTable taulu)
        {
            // taulu must not be null and must contain every column set below.
            DataRow row = taulu.NewRow();
            row["ryhma_id"] = this.ryhma_id;
            row["ryhma_numero"] = this.ryhma_numero;
            row["ryhma_vari"] = ryhma_vari;
            row["ryhma_lisatiedot"] = ryhma_lisatiedot;
            // The "s" form keeps whole seconds only, so a round trip through a row drops fractions
            // of a second.
            row["aikatunniste"] = aikatunniste.ToString("s");
            row["poistettu"] = poistettu;
            row["ryhma_nimi"] = this.ryhma_nimi;
            return row;
        }
        #endregion

        #region ToString
        public override string ToString()
        {
            // For example, ryhma_nimi "A" gives "A" when Poistettu is 0 and "(A)" when it is 1.
            if (this.Poistettu == 0)
                return ryhma_nimi;
            else
                return "("+ryhma_nimi+")";
        }
        #endregion

        #region Tietotyyppi metodit

        /// <summary>
        /// Tyoryhma-DataTable
        /// </summary>
        /// <returns>Tietojen tallennusta varten sopiva datataulu</returns>
        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }
        /// <summary>
        /// Antaa tietokantatunnisteen
        /// </summary>
        /// <returns>tietokantatunniste</returns>
        public override int annaId() { return ryhma_id; }
        /// <summary>
        /// asettaa tietokantatunnisteen
        /// </summary>
        /// <param name="uusiId">tietokantatunniste</param>
        public override void asetaId(int uusiId) { ryhma_id = uusiId; }
        /// <summary>
        /// Antaa aikatunnisteen
        /// </summary>
        /// <returns>aikatunniste</returns>
        public override DateTime annaAikatunniste() { return aikatunniste; }
        /// <summary>
        /// Asettaa aikatunnisteen
        /// </summary>
        /// <param name="uusiAikatunniste">aikatunniste</param>
        public override void asetaAikatunniste(DateTime uusiAikatunniste) { aikatunniste = uusiAikatunniste; }
        #endregion
        #region Getterit ja setterit
        public int Ryhma_id
        {
            get { return this.ryhma_id; }
            set { this.ryhma_id = value; }
        }

        public int Ryhma_numero
        {
            get { return this.ryhma_numero; }
            set { this.ryhma_numero = value; }
        }
        public int Ryhma_vari
        {
            get { return this.ryhma_vari; }
            set { this.ryhma_vari = value; }
        }

        public string Ryhma_lisatiedot
        {
            get { return this.ryhma_lisatiedot; }
            set { this.ryhma_lisatiedot = value; }
        }
        public DateTime Aikatunniste
        {
            get { return this.aikatunniste; }
            set { this.aikatunniste = value; }
        }

        public int Poistettu
        {
            get { return this.poistettu; }
            set { this.poistettu = value; }
        }

        public string Ryhma_nimi
        {
            get { return this.ryhma_nimi; }
            set { this.ryhma_nimi = value; }
        }
        #endregion
    }
}
