/*
 * Arvio holds one record (reference ids, timestamps, sixteen text fields, two large text fields,
 * three numbers and two dates) and converts it to and from a DataRow whose columns are defined by
 * tableTyyppi. lueDataRow fills the fields from a row, and annaDataRow writes them into a new row
 * of a given table, or of a fresh table from tableTyyppi, with dates stored as "s" format strings.
 * The Tietotyyppi overrides expose the id and aikatunniste, list the three referenced types, and
 * let a caller swap a referenced id through paivitaRiippuvuus. onkoSynkronoitavissa gates on those
 * same three ids. The static haeArviot filters a list by asiakas_id and resets tila, and
 * sisaltaaLisatietoa reports whether any of a chosen set of extra fields holds data.
 */
using System;
using System.Collections.Generic;
using MySql.Data.MySqlClient;
using System.Data.SQLite;
using System.Data;
using log4net;

namespace asiakashallinta
{
    public class Arvio : Tietotyyppi
    {
        /// <summary>
        /// Leaves ids, numbers, paiva1 and paiva2 at their defaults (0 and DateTime.MinValue),
        /// while the field initializers set paivamaara to the current time and every text field to
        /// an empty string.
        /// </summary>
        public Arvio()
        {
        }
        /// <summary>
        /// The row must carry every column named in tableTyyppi, since lueDataRow reads each one by
        /// name and a missing column throws ArgumentException.
        /// </summary>
        public Arvio(DataRow row)
        {
            lueDataRow(row);
        }
        /// <summary>
        /// Integers go through ToString and then Convert.ToInt32, so a DBNull cell becomes an empty
        /// string and throws FormatException. Text cells turn DBNull into an empty string instead,
        /// so text fields never become null here.
        /// </summary>
        public override void lueDataRow(DataRow row)
        {
            arvio_id = Convert.ToInt32(row["arvio_id"].ToString());

  

            asiakas_id = Convert.ToInt32(row["asiakas_id"].ToString());
            // Dates are passed to Convert.ToDateTime as objects, so a DateTime cell converts
            // directly, while a DBNull cell throws InvalidCastException.
            paivamaara = Convert.ToDateTime(row["paivamaara"]);
            poistettu = Convert.ToInt32(row["poistettu"].ToString());
            aikatunniste = Convert.ToDateTime(row["aikatunniste"]);
            tyontekija_id = Convert.ToInt32(row["tyontekija_id"].ToString());
            asiakasryhma_id = Convert.ToInt32(row["asiakasryhma_id"].ToString());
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
            paiva1 = Convert.ToDateTime(row["paiva1"]);
            paiva2 = Convert.ToDateTime(row["paiva2"]);

        }
        /// <summary>
        /// Builds an empty table named "arviot" whose column names must match the names used in
        /// lueDataRow and annaDataRow. The fourth CreateColumn argument is -1 for int and DateTime
        /// columns, 32767 for teksti1 to teksti6, 250 for teksti7 to teksti16 and 4096 for both
        /// isoteksti columns.
        /// </summary>
        public static DataTable tableTyyppi()
        {
            string intti = "System.Int32";
            string stringi = "System.String";
            string date = "System.DateTime";
            DataTable taulu = new DataTable("arviot");
            AppUtilities.CreateColumn("arvio_id", intti, taulu, -1);
            AppUtilities.CreateColumn("asiakas_id", intti, taulu, -1);
            AppUtilities.CreateColumn("paivamaara", date, taulu, -1);
            AppUtilities.CreateColumn("poistettu", intti, taulu, -1);
            AppUtilities.CreateColumn("aikatunniste", date, taulu, -1);
            AppUtilities.CreateColumn("tyontekija_id", intti, taulu, -1);
            AppUtilities.CreateColumn("asiakasryhma_id", intti, taulu, -1);
            AppUtilities.CreateColumn("teksti1", stringi, taulu, 32767);
            AppUtilities.CreateColumn("teksti2", stringi, taulu, 32767);
            AppUtilities.CreateColumn("teksti3", stringi, taulu, 32767);
            AppUtilities.CreateColumn("teksti4", stringi, taulu, 32767);
            AppUtilities.CreateColumn("teksti5", stringi, taulu, 32767);
            AppUtilities.CreateColumn("teksti6", stringi, taulu, 32767);
            AppUtilities.CreateColumn("teksti7", stringi, taulu, 250);
            AppUtilities.CreateColumn("teksti8", stringi, taulu, 250);
            AppUtilities.CreateColumn("teksti9", stringi, taulu, 250);
            AppUtilities.CreateColumn("teksti10", stringi, taulu, 250);
            AppUtilities.CreateColumn("teksti11", stringi, taulu, 250);
            AppUtilities.CreateColumn("teksti12", stringi, taulu, 250);
            AppUtilities.CreateColumn("teksti13", stringi, taulu, 250);
            AppUtilities.CreateColumn("teksti14", stringi, taulu, 250);
            AppUtilities.CreateColumn("teksti15", stringi, taulu, 250);
            AppUtilities.CreateColumn("teksti16", stringi, taulu, 250);
            AppUtilities.CreateColumn("isoteksti1", stringi, taulu, 4096);
            AppUtilities.CreateColumn("isoteksti2", stringi, taulu, 4096);
            AppUtilities.CreateColumn("luku1", intti, taulu, -1);
            AppUtilities.CreateColumn("luku2", intti, taulu, -1);
            AppUtilities.CreateColumn("luku3", intti, taulu, -1);
            AppUtilities.CreateColumn("paiva1", date, taulu, -1);
            AppUtilities.CreateColumn("paiva2", date, taulu, -1);

            // With arvio_id as the single primary key, adding two rows with the same arvio_id to
            // one table throws ConstraintException, and Rows.Find can locate a row by that id.
            DataColumn[] avaimet = new DataColumn[1];
            avaimet[0] = taulu.Columns["arvio_id"];
            taulu.PrimaryKey = avaimet;
            return taulu;
        }
        /// <summary>
        /// Builds a new schema table on every call and returns a row that is created from it but
        /// never added to it.
        /// </summary>
        public override DataRow annaDataRow() //hakee kaikki tietotyypin tiedot datarowksi (sqlite,serveri)
        {
            return annaDataRow(tableTyyppi()); 
            
        }

        /// <summary>
        /// NewRow only creates a detached row with the table's schema, so the caller must still add
        /// it to taulu.Rows. The table must have every column written below, otherwise
        /// ArgumentException is thrown.
        /// </summary>
        public override DataRow annaDataRow(DataTable taulu)
        {
            DataRow row = taulu.NewRow();
            row["arvio_id"] = arvio_id;
            row["asiakas_id"] = asiakas_id;
            // The "s" format is yyyy-MM-ddTHH:mm:ss, which the DateTime column parses back.
            // Milliseconds are dropped, so a value of 12:00:00.750 comes back as 12:00:00.
            row["paivamaara"] = paivamaara.ToString("s");
            row["poistettu"] = poistettu;
            // aikatunniste also loses its fraction of a second here, so comparing it with the
            // in-memory value after a round trip can show a difference below one second.
            row["aikatunniste"] = aikatunniste.ToString("s");
            row["tyontekija_id"] = tyontekija_id;
            row["asiakasryhma_id"] = asiakasryhma_id;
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
        /// <summary>
        /// Returns a new, empty table each time rather than a shared one.
        /// </summary>
        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }
        public override int annaId()
        {
            return arvio_id;
        }
        /// <summary>
        /// Only the field changes. A row produced earlier by annaDataRow keeps the old id.
        /// </summary>
        public override void asetaId(int uusiId)
        {
            this.arvio_id = uusiId;
        }
        public override DateTime annaAikatunniste()
        {
            return aikatunniste;
        }
        public override void asetaAikatunniste(DateTime uusiAikatunniste)
        {
            this.aikatunniste = uusiAikatunniste;
        }
        /// <summary>
        /// The checks run in the order Asiakas, Tyontekija, Asiakasryhma, and each one returns on a
        /// match, so at most one id changes per call. Example: tyyppi typeof(Asiakas), Asiakas_id
        /// 5, lokaaliId 5 and nettiId 120 set Asiakas_id to 120. Any other type, or an id that
        /// differs from lokaaliId, leaves all fields unchanged.
        /// </summary>
        public override void paivitaRiippuvuus(Type tyyppi, int lokaaliId, int nettiId)
        {
            if(tyyppi == typeof(Asiakas) && this.Asiakas_id == lokaaliId)
            {
                this.Asiakas_id = nettiId;
                return;
            }
            if (tyyppi == typeof(Tyontekija) && this.Tyontekija_id == lokaaliId)
            {
                this.Tyontekija_id = nettiId;
                return;
            }
            if (tyyppi == typeof(Asiakasryhma) && this.Asiakasryhma_id == lokaaliId)
            {
                this.Asiakasryhma_id = nettiId;
                return;
            }
        }
        /// <summary>
        /// A new list is built on each call, in the same order that paivitaRiippuvuus checks the
        /// types.
        /// </summary>
        public override List<Type> annaRiippuvuudet() //Arvio-luokasta löytyy siis Asiakas, Tyontekija, Asiakasryhma
        {
            List<Type> lista = new List<Type>();
            lista.Add(typeof(Asiakas));
            lista.Add(typeof(Tyontekija));
            lista.Add(typeof(Asiakasryhma));
            return lista;
        }
        public override bool onkoSynkronoitavissa()
        {

            // All three reference ids must be -1 or greater. For example, Asiakas_id -1 passes,
            // but -2 on any one of them returns false.
            if (this.Asiakas_id > -2 && this.Tyontekija_id > -2 && this.Asiakasryhma_id > -2)
            {
                return true;
            }
            return false;

        }

        /// <summary>
        /// The properties below only read or write their backing fields, with no validation or
        /// conversion.
        /// </summary>
        public int Arvio_id
        {
            get
            {
                return arvio_id;
            }
            set
            {
                arvio_id = value;
            }
        }

        public int Asiakas_id
        {
            get
            {
                return asiakas_id;
            }
            set
            {
                asiakas_id = value;
            }
        }

        public DateTime Paivamaara
        {
            get
            {
                return paivamaara;
            }
            set
            {
                paivamaara = value;
            }
        }

        public int Poistettu
        {
            get
            {
                return poistettu;
            }
            set
            {
                poistettu = value;
            }
        }

        public DateTime Aikatunniste
        {
            get
            {
                return aikatunniste;
            }
            set
            {
                aikatunniste = value;
            }
        }

        public int Tyontekija_id
        {
            get
            {
                return tyontekija_id;
            }
            set
            {
                tyontekija_id = value;
            }
        }

        public int Asiakasryhma_id
        {
            get
            {
                return asiakasryhma_id;
            }
            set
            {
                asiakasryhma_id = value;
            }
        }

        public string Teksti1
        {
            get
            {
                return teksti1;
            }
            set
            {
                teksti1 = value;
            }
        }

        public string Teksti2
        {
            get
            {
                return teksti2;
            }
            set
            {
                teksti2 = value;
            }
        }

        public string Teksti3
        {
            get
            {
                return teksti3;
            }
            set
            {
                teksti3 = value;
            }
        }

        public string Teksti4
        {
            get
            {
                return teksti4;
            }
            set
            {
                teksti4 = value;
            }
        }

        public string Teksti5
        {
            get
            {
                return teksti5;
            }
            set
            {
                teksti5 = value;
            }
        }

        public string Teksti6
        {
            get
            {
                return teksti6;
            }
            set
            {
                teksti6 = value;
            }
        }

        public string Teksti7
        {
            get
            {
                return teksti7;
            }
            set
            {
                teksti7 = value;
            }
        }

        public string Teksti8
        {
            get
            {
                return teksti8;
            }
            set
            {
                teksti8 = value;
            }
        }

        public string Teksti9
        {
            get
            {
                return teksti9;
            }
            set
            {
                teksti9 = value;
            }
        }

        public string Teksti10
        {
            get
            {
                return teksti10;
            }
            set
            {
                teksti10 = value;
            }
        }

        public string Teksti11
        {
            get
            {
                return teksti11;
            }
            set
            {
                teksti11 = value;
            }
        }

        public string Teksti12
        {
            get
            {
                return teksti12;
            }
            set
            {
                teksti12 = value;
            }
        }

        public string Teksti13
        {
            get
            {
                return teksti13;
            }
            set
            {
                teksti13 = value;
            }
        }

        public string Teksti14
        {
            get
            {
                return teksti14;
            }
            set
            {
                teksti14 = value;
            }
        }

        public string Teksti15
        {
            get
            {
                return teksti15;
            }
            set
            {
                teksti15 = value;
            }
        }

        public string Teksti16
        {
            get
            {
                return teksti16;
            }
            set
            {
                teksti16 = value;
            }
        }

        public string Isoteksti1
        {
            get
            {
                return isoteksti1;
            }
            set
            {
                isoteksti1 = value;
            }
        }

        public string Isoteksti2
        {
            get
            {
                return isoteksti2;
            }
            set
            {
                isoteksti2 = value;
            }
        }

        public int Luku1
        {
            get
            {
                return luku1;
            }
            set
            {
                luku1 = value;
            }
        }

        public int Luku2
        {
            get
            {
                return luku2;
            }
            set
            {
                luku2 = value;
            }
        }

        public int Luku3
        {
            get
            {
                return luku3;
            }
            set
            {
                luku3 = value;
            }
        }

        public DateTime Paiva1
        {
            get
            {
                return paiva1;
            }
            set
            {
                paiva1 = value;
            }
        }

        public DateTime Paiva2
        {
            get
            {
                return paiva2;
            }
            set
            {
                paiva2 = value;
            }
        }

        /// <summary>
        /// tila has no column in tableTyyppi, so it is neither written by annaDataRow nor read by
        /// lueDataRow and exists only in memory.
        /// </summary>
        public int Tila
        {
            get
            {
                return tila;
            }
            set
            {
                tila = value;
            }
        }
        /// <summary>
        /// The returned list holds the same objects as lista, so setting Tila to 0 also changes
        /// them in the caller's list. An empty list comes back when nothing matches, and a null
        /// lista throws NullReferenceException in the foreach.
        /// </summary>
        public static List<Arvio> haeArviot(List<Arvio> lista, int asiakas_id) //Palauttaa asiakkaan arviot ja nollaa niiden tilan.
        {
            List<Arvio> palaute = new List<Arvio>();
            foreach (Arvio x in lista)
            {
                if (x.Asiakas_id == asiakas_id)
                {
                    x.Tila = 0;
                    palaute.Add(x);
                }
            }
            return palaute;
        }
        /// <summary>
        /// Returns true as soon as any of teksti5 to teksti15, isoteksti1 or isoteksti2 is
        /// non-empty, or any of luku1 to luku3 is non-zero. No other field is examined. Each text
        /// field it reads must be non-null, because Length is called on it directly, and the
        /// property setters accept null.
        /// </summary>
        public bool sisaltaaLisatietoa()
        {
            if (teksti5.Length>0 || teksti6.Length>0 || teksti7.Length>0 || teksti8.Length>0 || teksti9.Length>0 || teksti10.Length>0 ||
                teksti11.Length>0 || teksti12.Length>0 || teksti13.Length>0 || teksti14.Length>0 || teksti15.Length>0 ||
                isoteksti1.Length>0 || isoteksti2.Length>0 ||
                luku1!=0 || luku2!=0 || luku3!=0) {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Backing fields, kept in the same order used by lueDataRow and annaDataRow.
        /// </summary>
        int arvio_id;
        int asiakas_id;
        int poistettu;
        DateTime aikatunniste;
        int tyontekija_id;
        int asiakasryhma_id;
        int luku1;
        int luku2;
        int luku3;
        DateTime paiva1;
        DateTime paiva2;
        int tila;
        /// <summary>
        /// Initialized when the object is created, so a new Arvio carries the creation time until
        /// lueDataRow or the setter replaces it.
        /// </summary>
        DateTime paivamaara = DateTime.Now;
        /// <summary>
        /// Empty-string defaults let annaDataRow and sisaltaaLisatietoa work on a freshly
        /// constructed instance without null checks.
        /// </summary>
        string teksti1="", teksti2="", teksti3="", teksti4="", teksti5="", teksti6="", teksti7="", teksti8="", teksti9="", teksti10="", teksti11="", teksti12="", teksti13="", teksti14="", teksti15="", teksti16="";
        string isoteksti1="";
        string isoteksti2="";
    }
}
