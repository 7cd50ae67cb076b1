/*
 * Holds one Lausunto record made of fixed slots: sixteen short texts, two long texts, three
 * integers and two extra dates, plus the Asiakas and Tyontekija references. It converts to and
 * from a DataRow whose columns tableTyyppi defines, keyed by lausunto_id. paivitaRiippuvuus
 * replaces an Asiakas or Tyontekija id that matches a given old id, and onkoSynkronoitavissa
 * checks that neither is below -1. The static haeLausunnot selects from a list the records that
 * belong to one Asiakas id.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace asiakashallinta
{
    public class Lausunto : Tietotyyppi
    {
        /// <summary>
        /// luku1 to luku3 are stored and returned as given, without any range check.
        /// </summary>
        private int lausunto_id = 0,
            asiakas_id = 0,
            poistettu = 0,
            tyontekija_id = 0,
            luku1 = 0,
            luku2 = 0,
            luku3 = 0;
        /// <summary>
        /// paivamaara defaults to the construction time. aikatunniste, paiva1 and paiva2 stay at
        /// default(DateTime), so annaDataRow writes them as 0001-01-01T00:00:00 until they are set.
        /// </summary>
        private DateTime aikatunniste,
            paivamaara = DateTime.Now,
            paiva1, paiva2;
        /// <summary>
        /// Every text slot starts as an empty string rather than null.
        /// </summary>
        private string teksti1 = "",
            teksti2 = "",
            teksti3 = "",
            teksti4 = "",
            teksti5 = "",
            teksti6 = "",
            teksti7 = "",
            teksti8 = "",
            teksti9 = "",
            teksti10 = "",
            teksti11 = "",
            teksti12 = "",
            teksti13 = "",
            teksti14 = "",
            teksti15 = "",
            teksti16 = "",
            isoteksti1 = "",
            isoteksti2 = "";

        /// <summary>
        /// Walks the list once and keeps matching records in their original order. It returns a new
        /// list, which is empty when nothing matches, and leaves the input list unchanged.
        /// </summary>
        public static List<Lausunto> haeLausunnot(List<Lausunto> lista, int asiakas_id)        // Palauttaa osalistan listasta jossa on vain asiakkaan lausunnot
        {
            List<Lausunto> palautettava = new List<Lausunto>();
            foreach (Lausunto l in lista)
            {
                if (l.Asiakas_id == asiakas_id)
                {
                    palautettava.Add(l);
                }
            }
            return palautettava;
        }
        /// <summary>
        /// Leaves every field at its initializer, including paivamaara at the current time.
        /// </summary>
        public Lausunto()
        { 
        }
        public Lausunto(DataRow row)
        {
            this.lueDataRow(row);
        }

        /// <summary>
        /// Reads all 29 columns, so the row must contain each of them. Integer cells go through
        /// ToString and Convert, which means a DBNull in any of them throws FormatException.
        /// </summary>
        public override void lueDataRow(DataRow row)
        {
            lausunto_id = Convert.ToInt32(row["lausunto_id"].ToString());
            asiakas_id = Convert.ToInt32(row["asiakas_id"].ToString());
            paivamaara = Convert.ToDateTime(row["paivamaara"]);
            poistettu = Convert.ToInt32(row["poistettu"].ToString());
            aikatunniste = Convert.ToDateTime(row["aikatunniste"]);
            tyontekija_id = Convert.ToInt32(row["tyontekija_id"].ToString());
            // Text cells use ToString, so a DBNull becomes an empty string here instead of
            // throwing.
            teksti1 = row["teksti1"].ToString();
            teksti2 = row["teksti2"].ToString();
            teksti3 = row["teksti3"].ToString();
            teksti4 = row["teksti4"].ToString();
            teksti5 = row["teksti5"].ToString();
            teksti6 = row["teksti6"].ToString();
            teksti7 = row["teksti7"].ToString();
            teksti8 = row["teksti8"].ToString();
            teksti9 = row["teksti9"].ToString();
            teksti10 = row["teksti10"].ToString();
            teksti11 = row["teksti11"].ToString();
            teksti12 = row["teksti12"].ToString();
            teksti13 = row["teksti13"].ToString();
            teksti14 = row["teksti14"].ToString();
            teksti15 = row["teksti15"].ToString();
            teksti16 = row["teksti16"].ToString();
            isoteksti1 = row["isoteksti1"].ToString();
            isoteksti2 = row["isoteksti2"].ToString();
            luku1 = Convert.ToInt32(row["luku1"].ToString());
            luku2 = Convert.ToInt32(row["luku2"].ToString());
            luku3 = Convert.ToInt32(row["luku3"].ToString());
            // Like paivamaara and aikatunniste, these cells must hold a DateTime or parseable
            // text; a DBNull throws InvalidCastException.
            paiva1 = Convert.ToDateTime(row["paiva1"]);
            paiva2 = Convert.ToDateTime(row["paiva2"]);
        }
        /// <summary>
        /// Builds a new, empty table on each call. The teksti columns are given 250 and the
        /// isoteksti columns 65535, and the column names must match the keys used in lueDataRow and
        /// annaDataRow.
        /// </summary>
        public static DataTable tableTyyppi()
        {
            string i32 = "System.Int32";
            string str = "System.String";
            string dt = "System.DateTime";

            DataTable Lausunnot = new DataTable("lausunnot");
            AppUtilities.CreateColumn("lausunto_id", i32, Lausunnot, -1);
            AppUtilities.CreateColumn("asiakas_id", i32, Lausunnot, -1);
            AppUtilities.CreateColumn("paivamaara", dt, Lausunnot, -1);
            AppUtilities.CreateColumn("poistettu", i32, Lausunnot, -1);
            AppUtilities.CreateColumn("aikatunniste", dt, Lausunnot, -1);
            AppUtilities.CreateColumn("tyontekija_id", i32, Lausunnot, -1);
            AppUtilities.CreateColumn("teksti1", str, Lausunnot, 250);
            AppUtilities.CreateColumn("teksti2", str, Lausunnot, 250);
            AppUtilities.CreateColumn("teksti3", str, Lausunnot, 250);
            AppUtilities.CreateColumn("teksti4", str, Lausunnot, 250);
            AppUtilities.CreateColumn("teksti5", str, Lausunnot, 250);
            AppUtilities.CreateColumn("teksti6", str, Lausunnot, 250);
            AppUtilities.CreateColumn("teksti7", str, Lausunnot, 250);
            AppUtilities.CreateColumn("teksti8", str, Lausunnot, 250);
            AppUtilities.CreateColumn("teksti9", str, Lausunnot, 250);
            AppUtilities.CreateColumn("teksti10", str, Lausunnot, 250);
            AppUtilities.CreateColumn("teksti11", str, Lausunnot, 250);
            AppUtilities.CreateColumn("teksti12", str, Lausunnot, 250);
            AppUtilities.CreateColumn("teksti13", str, Lausunnot, 250);
            AppUtilities.CreateColumn("teksti14", str, Lausunnot, 250);
            AppUtilities.CreateColumn("teksti15", str, Lausunnot, 250);
            AppUtilities.CreateColumn("teksti16", str, Lausunnot, 250);
            AppUtilities.CreateColumn("isoteksti1", str, Lausunnot, 65535);
            AppUtilities.CreateColumn("isoteksti2", str, Lausunnot, 65535);
            AppUtilities.CreateColumn("luku1", i32, Lausunnot, -1);
            AppUtilities.CreateColumn("luku2", i32, Lausunnot, -1);
            AppUtilities.CreateColumn("luku3", i32, Lausunnot, -1);
            AppUtilities.CreateColumn("paiva1", dt, Lausunnot, -1);
            AppUtilities.CreateColumn("paiva2", dt, Lausunnot, -1);

            // Rows that are added to this table must have distinct lausunto_id values.
            Lausunnot.PrimaryKey = new DataColumn[] {
                Lausunnot.Columns["lausunto_id"]
            };

            return Lausunnot;
        }
        /// <summary>
        /// The row comes from a new schema table and is not added to it; the caller must add it to
        /// a table.
        /// </summary>
        public override DataRow annaDataRow()
        {
            return annaDataRow(tableTyyppi());
        }
        /// <summary>
        /// taulu needs every column created by tableTyyppi. Each of the four dates is written as
        /// "s" text, which drops fractions of a second.
        /// </summary>
        public override DataRow annaDataRow(DataTable taulu)
        {
            DataRow row = taulu.NewRow();

            row["lausunto_id"] = lausunto_id;
            row["asiakas_id"] = asiakas_id;
            row["paivamaara"] = paivamaara.ToString("s");
            row["poistettu"] = poistettu;
            row["aikatunniste"] = aikatunniste.ToString("s");
            row["tyontekija_id"] = tyontekija_id;
            row["teksti1"] = teksti1;
            row["teksti2"] = teksti2;
            row["teksti3"] = teksti3;
            row["teksti4"] = teksti4;
            row["teksti5"] = teksti5;
            row["teksti6"] = teksti6;
            row["teksti7"] = teksti7;
            row["teksti8"] = teksti8;
            row["teksti9"] = teksti9;
            row["teksti10"] = teksti10;
            row["teksti11"] = teksti11;
            row["teksti12"] = teksti12;
            row["teksti13"] = teksti13;
            row["teksti14"] = teksti14;
            row["teksti15"] = teksti15;
            row["teksti16"] = teksti16;
            row["isoteksti1"] = isoteksti1;
            row["isoteksti2"] = isoteksti2;
            row["luku1"] = luku1;
            row["luku2"] = luku2;
            row["luku3"] = luku3;
            row["paiva1"] = paiva1.ToString("s");
            row["paiva2"] = paiva2.ToString("s");

            return row;
        }
        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }
        public override int annaId()
        {
            return lausunto_id;
        }
        public override void asetaId(int uusiId)
        {
            lausunto_id = uusiId;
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
        /// Only the Asiakas and Tyontekija references are remapped, each when it equals lokaaliId.
        /// Example: calling with (Tyontekija, 3, 77) changes Tyontekija_id 3 to 77 and leaves
        /// Asiakas_id unchanged.
        /// </summary>
        public override void paivitaRiippuvuus(Type riippuvuusTyyppi, int lokaaliId, int nettiId)
        {
            if (riippuvuusTyyppi == typeof(Asiakas))
            {
                if (Asiakas_id == lokaaliId)
                    Asiakas_id = nettiId;
            }
            if (riippuvuusTyyppi == typeof(Tyontekija))
            {
                if (Tyontekija_id == lokaaliId)
                    Tyontekija_id = nettiId;
            }
        }
        /// <summary>
        /// Matches the two types that paivitaRiippuvuus handles.
        /// </summary>
        public override List<Type> annaRiippuvuudet()
        {
            List<Type> riippuvuudet = new List<Type>();
            riippuvuudet.Add(typeof(Asiakas));
            riippuvuudet.Add(typeof(Tyontekija));
            return riippuvuudet;
        }
        /// <summary>
        /// Both references must be greater than -2. For example, Asiakas_id -1 passes, but
        /// Tyontekija_id -2 fails.
        /// </summary>
        public override bool onkoSynkronoitavissa()
        {
            if (Asiakas_id > -2 && Tyontekija_id > -2)
                return true;
            return false;
        }

        public int Lausunto_id
        {
            get { return lausunto_id; }
            set { lausunto_id = value; }
        }
        public int Asiakas_id
        {
            get { return asiakas_id; }
            set { asiakas_id = value; }
        }
        public DateTime Paivamaara
        {
            get { return paivamaara; }
            set { paivamaara = value; }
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
        public int Tyontekija_id
        {
            get { return tyontekija_id; }
            set { tyontekija_id = value; }
        }
        /// <summary>
        /// The Teksti and Isoteksti setters store values exactly as given. Unlike
        /// Laskutapahtuma.Selite, they do no trimming, so the 250 and 65535 sizes are not checked
        /// here.
        /// </summary>
        public string Teksti1
        {
            get { return teksti1; }
            set { teksti1 = value; }
        }
        public string Teksti2
        {
            get { return teksti2; }
            set { teksti2 = value; }
        }
        public string Teksti3
        {
            get { return teksti3; }
            set { teksti3 = value; }
        }
        public string Teksti4
        {
            get { return teksti4; }
            set { teksti4 = value; }
        }
        public string Teksti5
        {
            get { return teksti5; }
            set { teksti5 = value; }
        }
        public string Teksti6
        {
            get { return teksti6; }
            set { teksti6 = value; }
        }
        public string Teksti7
        {
            get { return teksti7; }
            set { teksti7 = value; }
        }
        public string Teksti8
        {
            get { return teksti8; }
            set { teksti8 = value; }
        }
        public string Teksti9
        {
            get { return teksti9; }
            set { teksti9 = value; }
        }
        public string Teksti10
        {
            get { return teksti10; }
            set { teksti10 = value; }
        }
        public string Teksti11
        {
            get { return teksti11; }
            set { teksti11 = value; }
        }
        public string Teksti12
        {
            get { return teksti12; }
            set { teksti12 = value; }
        }
        public string Teksti13
        {
            get { return teksti13; }
            set { teksti13 = value; }
        }
        public string Teksti14
        {
            get { return teksti14; }
            set { teksti14 = value; }
        }
        public string Teksti15
        {
            get { return teksti15; }
            set { teksti15 = value; }
        }
        public string Teksti16
        {
            get { return teksti16; }
            set { teksti16 = value; }
        }
        public string Isoteksti1
        {
            get { return isoteksti1; }
            set { isoteksti1 = value; }
        }
        public string Isoteksti2
        {
            get { return isoteksti2; }
            set { isoteksti2 = value; }
        }
        public int Luku1
        {
            get { return luku1; }
            set { luku1 = value; }
        }
        public int Luku2
        {
            get { return luku2; }
            set { luku2 = value; }
        }
        public int Luku3
        {
            get { return luku3; }
            set { luku3 = value; }
        }
        public DateTime Paiva1 {
            get { return paiva1; }
            set { paiva1 = value; }
        }
        public DateTime Paiva2 {
            get { return paiva2; }
            set { paiva2 = value; }
        }
    }
}
