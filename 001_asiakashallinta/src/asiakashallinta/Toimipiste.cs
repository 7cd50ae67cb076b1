/*
 * Holds one Toimipiste record and converts it to and from a DataRow of the table built by
 * tableTyyppi, keyed on toimipiste_id. The Tietotyyppi overrides expose that id, the aikatunniste
 * timestamp and the table schema. haeToimipiste finds an instance in a list that is already
 * loaded. ToString marks entries whose poistettu is non-zero by wrapping the name in parentheses.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace asiakashallinta
{
    /// <summary>
    /// 
    /// Tietoluokka johon toimipisteiden tiedot talletetaan.
    /// 
    /// </summary>
    public class Toimipiste : Tietotyyppi
    {

        private int toimipiste_id;
        private string nimi;
        private int poistettu;
        private string puhelin;
        private string osoite;
        private string sahkoposti;
        private string lisatiedot;
        private DateTime aikatunniste;

        #region Toimipiste(), Toimipiste(DataRow)
        
        /// <summary>
        /// 
        /// Konstruktori, asettaa toimipisteen tunnisteeksi -1 ja poistettuheksi 0. 
        /// 
        /// </summary>
        public Toimipiste()
        {
            // A new object starts with id -1 and poistettu 0, and its string fields stay null
            // until set.
            toimipiste_id = -1;
            poistettu = 0;
        }
        /// <summary>
        /// 
        /// Konstruktori, joka lukee datataulun.
        /// 
        /// </summary>
        /// <param name="toimipiste">Datataulu oliolle tiedot.</param>
        public Toimipiste(DataRow toimipiste)
        {
            // Does not run the parameterless constructor, so every field comes only from the row,
            // and a missing column throws.
            this.lueDataRow(toimipiste);
        }
#endregion
        #region lueDataRow
        /// <summary>
        /// 
        /// Lukee tiedot olion sisälle.
        /// 
        /// </summary>
        /// <param name="toimipiste">Datataulun rivi</param>
        public override void lueDataRow(DataRow toimipiste)
        {
            // An empty or DBNull numeric field makes Convert.ToInt32 throw FormatException, while
            // DBNull strings become empty strings.
            this.toimipiste_id = Convert.ToInt32(toimipiste["toimipiste_id"].ToString());
            this.nimi = toimipiste["nimi"].ToString();
            this.poistettu=Convert.ToInt32(toimipiste["poistettu"].ToString());
            this.puhelin = toimipiste["puhelin"].ToString();
            this.osoite = toimipiste["osoite"].ToString();
            this.sahkoposti = toimipiste["sahkoposti"].ToString();
            this.lisatiedot = toimipiste["lisatiedot"].ToString();

            // Converting the value to text with the current culture and parsing it back drops
            // fractional seconds, because the default text form stops at whole seconds.
            aikatunniste = Convert.ToDateTime(toimipiste["aikatunniste"].ToString());
        }
        #endregion
        #region annaDataRow
        /// <summary>
        /// Antaa olion tiedot datataulun rivina.
        /// </summary>
        /// <returns>Olion tiedot</returns>
        public override DataRow annaDataRow()
        {
            // Builds a fresh table on each call, so the returned row belongs to a new empty table
            // and is not in its Rows.
            return (annaDataRow(tableTyyppi()));
        }

        /// <summary>
        /// Antaa olion tiedot datataulun rivina.
        /// </summary>
        /// <param name="taulu">taulu, johon datarivi luodaan</param>
        /// <returns>Olion tiedot</returns>
        public override DataRow annaDataRow(DataTable taulu)
        {
            // taulu must not be null, unlike in Toimenpide.annaDataRow, which substitutes a new
            // table. It must also contain every column named below.
            DataRow toimipiste = taulu.NewRow();

            toimipiste["toimipiste_id"] = this.toimipiste_id;
            toimipiste["nimi"] = this.nimi;
            toimipiste["poistettu"] = this.poistettu;
            toimipiste["puhelin"] = this.puhelin;
            toimipiste["osoite"] = this.osoite;
            toimipiste["sahkoposti"] = this.sahkoposti;
            toimipiste["lisatiedot"] = this.lisatiedot;
            // Stored as a DateTime value rather than the "s" string the other types use, so
            // fractional seconds survive into the row.
            toimipiste["aikatunniste"] = aikatunniste;

            return toimipiste;
        }
        #endregion
        public static DataTable tableTyyppi()
        {
            string integerTyyppi = "System.Int32";
            string stringTyyppi = "System.String";
            string dateTimeTyyppi = "System.DateTime";
            // The table is named toimipisteet and keyed on toimipiste_id, so two rows with equal
            // ids cannot both be added.
            DataTable toimipisteet_ = new DataTable("toimipisteet");

            AppUtilities.CreateColumn("toimipiste_id", integerTyyppi, toimipisteet_, -1);
            AppUtilities.CreateColumn("nimi", stringTyyppi, toimipisteet_, 35);
            AppUtilities.CreateColumn("poistettu", integerTyyppi, toimipisteet_, -1);
            AppUtilities.CreateColumn("puhelin", stringTyyppi, toimipisteet_,15);
            AppUtilities.CreateColumn("osoite", stringTyyppi, toimipisteet_, 50);
            AppUtilities.CreateColumn("sahkoposti", stringTyyppi, toimipisteet_, 50);
            AppUtilities.CreateColumn("lisatiedot", stringTyyppi, toimipisteet_, 255);
            AppUtilities.CreateColumn("aikatunniste", dateTimeTyyppi, toimipisteet_, -1);

            DataColumn[] PrimaryKeyColumns = new DataColumn[1];
            PrimaryKeyColumns[0] = toimipisteet_.Columns["toimipiste_id"];
            toimipisteet_.PrimaryKey = PrimaryKeyColumns;
            return toimipisteet_;
        }
        #region getterit ja setterit
        public int Toimipiste_id 
        {
            get { return this.toimipiste_id; }
            set { this.toimipiste_id = value; }
        }

        public string Nimi 
        { 
            get { return this.nimi; }
            set { this.nimi = value; }
        }

        public int Poistettu
        {
            get { return this.poistettu; }
            set { this.poistettu = value; }
        }

        public string Puhelin
        {
            get { return this.puhelin; }
            set { this.puhelin = value; }
        }

        public string Osoite
        {
            get { return this.osoite; }
            set { this.osoite = value; }
        }

        public string Sahkoposti
        {
            get { return this.sahkoposti; }
            set { this.sahkoposti = value; }
        }

        public string Lisatiedot
        {
            get { return this.lisatiedot; }
            set { this.lisatiedot = value; }
        }

        public DateTime Aikatunniste
        {
            get { return this.aikatunniste; }
            set { this.aikatunniste = value; }
        }
        #endregion 
        #region ToString
        /// <summary>
        /// Antaa toimipisteen nimen.
        /// </summary>
        /// <returns>Toimipisteen nimi</returns>
        public override String ToString()
        {
            // For example, nimi "X" gives "X", and with poistettu 1 it gives "(X)". A null nimi
            // gives null, or "()" when poistettu is non-zero.
            if (this.poistettu == 0)
                return this.nimi;
            else
                return "("+this.nimi+")";
        }
        #endregion
        #region static-metodit
        /// <summary>
        /// Does a linear search and returns the first entry whose Toimipiste_id equals id, or null
        /// if none does. A null list throws NullReferenceException.
        /// </summary>
        public static Toimipiste haeToimipiste(int id, List<Toimipiste> lista)
        {
            foreach (Toimipiste toimipiste in lista)
            {
                if (toimipiste.Toimipiste_id == id)
                    return toimipiste;
            }
            return null;
        }
        #endregion
        #region Tietotyyppi metodit

        /// <summary>
        /// Toimipiste-DataTable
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
        public override int annaId() { return toimipiste_id; }
        /// <summary>
        /// asettaa tietokantatunnisteen
        /// </summary>
        /// <param name="uusiId">tietokantatunniste</param>
        public override void asetaId(int uusiId) { toimipiste_id = uusiId; }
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

    }
}
