/*
 * Holds one referral, with optional payment-commitment data, and converts it to and from a DataRow
 * of the "lahetteet" table built by tableTyyppi. lueDataRow, annaDataRow and tableTyyppi use the
 * same column names and must change together. The record refers to a customer, a doctor and a
 * payer by id. paivitaRiippuvuus rewrites those ids from lokaaliId to nettiId when an Asiakas or
 * Laakari id changes, and annaRiippuvuudet lists those two types. onkoSynkronoitavissa reports
 * whether all three ids are above -2. ToString formats the date and looks up the doctor's name
 * through DoctorService2.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace asiakashallinta
{
    // Lähetteen kaikki tiedot. Maksusitoumustiedot ovat mukana vain, jos kyseinen lähete edustaa maksusitoumusta.
    public class Lahete : Tietotyyppi
    {
        private int lahete_id; // (Lähetteen ID-koodi.)
        private int asiakas_id; // (ID-koodi lähetteen asiakkaasta.)
        private int laakari_id; // (ID-koodi lähetteen laatineesta lääkäristä.)
        private int maksaja_id; // (ID-koodi asiakkaasta, joka lähetteellä ilmoitettu itse maksavaksi. Sama kuin asiakkaan ID-koodi, jos itse maksava ei ole erikseen ilmoitettu.)
        private int maksusitoumus; // (Arvo tosi, jos kyseinen lähete on maksusitoumus.)
        private DateTime paivamaara; // (Päiväys lähetteessä.)
        private DateTime maksu_paiva; // (Päiväys maksusitoumuksessa.)
        private DateTime maksu_alku; // (Voimaantulon päivämäärä.)
        private DateTime maksu_loppu; // (Viimeinen voimassaolopäivä.)
        private string tavoite; // (Määrätyn hoidon tavoitteet.)
        private string vasta_aiheet; // (Määrätyn hoidon vasta-aiheet.)
        private string vakuutus_nro; // (Maksusitoumuksen vakuutusnumero.)
        private string vahinko_nro; // (Maksusitoumuksen vahinkonumero.)
        private double hinta_yhteensa; // (Maksusitoumuksen hinta yhteensä.)
        private double omavastuu; // (Vakuutusyhtiön hyväksymän rahallisen korvauksen ylittävän osan maksullisuus.)
        private string diagnoosit = ""; // (Diagnoosit pilkulla eriteltyinä.)
        private string toimenpiteet = ""; // (Määrätyt toimenpiteet.)
        private int kaynti_maara; // (Maksusitoumuksessa määrätty kerta tai kertojen lukumäärä.)
        private DateTime aikatunniste; // (Aika, jolloin lähete on lisätty tietokantaan.)
        private int poistettu; // (Arvo tosi, jos kyseinen lähete on piilotettu.)
        /// <summary>
        /// Generic int fields exposed as Number1 to Number3; their fields and columns keep the
        /// names luku1 to luku3.
        /// </summary>
        private int luku1, luku2, luku3;
        private string teksti1 = "", teksti2 = "", teksti3 = "", teksti4 = "", teksti5 = "", teksti6 = "";
        /// <summary>
        /// Default to construction time, whereas paivamaara, the maksu dates and aikatunniste start
        /// at DateTime.MinValue.
        /// </summary>
        private DateTime paiva1 = DateTime.Now, paiva2 = DateTime.Now;

        /// <summary>
        /// Leaves tavoite, vasta_aiheet, vakuutus_nro and vahinko_nro null; diagnoosit,
        /// toimenpiteet and the teksti fields start as empty strings.
        /// </summary>
        public Lahete() { }
        public Lahete(DataRow row)
        {
            // Throws if row lacks any column read by lueDataRow, or if it holds an empty or
            // unparsable value in a number or date column.
            lueDataRow(row);
        }

        // Lukee data rivin tiedot muuttujiin. Nämä tiedot vastaavat data rivin jäseniä
        // samalla nimellä.
        public override void lueDataRow(DataRow row)
        {
            // Each integer passes through ToString first, so a DBNull cell becomes "" and
            // Convert.ToInt32 throws FormatException.
            this.lahete_id = Convert.ToInt32(row["lahete_id"].ToString());
            this.asiakas_id = Convert.ToInt32(row["asiakas_id"].ToString());
            this.laakari_id = Convert.ToInt32(row["laakari_id"].ToString());
            this.maksaja_id = Convert.ToInt32(row["maksaja_id"].ToString());
            this.diagnoosit = row["diagnoosit"].ToString();
            this.toimenpiteet = row["toimenpiteet"].ToString();
            // A DateTime cell is used as is, a string cell is parsed with the current culture, and
            // DBNull throws InvalidCastException.
            this.paivamaara = Convert.ToDateTime(row["paivamaara"]);
            this.tavoite = row["tavoite"].ToString();
            this.vasta_aiheet = row["vasta_aiheet"].ToString();
            // Read as a plain int flag; annaDataRow writes it back unchanged, and no field here is
            // cleared or checked based on it.
            this.maksusitoumus = Convert.ToInt32(row["maksusitoumus"].ToString());
            this.maksu_paiva = Convert.ToDateTime(row["maksu_paiva"]);
            this.maksu_alku = Convert.ToDateTime(row["maksu_alku"]);
            this.maksu_loppu = Convert.ToDateTime(row["maksu_loppu"]);
            this.vakuutus_nro = row["vakuutus_nro"].ToString();
            this.vahinko_nro = row["vahinko_nro"].ToString();
            // The double is turned into text and parsed back in the same current culture, so a
            // value such as 12.5 survives even where it is shown as "12,5".
            this.hinta_yhteensa = Convert.ToDouble(row["hinta_yhteensa"].ToString());
            this.omavastuu = Convert.ToDouble(row["omavastuu"].ToString());
            this.kaynti_maara = Convert.ToInt32(row["kaynti_maara"].ToString());
            this.aikatunniste = Convert.ToDateTime(row["aikatunniste"]);
            this.poistettu = Convert.ToInt32(row["poistettu"].ToString());

            this.teksti1 = row["teksti1"].ToString();
            this.teksti2 = row["teksti2"].ToString();
            this.teksti3 = row["teksti3"].ToString();
            this.teksti4 = row["teksti4"].ToString();
            this.teksti5 = row["teksti5"].ToString();
            this.teksti6 = row["teksti6"].ToString();
            this.luku1 = Convert.ToInt32(row["luku1"].ToString());
            this.luku2 = Convert.ToInt32(row["luku2"].ToString());
            this.luku3 = Convert.ToInt32(row["luku3"].ToString());
            this.paiva1 = Convert.ToDateTime(row["paiva1"]);
            this.paiva2 = Convert.ToDateTime(row["paiva2"]);
        }

        /// <summary>
        /// Returns a new list of the referrals in lista whose Asiakas_id equals a_id, in their
        /// original order, and leaves lista unchanged. With no match the result is empty. Example:
        /// customer ids 3, 5, 3 with a_id 3 give the first and third entries. A null lista throws
        /// NullReferenceException when the foreach starts.
        /// </summary>
        public static List<Lahete> haeLahetteet(List<Lahete> lista, int a_id)
        {
            List<Lahete> tulokset = new List<Lahete>();
            foreach (Lahete l in lista)
            {
                if (l.Asiakas_id == a_id)
                    tulokset.Add(l);
            }
            return tulokset;
        }

        /// <summary>
        /// Creates a fresh empty "lahetteet" table on each call. Its column names are the keys used
        /// by lueDataRow and annaDataRow, and a DataRow lookup by a name missing here throws
        /// ArgumentException.
        /// </summary>
        public static DataTable tableTyyppi()
        {
            // "Anonyymejä" perustyyppejä.
            string type_int = "System.Int32";
            string type_double = "System.Double";
            string type_string = "System.String";
            string type_date = "System.DateTime";

            // Määrää tietokantataulun juuri niin kuin tässä annetaan.
            DataTable taulu = new DataTable("lahetteet");
            // The fourth argument is -1 for every int, double and date column and a length value
            // for string columns; tavoite and vasta_aiheet get 65535 like the teksti columns.
            AppUtilities.CreateColumn("lahete_id", type_int, taulu, -1);
            AppUtilities.CreateColumn("asiakas_id", type_int, taulu, -1);
            AppUtilities.CreateColumn("laakari_id", type_int, taulu, -1);
            AppUtilities.CreateColumn("maksaja_id", type_int, taulu, -1);
            AppUtilities.CreateColumn("diagnoosit", type_string, taulu, 250);
            AppUtilities.CreateColumn("toimenpiteet", type_string, taulu, 250);
            AppUtilities.CreateColumn("paivamaara", type_date, taulu, -1);
            AppUtilities.CreateColumn("tavoite", type_string, taulu, 65535);
            AppUtilities.CreateColumn("vasta_aiheet", type_string, taulu, 65535);
            AppUtilities.CreateColumn("maksusitoumus", type_int, taulu, -1);
            AppUtilities.CreateColumn("maksu_paiva", type_date, taulu, -1);
            AppUtilities.CreateColumn("maksu_alku", type_date, taulu, -1);
            AppUtilities.CreateColumn("maksu_loppu", type_date, taulu, -1);
            AppUtilities.CreateColumn("vakuutus_nro", type_string, taulu, 250);
            AppUtilities.CreateColumn("vahinko_nro", type_string, taulu, 250);
            // hinta_yhteensa and omavastuu are both plain doubles copied as stored; nothing in
            // this class derives one from the other.
            AppUtilities.CreateColumn("hinta_yhteensa", type_double, taulu, -1);
            AppUtilities.CreateColumn("omavastuu", type_double, taulu, -1);
            AppUtilities.CreateColumn("kaynti_maara", type_int, taulu, -1);
            AppUtilities.CreateColumn("aikatunniste", type_date, taulu, -1);
            AppUtilities.CreateColumn("poistettu", type_int, taulu, -1);

            AppUtilities.CreateColumn("teksti1", type_string, taulu, 65535);
            AppUtilities.CreateColumn("teksti2", type_string, taulu, 65535);
            AppUtilities.CreateColumn("teksti3", type_string, taulu, 65535);
            AppUtilities.CreateColumn("teksti4", type_string, taulu, 65535);
            AppUtilities.CreateColumn("teksti5", type_string, taulu, 65535);
            AppUtilities.CreateColumn("teksti6", type_string, taulu, 65535);
            AppUtilities.CreateColumn("luku1", type_int, taulu, -1);
            AppUtilities.CreateColumn("luku2", type_int, taulu, -1);
            AppUtilities.CreateColumn("luku3", type_int, taulu, -1);
            AppUtilities.CreateColumn("paiva1", type_date, taulu, -1);
            AppUtilities.CreateColumn("paiva2", type_date, taulu, -1);

            // Määrittää lähete_id sarakkeen tietokannan pääavaimeksi.
            DataColumn[] primary = new DataColumn[1];
            // Single-column key on lahete_id: adding two rows with the same id to one table throws
            // ConstraintException.
            primary[0] = taulu.Columns["lahete_id"];
            taulu.PrimaryKey = primary;

            return taulu;
        }

        // Funktio data rivin luomiseksi.
        public override DataRow annaDataRow()
        {
            // Each call gets its own table, so the returned row is detached and independent of
            // rows made by other calls.
            DataTable taulun_tyyppi = tableTyyppi();
            return annaDataRow(taulun_tyyppi);
        }

        public override DataRow annaDataRow(DataTable taulu)
        {
            // Määrää data rivin sarakkeet ja arvot muuttujien tietojen mukaan.
            DataRow row = taulu.NewRow();
            // NewRow gives a detached row with taulu's schema, and the caller must add it to
            // taulu.Rows. taulu must not be null, since NewRow is called on it directly.
            row["lahete_id"] = this.lahete_id;
            row["asiakas_id"] = this.asiakas_id;
            row["laakari_id"] = this.laakari_id;
            row["maksaja_id"] = this.maksaja_id;
            row["diagnoosit"] = this.diagnoosit;
            row["toimenpiteet"] = this.toimenpiteet;
            // Dates are stored as the sortable "s" text, which drops fractions of a second and any
            // time zone marker; lueDataRow parses it back through Convert.ToDateTime.
            row["paivamaara"] = this.paivamaara.ToString("s");
            row["tavoite"] = this.tavoite;
            row["vasta_aiheet"] = this.vasta_aiheet;
            row["maksusitoumus"] = this.maksusitoumus;
            // The maksu fields are written whatever maksusitoumus holds; this method does not
            // blank them for a referral that is not a commitment.
            row["maksu_paiva"] = this.maksu_paiva.ToString("s");
            row["maksu_alku"] = this.maksu_alku.ToString("s");
            row["maksu_loppu"] = this.maksu_loppu.ToString("s");
            row["vakuutus_nro"] = this.vakuutus_nro;
            row["vahinko_nro"] = this.vahinko_nro;
            row["hinta_yhteensa"] = this.hinta_yhteensa;
            row["omavastuu"] = this.omavastuu;
            row["kaynti_maara"] = this.kaynti_maara;
            row["aikatunniste"] = this.aikatunniste.ToString("s");
            row["poistettu"] = this.poistettu;

            row["teksti1"] = this.teksti1;
            row["teksti2"] = this.teksti2;
            row["teksti3"] = this.teksti3;
            row["teksti4"] = this.teksti4;
            row["teksti5"] = this.teksti5;
            row["teksti6"] = this.teksti6;
            row["luku1"] = this.luku1;
            row["luku2"] = this.luku2;
            row["luku3"] = this.luku3;
            row["paiva1"] = paiva1.ToString("s");
            row["paiva2"] = paiva2.ToString("s");

            return row;
        }

        // Palauttaa merkkijonon, jossa on kyseinen lähete ja sen lähettäjälääkäri eroteltuna pilkulla.
        public override string ToString()
        {
            // Starts from the referral date in day.month.year form; the dots are literal, and day
            // and month are padded to two digits.
            string s = Paivamaara.ToString("dd.MM.yyyy");

            // Tarkastaa, välitetäänkö tiedon mukana lähettäneen lääkärin ID.
            if (Laakari_id != 0)
            {
                // Laakari_id 0 skips the lookup and leaves only the date. Otherwise a new
                // DoctorService2 is created and everything annaKaikki returns is walked on each
                // call, so calling ToString in a loop repeats that work.
                DoctorService2 kyselija = new DoctorService2();
                List<Laakari> laakarit = kyselija.annaKaikki();
                // Hakee listasta yhdistettä vastaavan lääkärin ja lisää nimen tulokseen.
                foreach (Laakari l in laakarit)
                {
                    // The first doctor with a matching id wins, and its ToString (the nimi) is
                    // appended after a comma and a space. With no match the date is returned
                    // alone.
                    if (l.Laakari_id == Laakari_id)
                    {
                        s = s + ", " + l.ToString();
                        break;
                    }
                }
            }

            return s;
        }

        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }

        public override int annaId()
        {
            return this.lahete_id;
        }

        public override void asetaId(int uusiId)
        {
            this.lahete_id = uusiId;
        }

        public override DateTime annaAikatunniste()
        {
            return this.aikatunniste;
        }

        public override void asetaAikatunniste(DateTime uusiAikatunniste)
        {
            this.aikatunniste = uusiAikatunniste;
        }

        public override void paivitaRiippuvuus(Type tyyppi, int lokaaliId, int nettiId)
        {
            // Only an Asiakas or Laakari type can change anything; other types, and ids that
            // differ from lokaaliId, leave the record as it is.
            if (tyyppi == typeof(Asiakas))
            {
                // asiakas_id and maksaja_id are checked separately, so when the payer is the
                // customer both move together. Example: both 7, lokaaliId 7, nettiId 42 gives both
                // 42; asiakas_id 7 with maksaja_id 9 changes only asiakas_id.
                if (this.Asiakas_id == lokaaliId)
                    this.Asiakas_id = nettiId;
                if (this.Maksaja_id == lokaaliId)
                    this.Maksaja_id = nettiId;
            }
            else if (tyyppi == typeof(Laakari) && this.Laakari_id == lokaaliId)
            {
                // The doctor id is rewritten only when it equals lokaaliId.
                this.Laakari_id = nettiId;
            }
        }

        public override List<Type> annaRiippuvuudet()
        {
            // Lists the types whose ids this record holds, matching the branches in
            // paivitaRiippuvuus; a new reference field needs an entry in both places.
            List<Type> list = new List<Type>();
            list.Add(typeof(Asiakas));
            list.Add(typeof(Laakari));
            return list;
        }

        public override bool onkoSynkronoitavissa()
        {
            // True only when all three referenced ids exceed -2, so -1, 0 and positive values
            // pass, while -2 or lower in any one gives false. The record's own lahete_id is not
            // checked.
            return this.Asiakas_id > -2 && this.Laakari_id > -2 && this.Maksaja_id > -2;
        }

        public int Lahete_id { get { return this.lahete_id; } set { this.lahete_id = value; } }

        public int Asiakas_id { get { return this.asiakas_id; } set { this.asiakas_id = value; } }

        public int Laakari_id { get { return this.laakari_id; } set { this.laakari_id = value; } }

        public int Maksaja_id { get { return this.maksaja_id; } set { this.maksaja_id = value; } }

        public string Diagnoosit { get { return this.diagnoosit; } set { this.diagnoosit = value; } }

        public string Toimenpiteet { get { return this.toimenpiteet; } set { this.toimenpiteet = value; } }

        public DateTime Paivamaara { get { return this.paivamaara; } set { this.paivamaara = value; } }

        public string Tavoite { get { return this.tavoite; } set { this.tavoite = value; } }

        public string Vasta_aiheet { get { return this.vasta_aiheet; } set { this.vasta_aiheet = value; } }

        public int Maksusitoumus { get { return this.maksusitoumus; } set { this.maksusitoumus = value; } }

        public DateTime Maksu_paiva { get { return this.maksu_paiva; } set { this.maksu_paiva = value; } }

        public DateTime Maksu_alku { get { return this.maksu_alku; } set { this.maksu_alku = value; } }

        public DateTime Maksu_loppu { get { return this.maksu_loppu; } set { this.maksu_loppu = value; } }

        public string Vakuutus_nro { get { return this.vakuutus_nro; } set { this.vakuutus_nro = value; } }

        public string Vahinko_nro { get { return this.vahinko_nro; } set { this.vahinko_nro = value; } }

        public double Hinta_yhteensa { get { return this.hinta_yhteensa; } set { this.hinta_yhteensa = value; } }

        public double Omavastuu { get { return this.omavastuu; } set { this.omavastuu = value; } }

        public int Kaynti_maara { get { return this.kaynti_maara; } set { this.kaynti_maara = value; } }

        public DateTime Aikatunniste { get { return this.aikatunniste; } set { this.aikatunniste = value; } }

        public int Poistettu { get { return this.poistettu; } set { this.poistettu = value; } }

        public string Teksti1 { get { return this.teksti1; } set { this.teksti1 = value; } }

        public string Teksti2 { get { return this.teksti2; } set { this.teksti2 = value; } }

        public string Teksti3 { get { return this.teksti3; } set { this.teksti3 = value; } }

        public string Teksti4 { get { return this.teksti4; } set { this.teksti4 = value; } }

        public string Teksti5 { get { return this.teksti5; } set { this.teksti5 = value; } }

        public string Teksti6 { get { return this.teksti6; } set { this.teksti6 = value; } }

        /// <summary>
        /// Number1 to Number3 map to the luku1 to luku3 fields and columns under English property
        /// names.
        /// </summary>
        public int Number1 { get { return this.luku1; } set { this.luku1 = value; } }

        public int Number2 { get { return this.luku2; } set { this.luku2 = value; } }

        public int Number3 { get { return this.luku3; } set { this.luku3 = value; } }

        /// <summary>
        /// Paiva1 and Paiva2 map to the paiva1 and paiva2 columns and are written in the "s" format
        /// like the other dates.
        /// </summary>
        public DateTime Paiva1 { get { return this.paiva1; } set { this.paiva1 = value; } }

        public DateTime Paiva2 { get { return this.paiva2; } set { this.paiva2 = value; } }

    }
}
