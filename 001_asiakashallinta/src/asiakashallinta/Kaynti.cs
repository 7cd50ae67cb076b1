/*
 * Holds one Kaynti with asiakas, tyontekija, palvelu and toimipiste ids, a date, kokonaishinta and
 * palvelun_hinta, plus generic teksti, luku and paiva slots. It converts to and from a DataRow
 * whose schema tableTyyppi builds with its own column helper. Price text set through Hinta is
 * parsed by validoi into kokonaishinta, and failures are collected for annaVirheIlmoitus.
 * CompareTo orders by date, and ToString builds a display line with the palvelu name fetched
 * through PalveluService. The synchronisation overrides rewrite the five referenced ids and refuse
 * the object when any of them is below -1.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using MySql.Data.MySqlClient;
using System.Data;

namespace asiakashallinta
{
    public class Kaynti : Tietotyyppi, IComparable
    {
        /// <summary>
        /// -1 after the parameterless constructor; replaced through asetaId or the Kaynti_id
        /// setter.
        /// </summary>
        private int kaynti_id;
        private int asiakas_id;
        private int tyontekija_id;
        private double kokonaishinta;
        private DateTime paivamaara;
        private int poistettu;
        private DateTime aikatunniste;
        private int palvelu_id;
        private int toimipiste_id;
        private String teksti1;
        private String teksti2;
        private String teksti3;
        private String teksti4;
        private String teksti5;
        private String teksti6;
        private String teksti7;
        private String teksti8;
        private String isoteksti1;
        private String isoteksti2;
        private int luku1;
        private int luku2;
        private int luku3;
        private DateTime paiva1;
        private DateTime paiva2;
        private double palvelun_hinta;
        /// <summary>
        /// Starts null and is only extended by validoi; string concatenation treats null as empty,
        /// so the first message needs no setup.
        /// </summary>
        private String virheilmo;
        /// <summary>
        /// Raw price text for validoi; like virheilmo and alv it has no column, so it is neither
        /// written to nor read from a row.
        /// </summary>
        private String hinta;
        private int alv;

        /// <summary>
        /// Resolves the column type with Type.GetType from a full name such as System.Int32. With a
        /// null table, the column is returned without being attached.
        /// </summary>
        private static DataColumn lisaaDataColumnTableen(String sarakkeen_nimi, String tietotyyppi, DataTable table,
            Int32 pituus)
        {
            DataColumn dc = new DataColumn();
            dc.DataType = Type.GetType(tietotyyppi);
            dc.ColumnName = sarakkeen_nimi;

            // A pituus of zero or less leaves MaxLength at its default of no limit; for string
            // columns a set limit is enforced on assignment, where a longer string throws
            // ArgumentException.
            if (pituus > 0)
            {
                dc.MaxLength = pituus;
            }
            if (table != null)
            {
                table.Columns.Add(dc);
            }
            return dc;
        }


        public static DataTable tableTyyppi()
        {
            String iType = typeof(int).ToString();
            String sType = typeof(string).ToString();
            String dateType = typeof(DateTime).ToString();
            String doubleType = typeof(Double).ToString();

            // lueDataRow and annaDataRow look columns up by name, so the order here does not
            // matter, but each name must match those indexers exactly.
            DataTable table = new DataTable("kaynnit");
            lisaaDataColumnTableen("paivamaara", dateType, table, -1);
            lisaaDataColumnTableen("kokonaishinta", doubleType, table, -1);
            lisaaDataColumnTableen("poistettu", iType, table, -1);
            lisaaDataColumnTableen("aikatunniste", dateType, table, -1);
            lisaaDataColumnTableen("kaynti_id", iType, table, -1);
            lisaaDataColumnTableen("asiakas_id", iType, table, -1);
            lisaaDataColumnTableen("tyontekija_id", iType, table, -1);
            lisaaDataColumnTableen("palvelu_id", iType, table, -1);
            lisaaDataColumnTableen("toimipiste_id", iType, table, -1);
            lisaaDataColumnTableen("teksti1", sType, table, 65536);
            lisaaDataColumnTableen("teksti2", sType, table, 65536);
            lisaaDataColumnTableen("teksti3", sType, table, 250);
            lisaaDataColumnTableen("teksti4", sType, table, 250);
            lisaaDataColumnTableen("teksti5", sType, table, 250);
            lisaaDataColumnTableen("teksti6", sType, table, 250);
            lisaaDataColumnTableen("teksti7", sType, table, 250);
            lisaaDataColumnTableen("teksti8", sType, table, 250);
            lisaaDataColumnTableen("isoteksti1", sType, table, 4096);
            lisaaDataColumnTableen("isoteksti2", sType, table, 4096);
            lisaaDataColumnTableen("luku1", iType, table, -1);
            lisaaDataColumnTableen("luku2", iType, table, -1);
            lisaaDataColumnTableen("luku3", iType, table, -1);
            lisaaDataColumnTableen("paiva1", dateType, table, -1);
            lisaaDataColumnTableen("paiva2", dateType, table, -1);
            lisaaDataColumnTableen("palvelun_hinta", doubleType, table, -1);

            // A second row with the same kaynti_id added to this table throws ConstraintException.
            DataColumn[] pk = new DataColumn[1];
            pk[0] = table.Columns["kaynti_id"];
            table.PrimaryKey = pk;

            return table;
        }

        public DataTable annaDataTableTyyppi()
        {
            return tableTyyppi();
        }

        /// <summary>
        /// Besides these three fields, other ints stay 0, strings null and dates DateTime.MinValue;
        /// with palvelu_id 0, ToString skips the palvelu lookup.
        /// </summary>
        public Kaynti()
        {
            poistettu = 0;
            kokonaishinta = 0;
            kaynti_id = -1;
        }

        public Kaynti(DataRow row)
        {
            lueDataRow(row);
        }

        public override void lueDataRow(DataRow row)
        {
            // The three date columns are converted from the raw cell, so a DateTime value passes
            // through unchanged, while a DBNull cell throws InvalidCastException instead of being
            // parsed.
            paivamaara = Convert.ToDateTime(row["paivamaara"]);
            // Numbers go through ToString first, so DBNull becomes an empty string and parsing
            // throws FormatException; doubles are written and read back with the current culture.
            kokonaishinta = Convert.ToDouble(row["kokonaishinta"].ToString());
            poistettu = Convert.ToInt32(row["poistettu"].ToString());
            aikatunniste = Convert.ToDateTime(row["aikatunniste"]);
            kaynti_id = Convert.ToInt32(row["kaynti_id"].ToString());
            asiakas_id = Convert.ToInt32(row["asiakas_id"].ToString());
            tyontekija_id = Convert.ToInt32(row["tyontekija_id"].ToString());
            palvelu_id = Convert.ToInt32(row["palvelu_id"].ToString());
            toimipiste_id = Convert.ToInt32(row["toimipiste_id"].ToString());
            // Text slots turn a DBNull cell into an empty string rather than null.
            teksti1 = row["teksti1"].ToString();
            teksti2 = row["teksti2"].ToString();
            teksti3 = row["teksti3"].ToString();
            teksti4 = row["teksti4"].ToString();
            teksti5 = row["teksti5"].ToString();
            teksti6 = row["teksti6"].ToString();
            teksti7 = row["teksti7"].ToString();
            teksti8 = row["teksti8"].ToString();
            isoteksti1 = row["isoteksti1"].ToString();
            isoteksti2 = row["isoteksti2"].ToString();
            luku1 = Convert.ToInt32(row["luku1"].ToString());
            luku2 = Convert.ToInt32(row["luku2"].ToString());
            luku3 = Convert.ToInt32(row["luku3"].ToString());
            paiva1 = Convert.ToDateTime(row["paiva1"]);
            paiva2 = Convert.ToDateTime(row["paiva2"]);
            palvelun_hinta = Convert.ToDouble(row["palvelun_hinta"].ToString());
        }

        /// <summary>
        /// Passing null makes the overload build a fresh schema, so the row is never added to any
        /// table.
        /// </summary>
        public override DataRow annaDataRow()
        {
            return annaDataRow(null);
        }

        /// <summary>
        /// Palauttaa käynnistä syntyvän rivin annettuun dataTableen.
        /// </summary>
        /// <param name="taulu">DataTable johon rivi halutaan luoda, jos null palauttaa 
        /// riippumatta käynnistä.</param>
        public override DataRow annaDataRow(DataTable taulu)
        {
            if (taulu == null)
            {
                taulu = tableTyyppi();
            }

            // NewRow does not add the row to taulu; the caller's Rows.Add is where the kaynti_id
            // key rejects a duplicate id.
            DataRow row = taulu.NewRow();
            row["paivamaara"] = paivamaara.ToString("s");
            row["kokonaishinta"] = kokonaishinta;
            row["poistettu"] = poistettu;
            row["aikatunniste"] = aikatunniste.ToString("s");
            row["kaynti_id"] = kaynti_id;
            row["asiakas_id"] = asiakas_id;
            row["tyontekija_id"] = tyontekija_id;
            row["palvelu_id"] = palvelu_id;
            row["toimipiste_id"] = toimipiste_id;
            row["teksti1"] = teksti1;
            row["teksti2"] = teksti2;
            row["teksti3"] = teksti3;
            row["teksti4"] = teksti4;
            row["teksti5"] = teksti5;
            row["teksti6"] = teksti6;
            row["teksti7"] = teksti7;
            row["teksti8"] = teksti8;
            row["isoteksti1"] = isoteksti1;
            row["isoteksti2"] = isoteksti2;
            row["luku1"] = luku1;
            row["luku2"] = luku2;
            row["luku3"] = luku3;
            row["paiva1"] = paiva1.ToString("s");
            row["paiva2"] = paiva2.ToString("s");
            row["palvelun_hinta"] = palvelun_hinta;

            return row;
        }

        /// <summary>
        /// Returns true when Hinta is null, blank or parses, replacing kokonaishinta only in the
        /// last case. On a parse failure it appends the translated message and two newlines to
        /// virheilmo, returns false and leaves kokonaishinta unchanged.
        /// </summary>
        public Boolean validoi()
        {
            Boolean virheBool = true;

            try
            {
                // Text with both marks fails. For example, "1.234,50" ends up with two decimal
                // separators, Double.Parse throws, and the catch turns that into false.
                if (hinta != null && hinta.Trim().Length > 0)
                {
                    // A dot or comma becomes the current culture's decimal separator, e.g. "12.50"
                    // turns into "12,50" under a comma-decimal culture. Double.Parse then reads it
                    // with the current culture, so this gives 12.5.
                    hinta = hinta.Replace(".", ",").Replace(",", System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator);

                    kokonaishinta = Double.Parse(hinta);
                }
            }
            catch (Exception)
            {
                virheilmo += Translator.Translate("Kaynti", "virheellinen_hinta") + "\n\n";
                virheBool = false;
            }

            return virheBool;
            
        }

        /// <summary>
        /// Returns the text gathered by validoi, or null if no validation of this object has
        /// failed.
        /// </summary>
        public String annaVirheIlmoitus()
        {
            return virheilmo;
        }

        /// <summary>
        /// Vertailuoperaattori mahdollistamaan kronologinen lajittelu.
        /// </summary>
        public int CompareTo(object o)
        {
            // Sorts ascending by paivamaara, which List<Kaynti>.Sort uses with no comparer; a
            // non-Kaynti argument throws InvalidCastException, and null throws
            // NullReferenceException when its date is read.
            Kaynti kaynto = (Kaynti)o;
            return this.paivamaara.CompareTo(kaynto.paivamaara);
        }

        public override string ToString()
        {
            // Example: a Kaynti with palvelu_id 0 and kokonaishinta 12.5 yields the dd.MM.yyyy
            // date followed by ", 12.50 €", with the decimal mark taken from the current culture.
            String s = paivamaara.ToString("dd.MM.yyyy");

            // Ids 0 and -1 skip the lookup. Any other id builds a new PalveluService and fetches
            // the whole list on every call, then appends the first matching name; an id with no
            // match adds nothing.
            if (palvelu_id != 0 && palvelu_id != -1)
            {
                PalveluService kysely = new PalveluService();
                List<Palvelu> palvelut = kysely.annaKaikki();

                foreach (Palvelu p in palvelut)
                {
                    if (palvelu_id == p.Palvelu_id)
                    {
                        s = s + ", " + p.Nimi;
                        break;
                    }
                }
            }

            s = s + ", " + kokonaishinta.ToString("f2") + " €";

            return s;
        }

        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }

        public override int annaId()
        {
            return kaynti_id;
        }

        public override void asetaId(int uusiId)
        {
            kaynti_id = uusiId;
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
        /// Only the first branch whose type matches runs, and only when the stored id equals
        /// lokaaliId; for Varaus the value rewritten is Luku2. Example: Tyontekija_id 5 with
        /// (typeof(Tyontekija), 5, 31) becomes 31, while (typeof(Tyontekija), 6, 31) changes
        /// nothing.
        /// </summary>
        public override void paivitaRiippuvuus(Type tyyppi, int lokaaliId, int nettiId)
        {
            if (tyyppi == typeof(Asiakas) && Asiakas_id == lokaaliId)
            {
                Asiakas_id = nettiId;
            }
            else if (tyyppi == typeof(Tyontekija) && Tyontekija_id == lokaaliId)
            {
                Tyontekija_id = nettiId;
            }
            else if (tyyppi == typeof(Palvelu) && Palvelu_id == lokaaliId)
            {
                Palvelu_id = nettiId;
            }
            else if (tyyppi == typeof(Toimipiste) && Toimipiste_id == lokaaliId)
            {
                Toimipiste_id = nettiId;
            }
            else if (tyyppi == typeof(Varaus) && Luku2 == lokaaliId)
            {
                Luku2 = nettiId;
            }
        }

        /// <summary>
        /// Lists exactly the five types paivitaRiippuvuus handles; a new list is built on each
        /// call, so changing it does not affect this object.
        /// </summary>
        public override List<Type> annaRiippuvuudet()
        {
            List<Type> retval = new List<Type>();

            retval.Add(typeof(Asiakas));
            retval.Add(typeof(Tyontekija));
            retval.Add(typeof(Palvelu));
            retval.Add(typeof(Toimipiste));
            retval.Add(typeof(Varaus));

            return retval;
        }

        public override bool onkoSynkronoitavissa()
        {
            // All five ids must be -1 or more, so a single value of -2 or lower, such as Luku2 =
            // -2, blocks the whole Kaynti; a new object has them at 0 and passes.
            return Asiakas_id > -2 && Tyontekija_id > -2 && Palvelu_id > -2 && Toimipiste_id > -2 && Luku2 > -2;
        }

        public int Kaynti_id
        {
            get { return kaynti_id; }
            set { kaynti_id = value; }
        }

        public int Asiakas_id
        {
            get { return asiakas_id; }
            set { asiakas_id = value; }
        }

        public int Tyontekija_id
        {
            get { return tyontekija_id; }
            set { tyontekija_id = value; }
        }

        public double Kokonaishinta
        {
            get { return kokonaishinta; }
            set { kokonaishinta = value; }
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

        public String Hinta
        {
            get { return hinta; }
            set { hinta = value; }
        }

        public int Palvelu_id
        {
            get { return palvelu_id; }
            set { palvelu_id = value; }
        }

        public int Toimipiste_id
        {
            get { return toimipiste_id; }
            set { toimipiste_id = value; }
        }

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

        public DateTime Paiva1
        {
            get { return paiva1; }
            set { paiva1 = value; }
        }

        public DateTime Paiva2
        {
            get { return paiva2; }
            set { paiva2 = value; }
        }

        public int Alv
        {
            get { return alv; }
            set { alv = value; }
        }

        public double Palvelun_hinta
        {
            get { return palvelun_hinta; }
            set { palvelun_hinta = value; }
        }
    }
}
