/*
 * Holds one Tuote record and maps it to and from a DataRow of the varasto_tuotteet table from
 * tableTyyppi, keyed on tuote_id. New objects take their alv default from Settings.ProductVat,
 * while objects built from a row take every stored field from that row. The Uusi_tuote flag lives
 * only in memory and is not part of the row mapping.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using log4net;
using Utils;

namespace asiakashallinta
{
    public class Tuote : Tietotyyppi
    {

        private int tuote_id;
        private string nimi;
        private double a_hinta;
        private string lisatiedot;
        private int aineellinen;
        private DateTime aikatunniste;
        private Int32 poistettu;
        /// <summary>
        /// Neither written by annaDataRow nor read by lueDataRow. It is therefore false for every
        /// object built from a row and lost whenever an object passes through a DataRow.
        /// </summary>
        private bool uusi_tuote;
        private int alv;

        #region Tuote(), Tuote(DataRow)
        /// <summary>
        /// Defaults are id -1, a_hinta 0, poistettu 0 and aineellinen 1. alv is copied from
        /// Settings.ProductVat at construction, so a later change to that setting does not alter
        /// existing objects.
        /// </summary>
        public Tuote()
        {
            tuote_id = -1;
            a_hinta = 0d;
            poistettu = 0;
            aineellinen = 1;
            alv = Settings.ProductVat;
        }

        /// <summary>
        /// Skips the defaults above; every field except uusi_tuote is overwritten from the row.
        /// </summary>
        public Tuote(DataRow row)
        {
            lueDataRow(row);
        }
        #endregion
        #region tableTyyppi
        public static DataTable tableTyyppi()
        {
            string int_type    = "System.Int32";
            string string_type = "System.String";
            string dateType    = "System.DateTime";
            string dType       = "System.Double";
            // The table is named varasto_tuotteet rather than after the class, and it is keyed on
            // tuote_id.
            DataTable tuotetaulu = new DataTable("varasto_tuotteet");
            AppUtilities.CreateColumn("tuote_id", int_type, tuotetaulu, -1);
            AppUtilities.CreateColumn("nimi", string_type, tuotetaulu,100);
            AppUtilities.CreateColumn("a_hinta", dType, tuotetaulu, -1);
            AppUtilities.CreateColumn("lisatiedot", string_type, tuotetaulu, 200);
            AppUtilities.CreateColumn("aikatunniste", dateType, tuotetaulu, -1);
            AppUtilities.CreateColumn("poistettu", int_type, tuotetaulu, -1);
            AppUtilities.CreateColumn("alv", int_type, tuotetaulu, -1);
            AppUtilities.CreateColumn("aineellinen", int_type, tuotetaulu, -1);
            DataColumn[] PrimaryKeyColumns = new DataColumn[1];
            PrimaryKeyColumns[0] = tuotetaulu.Columns["tuote_id"];
            tuotetaulu.PrimaryKey = PrimaryKeyColumns;
            return tuotetaulu;
        }
        #endregion

        #region Static metodit
        /// <summary>
        /// Returns the first entry whose Tuote_id equals id, or null when none matches.
        /// </summary>
        public static Tuote haeTuote(int id, List<Tuote> lista)
        {
            foreach (Tuote tuote in lista)
            {
                if (tuote.Tuote_id == id)
                    return tuote;
            }
            return null;
        }
        #endregion

        #region lueDataRow
        public override void lueDataRow(DataRow row)
        {
            
            // Numbers and the timestamp are parsed from text with the current culture, so an empty
            // or DBNull numeric field throws FormatException.
            tuote_id = Convert.ToInt32(row["tuote_id"].ToString());
            nimi = row["nimi"].ToString();
            a_hinta = Convert.ToDouble(row["a_hinta"].ToString());
            lisatiedot = row["lisatiedot"].ToString();
            aineellinen = Convert.ToInt32(row["aineellinen"].ToString());
            aikatunniste = Convert.ToDateTime(row["aikatunniste"].ToString());
            poistettu = Convert.ToInt32(row["poistettu"].ToString());
            alv = Convert.ToInt32(row["alv"].ToString());
        }
        #endregion
        #region annaDataRow
        public override DataRow annaDataRow()
        {
            return (annaDataRow(tableTyyppi()));
        }

        /// <summary>
        /// taulu must not be null and must contain all eight columns. The row is created detached
        /// and is not added to taulu.Rows.
        /// </summary>
        public override DataRow annaDataRow(DataTable taulu)
        {
            DataRow row = taulu.NewRow();
            row["tuote_id"] = this.tuote_id;
            row["nimi"] = this.nimi;
            row["a_hinta"] = this.a_hinta;
            row["lisatiedot"] = this.lisatiedot;
            row["aineellinen"] = this.aineellinen;
            // Written in the sortable "s" form, which drops fractional seconds before the DateTime
            // column stores the value.
            row["aikatunniste"] = aikatunniste.ToString("s");
            row["poistettu"] = poistettu;
            row["alv"] = alv;
            return row;
        }
#endregion

        #region ToString
        /// <summary>
        /// Uses Nimi rather than the field, so a nameless product prints as "nimetön" instead of
        /// null.
        /// </summary>
        public override string ToString()
        {
            return this.Nimi;
        }
        #endregion

        #region Tietotyyppi metodit

        /// <summary>
        /// Tuote-DataTable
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
        public override int annaId() { return tuote_id; }
        /// <summary>
        /// asettaa tietokantatunnisteen
        /// </summary>
        /// <param name="uusiId">tietokantatunniste</param>
        public override void asetaId(int uusiId) { tuote_id = uusiId; }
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
        public int Tuote_id{
            get { return this.tuote_id; }
            set { this.tuote_id = value; }
        }

        /// <summary>
        /// The getter substitutes "nimetön" only for null and returns an empty string as is.
        /// annaDataRow still writes the raw field.
        /// </summary>
        public string Nimi
        {
            get
            {
                if (nimi == null)
                    return "nimetön";
                else
                    return this.nimi;
            }
            set { this.nimi = value; }
        }
        public double A_hinta
        {
            get { return this.a_hinta; }
            set { this.a_hinta = value; }
        }

        public string Lisatiedot
        {
            get { return this.lisatiedot; }
            set { this.lisatiedot = value; }
        }
        public int Aineellinen
        {
            get { return this.aineellinen; }
            set { this.aineellinen = value; }
        }
        public DateTime Aikatunniste{
            get { return this.aikatunniste; }
            set { this.aikatunniste = value; }
        }

        public Int32 Poistettu
        {
            get { return this.poistettu; }
            set { this.poistettu = value; }
        }

        public bool Uusi_tuote
        {
            get { return uusi_tuote; }
            set { uusi_tuote = value; }
        }

        public int Alv
        {
            get { return this.alv; }
            set { this.alv = value; }
        }
#endregion
    }
}
