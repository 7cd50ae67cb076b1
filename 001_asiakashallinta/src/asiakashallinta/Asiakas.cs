/*
 * Holds one customer record and converts it to and from a DataRow of the fixed "asiakkaat" schema
 * that tableTyyppi builds. It also implements the Tietotyyppi overrides for id, timestamp and
 * dependency remapping, where paivitaRiippuvuus swaps a matching employee or group id for another.
 * Besides storage, it validates form input into error text and builds a display string from
 * Settings and ReservationView's static lists. It also collects unpaid invoices and prints the
 * customer's upcoming reservations. Printing is split: TulostaVaraukset loads data into instance
 * fields and resets counters, then printDoc_PrintPage reads and advances that shared state once
 * per page.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Printing;
using Utils.MessageBoxExLib;
using log4net;


namespace asiakashallinta {
    public class Asiakas : Tietotyyppi {

        /// <summary>
        /// Used only in TulostaVaraukset, to log an exception before showing it in a dialog.
        /// </summary>
        private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(Asiakas));

        /// <summary>
        /// Resolves the column type from its type name with Type.GetType. A length of zero or less
        /// leaves MaxLength at its default, so the column has no length limit. With a null table,
        /// the column is created and returned without being added anywhere.
        /// </summary>
        private static DataColumn lisaaDataColumnTableen(string sarakkeen_nimi, String tietotyyppi, DataTable table, int pituus) {
            DataColumn c = new DataColumn();
            c.DataType = System.Type.GetType(tietotyyppi);
            c.ColumnName = sarakkeen_nimi;
            if (pituus > 0) {
                c.MaxLength = pituus;
            }
            if (table != null) {
                table.Columns.Add(c);
            }
            return c;
        }
        
        /// <summary>
        /// Builds a new, empty table on every call. The column names here must match the keys read
        /// in lueDataRow and written in annaDataRow, since a missing name makes those indexers
        /// throw. The lengths cap the strings stored in the text columns.
        /// </summary>
        public static DataTable tableTyyppi() {
            String INT_TYPE = "System.Int32";
            String STRING_TYPE = "System.String";
            String DATE_TYPE = "System.DateTime";

            DataTable t = new DataTable("asiakkaat");
            lisaaDataColumnTableen("etunimi", STRING_TYPE, t, 45);
            lisaaDataColumnTableen("sukunimi", STRING_TYPE, t, 45);
            lisaaDataColumnTableen("osoite", STRING_TYPE, t, 100);
            lisaaDataColumnTableen("lahiosoite", STRING_TYPE, t, 50);
            lisaaDataColumnTableen("postinumero", STRING_TYPE, t, 5);
            lisaaDataColumnTableen("postipaikka", STRING_TYPE, t, 20);
            lisaaDataColumnTableen("puhelinnumero", STRING_TYPE, t, 45);
            lisaaDataColumnTableen("syntymavuosi", INT_TYPE, t, -1);
            lisaaDataColumnTableen("asiakas_id", INT_TYPE, t, -1);
            lisaaDataColumnTableen("tyontekija_id", INT_TYPE, t, -1);
            lisaaDataColumnTableen("aikatunniste", DATE_TYPE, t, -1);
            lisaaDataColumnTableen("poistettu", INT_TYPE, t, -1);
            lisaaDataColumnTableen("sahkoposti", STRING_TYPE, t, 70);
            lisaaDataColumnTableen("teksti1", STRING_TYPE, t, 4096);
            lisaaDataColumnTableen("teksti2", STRING_TYPE, t, 4096);
            lisaaDataColumnTableen("teksti3", STRING_TYPE, t, 4096);
            lisaaDataColumnTableen("teksti4", STRING_TYPE, t, 4096);
            lisaaDataColumnTableen("teksti5", STRING_TYPE, t, 250);
            lisaaDataColumnTableen("teksti6", STRING_TYPE, t, 250);
            lisaaDataColumnTableen("teksti7", STRING_TYPE, t, 250);
            lisaaDataColumnTableen("teksti8", STRING_TYPE, t, 250);
            lisaaDataColumnTableen("teksti9", STRING_TYPE, t, 250);
            lisaaDataColumnTableen("teksti10", STRING_TYPE, t, 250);
            lisaaDataColumnTableen("teksti11", STRING_TYPE, t, 250);
            lisaaDataColumnTableen("teksti12", STRING_TYPE, t, 250);
            lisaaDataColumnTableen("isoteksti1", STRING_TYPE, t, 4096);
            lisaaDataColumnTableen("isoteksti2", STRING_TYPE, t, 4096);
            lisaaDataColumnTableen("isoteksti3", STRING_TYPE, t, 4096);
            lisaaDataColumnTableen("luku1", INT_TYPE, t, -1);
            lisaaDataColumnTableen("luku2", INT_TYPE, t, -1);
            lisaaDataColumnTableen("luku3", INT_TYPE, t, -1);
            lisaaDataColumnTableen("luku4", INT_TYPE, t, -1);
            lisaaDataColumnTableen("luku5", INT_TYPE, t, -1);
            lisaaDataColumnTableen("paiva1", DATE_TYPE, t, -1);
            lisaaDataColumnTableen("paiva2", DATE_TYPE, t, -1);
            lisaaDataColumnTableen("paiva3", DATE_TYPE, t, -1);
            
            // A single-column primary key on asiakas_id makes ids unique within one table, so
            // adding two rows with the same id to it fails.
            DataColumn[] pk = new DataColumn[1];
            pk[0] = t.Columns["asiakas_id"];
            t.PrimaryKey = pk;

            return t;
        }
        
        
     
        /// <summary>
        /// Instance access to the static schema; each call returns a separate new table.
        /// </summary>
        public DataTable annaDataTableTyyppi() {
            return tableTyyppi();
        }
       
        /// <summary>
        /// Linear scan returning the first customer whose Asiakas_id equals id, or null if none
        /// matches; a null list throws.
        /// </summary>
        public static Asiakas haeAsiakas(int id, List<Asiakas> lista) {
            foreach (Asiakas a in lista) {
                if (a.Asiakas_id == id) {
                    return a;
                }
            }
            return null;
        }

        /// <summary>
        /// Any exception from creating the DAO or from annaAsiakas is swallowed and turned into
        /// null, so a null result does not tell an error apart from what annaAsiakas itself
        /// returns.
        /// </summary>
        public static Asiakas haeLokaalista(int id) {
            try {
                CustomerDao ad = new CustomerDao();
                return ad.annaAsiakas(id);
            } catch (Exception) {
                return null;
            }
        }



        /// <summary>
        /// Name and address fields start as empty strings, so a new customer can be shown without
        /// null checks. The teksti, isoteksti and other reference fields start as null.
        /// </summary>
        private string etunimi = "";
        private string sukunimi = "";
        private string osoite = "";
        private string puhelinnumero = "";
        private string sahkoposti = "";
        private string lahiosoite = "";
        private string postinumero = "";
        private string postipaikka = "";
        
        /// <summary>
        /// The parameterless constructor sets this to -1; lueDataRow and asetaId overwrite it.
        /// </summary>
        private int asiakas_id;
        private int tyontekija_id;
        private int syntymavuosi;

        private int poistettu;
        private DateTime aikatunniste;

        private string teksti1;
        private string teksti2;
        private string teksti3;
        private string teksti4;
        private string teksti5;
        private string teksti6;
        private string teksti7;
        private string teksti8;
        private string teksti9;
        private string teksti10;
        private string teksti11;
        private string teksti12;

        private string isoteksti1;
        private string isoteksti2;
        private string isoteksti3;

        private int luku1;
        private int luku2;
        private int luku3;
        private int luku4;
        private int luku5;

        private DateTime paiva1;
        private DateTime paiva2;
        private DateTime paiva3;

        /// <summary>
        /// Switches ToString into a mode that may show Teksti5 and that appends the office ids
        /// found in ReservationView's visit and reservation lists.
        /// </summary>
        public bool naytaKaynnit = false;

        /// <summary>
        /// Raw birth-year text that validoi parses into syntymavuosi.
        /// </summary>
        private String syntymavuosi_text;
        /// <summary>
        /// Translated error messages, one per line; validoi only appends to this field, so text
        /// from earlier calls stays.
        /// </summary>
        private string virheet;
        public Boolean tietojaMuokattu = false;

        public Asiakas() {
            this.asiakas_id = -1;
        } 

        public Asiakas(DataRow row) {
            lueDataRow(row);
        }

        /// <summary>
        /// Every value passes through ToString before conversion. For text columns a DBNull
        /// therefore becomes an empty string. For the int and date columns the empty string makes
        /// Convert.ToInt32 or Convert.ToDateTime throw a FormatException, so those columns must
        /// hold values. Dates are parsed with the current culture.
        /// </summary>
        public override void lueDataRow(DataRow row) {
            etunimi = row["etunimi"].ToString();
            sukunimi = row["sukunimi"].ToString();
            osoite = row["osoite"].ToString();
            lahiosoite = row["lahiosoite"].ToString();
            postinumero = row["postinumero"].ToString();
            postipaikka = row["postipaikka"].ToString();
            puhelinnumero = row["puhelinnumero"].ToString();
            // A column value of 1980 goes through the string "1980" and back to 1980.
            this.syntymavuosi = Convert.ToInt32(row["syntymavuosi"].ToString());
            this.asiakas_id = Convert.ToInt32(row["asiakas_id"].ToString());
            this.tyontekija_id = Convert.ToInt32(row["tyontekija_id"].ToString());
            aikatunniste = Convert.ToDateTime(row["aikatunniste"].ToString());
            this.poistettu = Convert.ToInt32(row["poistettu"].ToString());
            this.sahkoposti = row["sahkoposti"].ToString();
            this.teksti1 = row["teksti1"].ToString();
            this.teksti2 = row["teksti2"].ToString();
            this.teksti3 = row["teksti3"].ToString();
            this.teksti4 = row["teksti4"].ToString();
            this.teksti5 = row["teksti5"].ToString();
            this.teksti6 = row["teksti6"].ToString();
            this.teksti7 = row["teksti7"].ToString();
            this.teksti8 = row["teksti8"].ToString();
            this.teksti9 = row["teksti9"].ToString();
            this.teksti10 = row["teksti10"].ToString();
            this.teksti11 = row["teksti11"].ToString();
            this.teksti12 = row["teksti12"].ToString();
            this.isoteksti1 = row["isoteksti1"].ToString();
            this.isoteksti2 = row["isoteksti2"].ToString();
            this.isoteksti3 = row["isoteksti3"].ToString();
            this.luku1 = Convert.ToInt32(row["luku1"].ToString());
            this.luku2 = Convert.ToInt32(row["luku2"].ToString());
            this.luku3 = Convert.ToInt32(row["luku3"].ToString());
            this.luku4 = Convert.ToInt32(row["luku4"].ToString());
            this.luku5 = Convert.ToInt32(row["luku5"].ToString());
            this.paiva1 = Convert.ToDateTime(row["paiva1"].ToString());
            this.paiva2 = Convert.ToDateTime(row["paiva2"].ToString());
            this.paiva3 = Convert.ToDateTime(row["paiva3"].ToString());
        }

        /// <summary>
        /// Uses a freshly built schema table. NewRow only creates a detached row, so the returned
        /// row belongs to no table's Rows collection.
        /// </summary>
        public override DataRow annaDataRow() {
            return annaDataRow(tableTyyppi());
        }

        /// <summary>
        /// The target table must contain every column named here, and the returned row is detached
        /// until the caller adds it. Dates are written as sortable strings of the form
        /// yyyy-MM-ddTHH:mm:ss, and the DateTime columns convert them back when the row is built.
        /// </summary>
        public override DataRow annaDataRow(DataTable taulu2) {
            DataRow row = taulu2.NewRow();
            row["etunimi"] = etunimi;
            row["sukunimi"] = sukunimi;
            row["osoite"] = osoite;
            row["lahiosoite"] = lahiosoite;
            row["postinumero"] = postinumero;
            row["postipaikka"] = postipaikka;
            row["puhelinnumero"] = puhelinnumero;
            row["syntymavuosi"] = syntymavuosi;
            row["asiakas_id"] = asiakas_id;
            row["tyontekija_id"] = tyontekija_id;
            row["aikatunniste"] = aikatunniste.ToString("s");
            row["poistettu"] = poistettu;
            row["sahkoposti"] = sahkoposti;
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
            row["isoteksti1"] = isoteksti1;
            row["isoteksti2"] = isoteksti2;
            row["isoteksti3"] = isoteksti3;
            row["luku1"] = luku1;
            row["luku2"] = luku2;
            row["luku3"] = luku3;
            row["luku4"] = luku4;
            row["luku5"] = luku5;
            row["paiva1"] = paiva1.ToString("s");
            row["paiva2"] = paiva2.ToString("s");
            row["paiva3"] = paiva3.ToString("s");
            return row;
        }


        /// <summary>
        /// The birth-year text is parsed only when it is non-blank, otherwise syntymavuosi keeps
        /// its value. int.Parse accepts surrounding spaces, so " 1980 " gives 1980, while "19x0"
        /// adds an error. All checks run, so several messages can be added in one call. The names
        /// are required only when Teksti6 is empty: a record with Teksti6 "C" and no names still
        /// passes.
        /// </summary>
        public bool validoi() {
            bool onkoValidi = true;

            try {
                if (syntymavuosi_text != null && syntymavuosi_text.Trim().Length > 0) {
                    syntymavuosi = int.Parse(syntymavuosi_text);
                }
            } catch (Exception) {
                virheet = virheet + Translator.Translate("Asiakas", "virheellinen_syntymavuosi") + "\n";
                onkoValidi = false;
            }
            if (Teksti6 == null || Teksti6.Length == 0) {
                if (etunimi == null || etunimi.Length == 0) {
                    virheet = virheet + Translator.Translate("Asiakas", "etunimi_puuttuu") + "\n";
                    onkoValidi = false;
                }
                if (sukunimi == null || sukunimi.Length == 0) {
                    virheet = virheet + Translator.Translate("Asiakas", "sukunimi_puuttuu") + "\n";
                    onkoValidi = false;
                }
            }

            return onkoValidi;
        }

        /// <summary>
        /// Returns null when validoi has not recorded any error on this instance.
        /// </summary>
        public string annaVirheIlmoitus() {
            return virheet;
        }

        /// <summary>
        /// The display text is built in this order: an optional Teksti5 prefix, the name in the
        /// order set by NameDisplayMode, then Teksti6. After that come deletion brackets and, with
        /// naytaKaynnit, the two office ids. Example: names "A" and "B", Teksti6 "C" and mode 2
        /// give "B, A: C", and with poistettu 1 this becomes "(B, A: C)".
        /// </summary>
        public override string ToString() {
            string palautus = "";

            // Teksti5 goes in front only in the older view; the block after Teksti6 appends it at
            // the end when Asiakaslomake_uusi_nakyma is set.
            if (naytaKaynnit && Teksti5 != null && Teksti5.Length > 0 && Settings.ShowHId && !Settings.Asiakaslomake_uusi_nakyma) {
                palautus = palautus + Teksti5 + ", ";
            }

            // Mode 0 gives "first last", mode 1 "last first", and any other value "last, first".
            if (Settings.NameDisplayMode == 0) {
                palautus = palautus + etunimi + " " + sukunimi;
            } else if (Settings.NameDisplayMode == 1) {
                palautus = palautus + sukunimi + " " + etunimi;

            } else {
                palautus = palautus + sukunimi + ", " + etunimi;

            }

            // When both names are empty, Teksti6 replaces the whole text, including a Teksti5
            // prefix added above. etunimi and sukunimi must be non-null here.
            if (teksti6 != null && teksti6.Length > 0) {

                if (etunimi.Length == 0 && sukunimi.Length == 0) {
                    palautus = teksti6;
                } else {
                    palautus = palautus + ": " + teksti6;
                }
            }

            if (naytaKaynnit && Teksti5 != null && Teksti5.Length > 0 && Settings.ShowHId && Settings.Asiakaslomake_uusi_nakyma) {
                palautus = palautus + ", " + Teksti5;
            }

            // Each static list is scanned for its first entry whose Varaus_id equals this
            // customer's id, and that entry's Toimipiste_id is taken. The value stays 0 when the
            // list is null or nothing matches.
            if (naytaKaynnit) {
                int kayntiToimipiste = 0;
                int varausToimipiste = 0;
                if (ReservationView.asiakkaan_kaynnit != null) {
                    foreach (LaskutettuVaraus v in ReservationView.asiakkaan_kaynnit) {
                        if (v.Varaus_id == this.Asiakas_id) {
                            kayntiToimipiste = v.Toimipiste_id;
                            break;
                        }
                    }
                }
                if (ReservationView.asiakkaan_varaukset != null) {
                    foreach (LaskutettuVaraus v in ReservationView.asiakkaan_varaukset) {
                        if (v.Varaus_id == this.Asiakas_id) {
                            varausToimipiste = v.Toimipiste_id;
                            break;
                        }
                    }
                }

                // poistettu 1 is always shown in parentheses. Value 2 is shown in square brackets
                // only when Settings.Poistettu_kaksi_suluissa is set; any other value is shown
                // plain.
                if (this.poistettu == 1) {
                    return "(" + palautus + ") (" + kayntiToimipiste + ", " + varausToimipiste + ")";                    
                } else if (this.poistettu == 2 && Settings.Poistettu_kaksi_suluissa) {
                    return "[" + palautus + "] (" + kayntiToimipiste + ", " + varausToimipiste + ")";
                    
                }

                return palautus + " (" + kayntiToimipiste + ", " + varausToimipiste + ")";
            }
            
            if (this.poistettu == 1) {
                return "(" + palautus + ")";
            
            } else if (this.poistettu == 2 && Settings.Poistettu_kaksi_suluissa) {
                return "[" + palautus + "]";
                
            }

            return palautus;
        }

        /// <summary>
        /// Loads every invoice, payment and billing transaction, then keeps the invoices with
        /// Poistettu 0 where this customer is either the customer or the payer and maksettuKokonaan
        /// reports them not fully paid. Any exception is swallowed, so the caller gets the invoices
        /// collected up to that point, possibly an empty list, and never null.
        /// </summary>
        public List<Lasku> onkoMaksamattomiaLaskuja() {
            List<Lasku> maksamattomat = new List<Lasku>();
            try {
                InvoiceRepository ldao = ServiceFactory.GetInvoiceRepository();
                IMaksusuoritusDAO mdao = ServiceFactory.annaMaksusuoritusDAO();
                IBillingTransactionService lpdao = ServiceFactory.GetBillingTransactionService();
                List<Lasku> kaikkiLaskut = ldao.annaKaikki();
                List<Maksusuoritus> kaikkiSuoritukset = mdao.annaKaikki();
                List<Laskutapahtuma> kaikkiTapahtumat = lpdao.annaKaikki();

                foreach (Lasku l in kaikkiLaskut) {
                    if (l.Poistettu != 0) {
                        continue;
                    }
                    if (l.Asiakas_id == this.Asiakas_id || l.Maksaja_id == this.Asiakas_id) {
                        if (!l.maksettuKokonaan(kaikkiSuoritukset, kaikkiTapahtumat)) {
                            maksamattomat.Add(l);
                        }
                    }
                }
            } catch (Exception) { }
            return maksamattomat;
        }
       
        public override DataTable annaTaulu() {
            return tableTyyppi();
        }
        public override int annaId() {
            return this.asiakas_id;
        }

        public override void asetaId(int uusiId) {
            this.asiakas_id = uusiId;
        }
        public override DateTime annaAikatunniste() {
            return this.aikatunniste;
        }
        public override void asetaAikatunniste(DateTime uusiAikatunniste) {
            this.aikatunniste = uusiAikatunniste;
        }
        /// <summary>
        /// Replaces a reference only when it equals lokaaliId. Tyontekija maps to Tyontekija_id and
        /// Asiakasryhma to Luku2; other types change nothing. Example: Tyontekija_id 5 with
        /// (Tyontekija, 5, 120) becomes 120, while Tyontekija_id 7 stays 7.
        /// </summary>
        public override void paivitaRiippuvuus(Type tyyppi, int lokaaliId, int nettiId) {
            if (tyyppi == typeof(Tyontekija) && this.Tyontekija_id == lokaaliId) {
                this.Tyontekija_id = nettiId;
            } else if (tyyppi == typeof(Asiakasryhma) && this.Luku2 == lokaaliId) {
                this.Luku2 = nettiId;
            
            }
        }
        /// <summary>
        /// Lists exactly the two types that paivitaRiippuvuus can remap.
        /// </summary>
        public override List<Type> annaRiippuvuudet() {
            List<Type> riippuvuudet = new List<Type>();
            riippuvuudet.Add(typeof(Tyontekija));
            riippuvuudet.Add(typeof(Asiakasryhma));
            return riippuvuudet;
        }
        /// <summary>
        /// True only when both Tyontekija_id and Luku2 are -1 or greater; a value such as -2 in
        /// either blocks it.
        /// </summary>
        public override bool onkoSynkronoitavissa() {
            return this.Tyontekija_id > -2 && this.Luku2 > -2;
        }

        public int Asiakas_id {
            get { return asiakas_id; }
            set { asiakas_id = value; }
        }

        public int Tyontekija_id {
            get { return tyontekija_id; }
            set { tyontekija_id = value; }
        }

        public string Etunimi {
            get { return etunimi; }
            set { etunimi = value; }
        }

        public string Sukunimi {
            get { return sukunimi; }
            set { sukunimi = value; }
        }

        /// <summary>
        /// If any of the street, postal code or town fields is non-empty, the getter composes them,
        /// so only a town "X" gives ",  X". Otherwise it returns the stored osoite. The setter
        /// writes only osoite, so reading the property right after setting it can return the
        /// composed form instead.
        /// </summary>
        public string Osoite {
            get {
                if ((lahiosoite != null && lahiosoite.Length > 0)
                 || (postinumero != null && postinumero.Length > 0)
                 || (postipaikka != null && postipaikka.Length > 0)) {
                    return lahiosoite + ", " + postinumero + " " + postipaikka;
                } else {
                    return osoite;
                }
            }
            set { osoite = value; }
        }

        public string Lahiosoite {
            get { return lahiosoite; }
            set { lahiosoite = value; }
        }

        public string Postinumero {
            get { return postinumero; }
            set { postinumero = value; }
        }

        public string Postipaikka {
            get { return postipaikka; }
            set { postipaikka = value; }
        }

        public string Sahkoposti {
            get { return sahkoposti; }
            set { sahkoposti = value; }
        }

        public string Puhelinnumero {
            get { return puhelinnumero; }
            set { puhelinnumero = value; }
        }

        public int Syntymavuosi {
            get { return syntymavuosi; }
            set { syntymavuosi = value; }
        }

        public int Poistettu {
            get { return poistettu; }
            set { poistettu = value; }
        }

        public DateTime Aikatunniste {
            get { return aikatunniste; }
            set { aikatunniste = value; }
        }

        /// <summary>
        /// Only validoi reads this text; Syntymavuosi keeps its old value until validoi parses the
        /// text successfully.
        /// </summary>
        public String Syntymavuosi_text {
            get { return syntymavuosi_text; }
            set { syntymavuosi_text = value; }
        }

        public string Teksti1 {
            get { return teksti1; }
            set { teksti1 = value; }
        }

        public string Teksti2 {
            get { return teksti2; }
            set { teksti2 = value; }
        }

        public string Teksti3 {
            get { return teksti3; }
            set { teksti3 = value; }
        }

        public string Teksti4 {
            get { return teksti4; }
            set { teksti4 = value; }
        }

        public string Teksti5 {
            get { return teksti5; }
            set { teksti5 = value; }
        }

        public string Teksti6 {
            get { return teksti6; }
            set { teksti6 = value; }
        }

        public string Teksti7 {
            get { return teksti7; }
            set { teksti7 = value; }
        }

        public string Teksti8 {
            get { return teksti8; }
            set { teksti8 = value; }
        }

        public string Teksti9 {
            get { return teksti9; }
            set { teksti9 = value; }
        }

        public string Teksti10 {
            get { return teksti10; }
            set { teksti10 = value; }
        }

        public string Teksti11 {
            get { return teksti11; }
            set { teksti11 = value; }
        }

        public string Teksti12 {
            get { return teksti12; }
            set { teksti12 = value; }
        }

        public string Isoteksti1 {
            get { return isoteksti1; }
            set { isoteksti1 = value; }
        }

        public string Isoteksti2 {
            get { return isoteksti2; }
            set { isoteksti2 = value; }
        }

        public string Isoteksti3 {
            get { return isoteksti3; }
            set { isoteksti3 = value; }
        }

        public int Luku1 {
            get { return luku1; }
            set { luku1 = value; }
        }

        public int Luku2 {
            get { return luku2; }
            set { luku2 = value; }
        }

        public int Luku3 {
            get { return luku3; }
            set { luku3 = value; }
        }

        public int Luku4 {
            get { return luku4; }
            set { luku4 = value; }
        }

        public int Luku5 {
            get { return luku5; }
            set { luku5 = value; }
        }

        public DateTime Paiva1 {
            get { return paiva1; }
            set { paiva1 = value; }
        }

        public DateTime Paiva2 {
            get { return paiva2; }
            set { paiva2 = value; }
        }

        public DateTime Paiva3 {
            get { return paiva3; }
            set { paiva3 = value; }
        }

        
        /// <summary>
        /// Print state shared between TulostaVaraukset and printDoc_PrintPage: the reservations to
        /// print, the lookup lists for offices, services and employees, and counters that carry
        /// progress from one PrintPage call to the next.
        /// </summary>
        private List<Varaus> tulostettavat = new List<Varaus>();
        private List<Toimipiste> toimipisteet;
        private List<Palvelu> palvelut;
        private List<Tyontekija> tekijat;
      
        /// <summary>
        /// Eight blocks per page, so 20 reservations need Math.Ceiling(20 / 8.0) = 3 pages.
        /// </summary>
        private int varauksiaPerSivu = 8;
        private int tulostettujaYhteensa;
        private int tulostettujaSivulle;
        private int sivujaYhteensa;
        private int nykyinenSivu;

        /// <summary>
        /// Searches with a single empty search word from now to one year ahead, then keeps this
        /// customer's reservations whose Poistettu is not 1. Any load error is logged and shown in
        /// a dialog, and nothing is printed. Having no reservations shows a message instead.
        /// Counters are reset and printing starts only when the print dialog returns OK.
        /// </summary>
        public void TulostaVaraukset() {
            try {
                tulostettavat.Clear();
                ReservationRepository mysqldao = ServiceFactory.GetReservationRepository();

                String[] hakusanat = new String[1];
                hakusanat[0] = "";
                
                List<Varaus> varaukset = mysqldao.haeSanalla(hakusanat, DateTime.Now, DateTime.Now.AddYears(1), false, false, null);
                foreach (Varaus v in varaukset) {
                    if (v.Poistettu != 1) {
                        if (v.Asiakas_id == this.Asiakas_id) {
                            tulostettavat.Add(v);
                        }
                    }
                }
               
                IToimipisteDAO tdao = ServiceFactory.GetToimipisteDAO();
                PalveluServiceBase pdao = ServiceFactory.annaPalveluDAO();
                EmployeeRepository tydao = ServiceFactory.GetEmployeeRepository();
                toimipisteet = tdao.annaKaikki();
                palvelut = pdao.annaKaikki();
                tekijat = tydao.annaKaikki();
                
                
            } catch (Exception exp) {
                log.Error(exp.ToString());
                Huomiolomake h = new Huomiolomake(exp);
                h.ShowDialog();
                return;
            }

            if (tulostettavat.Count == 0) {
                MessageBoxEx msg = ServiceFactory.CreateMessageBox();
                msg.Caption = Translator.Translate("Asiakas", "ei_varauksia_otsikko");
                msg.Text = Translator.Translate("Asiakas", "ei_varauksia");
                msg.Show();
                return;
            }
            
            PrintDocument doc = new PrintDocument();
            // The handler is an instance method, so every page reads this object's fields filled
            // above.
            doc.PrintPage += new PrintPageEventHandler(printDoc_PrintPage);
            doc.DocumentName = "Varaukset";

            PrintDialog diag = new PrintDialog();
            diag.Document = doc;
            if (diag.ShowDialog() == DialogResult.OK) {
                // The counters must be set before doc.Print starts raising PrintPage, because the
                // handler reads them on its first call.
                tulostettujaYhteensa = 0;
                nykyinenSivu = 1;
                sivujaYhteensa = (int)Math.Ceiling((double)tulostettavat.Count / (double)varauksiaPerSivu);
                doc.Print();
            }

        }
        public void printDoc_PrintPage(Object sender, PrintPageEventArgs e) {

            Graphics img = e.Graphics;
            AppUtilities.asetaTulostusyksikko(img);
            int rivinKorkeus = 80;
            int valimatka = 20;
            Font otsikkofontti = new Font("Arial", 8, FontStyle.Bold);
            Font tiedonfontti = new Font("Arial", 12);
            Font tietofontti = new Font("Arial", 12);
            Pen penS = new Pen(Color.Black, 1);

            img.DrawString(Translator.Translate("Hakulomake", "tulostus_otsikko"), otsikkofontti, Brushes.Black, 20, 20);
            img.DrawString(Translator.Translate("Hakulomake", "tulostus_sivu") + nykyinenSivu + " / " + sivujaYhteensa, otsikkofontti, Brushes.Black, e.PageBounds.Width - 80, 20);
            img.DrawLine(penS, 10, 40, e.PageBounds.Width - 10, 40);

            // The number is advanced after the header has drawn the current one, so the next page
            // shows the following number.
            this.nykyinenSivu++;
            this.tulostettujaSivulle = 0;
            while (tulostettujaYhteensa < tulostettavat.Count && tulostettujaSivulle < varauksiaPerSivu) {
                Varaus v = tulostettavat[tulostettujaYhteensa];

                Palvelu pal = null;
                Toimipiste toimi = null;
                Tyontekija ty = null;

                // The lookups are linear; a reference with no match leaves that value column blank
                // rather than failing.
                foreach (Palvelu pTest in palvelut) {
                    if (pTest.Palvelu_id == v.Palvelu_id) {
                        pal = pTest;
                        break;
                    }
                }

                foreach (Toimipiste tTest in toimipisteet) {
                    if (tTest.Toimipiste_id == v.Toimipiste_id) {
                        toimi = tTest;
                        break;
                    }
                }

                foreach (Tyontekija tyTest in tekijat) {
                    if (tyTest.Tyontekija_id == v.Tyontekija_id) {
                        ty = tyTest;
                        break;
                    }
                }

                String aika;

                // A reservation within one day shows the date once, as "ddd dd.MM.yyyy HH:mm -
                // HH:mm"; otherwise both ends show a full date.
                if (v.Aika_alkaa.Date == v.Aika_paattyy.Date) {
                    aika = v.Aika_alkaa.ToString("ddd dd.MM.yyyy HH:mm") + " - " + v.Aika_paattyy.ToString("HH:mm");
                } else {
                    aika = v.Aika_alkaa.ToString("ddd dd.MM.yyyy HH:mm") + " - " + v.Aika_paattyy.ToString("ddd dd.MM.yyyy HH:mm");
                }

                img.DrawString(Translator.Translate("Hakulomake", "tulostus_paiva"), tiedonfontti, Brushes.Black, 40, rivinKorkeus);
                img.DrawString(aika, tietofontti, Brushes.Black, 200, rivinKorkeus);

                rivinKorkeus += valimatka;

                img.DrawString(Translator.Translate("Hakulomake", "tulostus_asiakas"), tiedonfontti, Brushes.Black, 40, rivinKorkeus);
                // Uses this customer's ToString, so naytaKaynnit and the Settings flags change
                // what is printed here.
                img.DrawString(this.ToString(), tietofontti, Brushes.Black, 200, rivinKorkeus);

                rivinKorkeus += valimatka;

                img.DrawString(Translator.Translate("Hakulomake", "tulostus_tyontekija"), tiedonfontti, Brushes.Black, 40, rivinKorkeus);

                if (ty != null) {
                    img.DrawString(ty.ToString(), tietofontti, Brushes.Black, 200, rivinKorkeus);
                }

                rivinKorkeus += valimatka;

                img.DrawString(Translator.Translate("Hakulomake", "tulostus_toimipiste"), tiedonfontti, Brushes.Black, 40, rivinKorkeus);

                if (toimi != null) {
                    img.DrawString(toimi.ToString() + ", " + toimi.Osoite, tietofontti, Brushes.Black, 200, rivinKorkeus);
                }

                rivinKorkeus += valimatka;

                img.DrawString(Translator.Translate("Hakulomake", "tulostus_palvelu"), tiedonfontti, Brushes.Black, 40, rivinKorkeus);

                if (pal != null) {
                    img.DrawString(pal.ToString(), tietofontti, Brushes.Black, 200, rivinKorkeus);
                }

                rivinKorkeus += valimatka;
                rivinKorkeus += valimatka;

                tulostettujaYhteensa++;
                tulostettujaSivulle++;
            }

            // HasMorePages true makes PrintDocument call this handler again for the next page;
            // false ends the job once every reservation has been drawn.
            if (tulostettujaYhteensa == tulostettavat.Count) {
                e.HasMorePages = false;
            } else {
                e.HasMorePages = true;
            }
        }


    }

} // namespace
