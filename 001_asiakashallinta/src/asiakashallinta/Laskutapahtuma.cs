/*
 * Holds one Laskutapahtuma record and converts it to and from a DataRow whose columns tableTyyppi
 * defines, keyed by laskutapahtuma_id. Its id fields point to an Asiakas, a Lasku, a parent
 * Laskutapahtuma (isanta_id) and an event whose table depends on tyyppi. paivitaRiippuvuus
 * rewrites whichever of these equals a given old id, and onkoSynkronoitavissa checks that none of
 * them is below -1. ToString builds a display label and, for tyyppi 1 to 3, loads the linked
 * Kaynti, Varastotapahtuma or Varaus through its DAO on every call.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace asiakashallinta
{
    public class Laskutapahtuma : Tietotyyppi
    {

        /// <summary>
        /// All ints start at 0. tapahtuma_id has no meaning on its own: it is read against the
        /// table that tyyppi selects, so changing one of the two without the other makes it point
        /// at a different record.
        /// </summary>
        private int laskutapahtuma_id = 0,
            lasku_id = 0,
            asiakas_id = 0,
            tapahtuma_id = 0,
            isanta_id = 0,          // Toinen laskutapahtuma, johon tämä tapahtuma liittyy
            tyyppi = 0, 
            alv = 0,
            poistettu = 0, 
            ale_prosentti = 0,
            maara = 0,
            maara_desimaalit = 0;
        private double hinta = 0;
        private string selite = "";
        /// <summary>
        /// Left as default(DateTime), 0001-01-01T00:00:00, until it is set or loaded.
        /// </summary>
        private DateTime aikatunniste;

        public PalvelunToimenpide palvelunToimenpide = null;
        public object liittyy = null;

        /// <summary>
        /// alv is taken from Settings.ProductVat when the object is built, so a later change to
        /// that setting does not alter objects that already exist.
        /// </summary>
        public Laskutapahtuma()
        {
            alv = Settings.ProductVat;
            selite = "";
        }
        public Laskutapahtuma(DataRow row)
        {
            this.lueDataRow(row);
        }       

        /// <summary>
        /// Every column must exist and hold a value. Numeric cells pass through ToString, so a
        /// DBNull becomes an empty string and the Convert call throws FormatException. selite is
        /// assigned directly, which skips the 200-character trim in the Selite setter.
        /// </summary>
        public override void lueDataRow(DataRow row)
        {
            laskutapahtuma_id = Convert.ToInt32(row["laskutapahtuma_id"].ToString());
            lasku_id = Convert.ToInt32(row["lasku_id"].ToString());
            asiakas_id = Convert.ToInt32(row["asiakas_id"].ToString());
            tapahtuma_id = Convert.ToInt32(row["tapahtuma_id"].ToString());
            isanta_id = Convert.ToInt32(row["isanta_id"].ToString());
            tyyppi = Convert.ToInt32(row["tyyppi"].ToString());
            // The price is written to text and parsed back in the current culture, so both steps
            // use the same number format.
            hinta = Convert.ToDouble(row["hinta"].ToString());
            alv = Convert.ToInt32(row["alv"].ToString());
            selite = row["selite"].ToString();
            // Accepts either a DateTime cell or text that Convert can parse; a DBNull here throws
            // InvalidCastException.
            aikatunniste = Convert.ToDateTime(row["aikatunniste"]);
            poistettu = Convert.ToInt32(row["poistettu"].ToString());
            ale_prosentti = Convert.ToInt32(row["ale_prosentti"].ToString());
            maara = Convert.ToInt32(row["maara"].ToString());
            maara_desimaalit = Convert.ToInt32(row["maara_desimaalit"].ToString());
        }
        /// <summary>
        /// Builds a new, empty table on every call. Its column names must match the keys used in
        /// lueDataRow and annaDataRow, and the 200 passed for selite matches the Selite setter's
        /// trim.
        /// </summary>
        public static DataTable tableTyyppi()
        {
            string i32 = "System.Int32";
            string str = "System.String";
            string dt = "System.DateTime";
            string dou = "System.Double";

            DataTable Laskutapahtumat = new DataTable("laskutapahtumat");
            AppUtilities.CreateColumn("laskutapahtuma_id", i32, Laskutapahtumat, -1);
            AppUtilities.CreateColumn("lasku_id", i32, Laskutapahtumat, -1);
            AppUtilities.CreateColumn("asiakas_id", i32, Laskutapahtumat, -1);
            AppUtilities.CreateColumn("tapahtuma_id", i32, Laskutapahtumat, -1);
            AppUtilities.CreateColumn("isanta_id", i32, Laskutapahtumat, -1);
            AppUtilities.CreateColumn("tyyppi", i32, Laskutapahtumat, -1);
            AppUtilities.CreateColumn("hinta", dou, Laskutapahtumat, -1);
            AppUtilities.CreateColumn("alv", i32, Laskutapahtumat, -1);
            AppUtilities.CreateColumn("selite", str, Laskutapahtumat, 200);
            AppUtilities.CreateColumn("aikatunniste", dt, Laskutapahtumat, -1);
            AppUtilities.CreateColumn("poistettu", i32, Laskutapahtumat, -1);
            AppUtilities.CreateColumn("ale_prosentti", i32, Laskutapahtumat, -1);
            AppUtilities.CreateColumn("maara", i32, Laskutapahtumat, -1);
            AppUtilities.CreateColumn("maara_desimaalit", i32, Laskutapahtumat, -1);

            // With laskutapahtuma_id as the primary key, the table rejects a second added row that
            // has the same id.
            Laskutapahtumat.PrimaryKey = new DataColumn[] {
                Laskutapahtumat.Columns["laskutapahtuma_id"]
            };

            return Laskutapahtumat;
        }
        /// <summary>
        /// A new schema table is built on each call. NewRow only creates a detached row, so the
        /// caller still has to add it to a table.
        /// </summary>
        public override DataRow annaDataRow()
        {
            return annaDataRow(tableTyyppi());
        }
        /// <summary>
        /// taulu must have every column that tableTyyppi creates, or the indexer assignments below
        /// throw. The row is returned without being added to taulu.
        /// </summary>
        public override DataRow annaDataRow(DataTable taulu)
        {
            DataRow row = taulu.NewRow();

            row["laskutapahtuma_id"] = laskutapahtuma_id;
            row["lasku_id"] = lasku_id;
            row["asiakas_id"] = asiakas_id;
            row["tapahtuma_id"] = tapahtuma_id;
            row["isanta_id"] = isanta_id;
            row["tyyppi"] = tyyppi;
            row["hinta"] = hinta;
            row["alv"] = alv;
            row["selite"] = selite;
            // The "s" format gives yyyy-MM-ddTHH:mm:ss text, so fractions of a second are lost
            // when the value is stored.
            row["aikatunniste"] = aikatunniste.ToString("s");
            row["poistettu"] = poistettu;
            row["ale_prosentti"] = ale_prosentti;
            row["maara"] = maara;
            row["maara_desimaalit"] = maara_desimaalit;

            return row;
        }
        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }
        public override int annaId()
        {
            return laskutapahtuma_id;
        }
        public override void asetaId(int uusiId)
        {
            laskutapahtuma_id = uusiId;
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
        /// Asiakas, Lasku and parent ids are replaced whenever they equal lokaaliId. tapahtuma_id
        /// is replaced only when tyyppi names the same table, because one number can identify
        /// records in several tables. Example: with tyyppi 2 and tapahtuma_id 5, a call with
        /// (Kaynti, 5, 40) leaves 5 unchanged, while a call with (Varastotapahtuma, 5, 40) sets it
        /// to 40.
        /// </summary>
        public override void paivitaRiippuvuus(Type riippuvuusTyyppi, int lokaaliId, int nettiId)
        {
            if (riippuvuusTyyppi == typeof(Asiakas))
            {
                if (Asiakas_id == lokaaliId)
                    Asiakas_id = nettiId;
            }
            if (riippuvuusTyyppi == typeof(Lasku))
            {
                if (Lasku_id == lokaaliId)
                    Lasku_id = nettiId;
            }
            if (riippuvuusTyyppi == typeof(Kaynti))
            {
                if ((tyyppi == 1) && (Tapahtuma_id == lokaaliId))
                    Tapahtuma_id = nettiId;
            }
            if (riippuvuusTyyppi == typeof(Varastotapahtuma))
            {                                                                              
                if ((tyyppi == 2) && (Tapahtuma_id == lokaaliId))
                    Tapahtuma_id = nettiId;
            }
            if (riippuvuusTyyppi == typeof(Varaus))
            {
                if ((tyyppi == 3) && (Tapahtuma_id == lokaaliId))
                    Tapahtuma_id = nettiId;
            }
            if (riippuvuusTyyppi == typeof(PalvelunToimenpide))
            {
                if ((tyyppi == 7) && (Tapahtuma_id == lokaaliId))
                    Tapahtuma_id = nettiId;
            }
            if (riippuvuusTyyppi == typeof(Laskutapahtuma))
            {
                if (Isanta_id == lokaaliId)
                    Isanta_id = nettiId;
            }
        }
        /// <summary>
        /// Lists the seven types that paivitaRiippuvuus handles, including Laskutapahtuma itself so
        /// that isanta_id can be remapped.
        /// </summary>
        public override List<Type> annaRiippuvuudet()
        {
            List<Type> riippuvuudet = new List<Type>();
            riippuvuudet.Add(typeof(Asiakas));
            riippuvuudet.Add(typeof(Lasku));
            riippuvuudet.Add(typeof(Kaynti));
            riippuvuudet.Add(typeof(Varastotapahtuma));
            riippuvuudet.Add(typeof(Varaus));
            riippuvuudet.Add(typeof(Laskutapahtuma));
            riippuvuudet.Add(typeof(PalvelunToimenpide));
            return riippuvuudet;
        }
        /// <summary>
        /// All four references must be greater than -2. Example: Lasku_id -1 with the others at 0
        /// returns true, but Lasku_id -2 returns false.
        /// </summary>
        public override bool onkoSynkronoitavissa()
        {
            if (Lasku_id > -2 && Asiakas_id > -2 && Tapahtuma_id > -2 && Isanta_id > -2)
                return true;
            return false;
        }

        public int Laskutapahtuma_id
        {
            get { return laskutapahtuma_id; }
            set { laskutapahtuma_id = value; }
        }
        public int Lasku_id
        {
            get { return lasku_id; }
            set { lasku_id = value; }
        }
        public int Asiakas_id
        {
            get { return asiakas_id; }
            set { asiakas_id = value; }
        }
        public int Tapahtuma_id
        {
            get { return tapahtuma_id; }
            set { tapahtuma_id = value; }
        }
        public int Isanta_id
        {
            get { return isanta_id; }
            set { isanta_id = value; }
        }
        public int Tyyppi           // 0 = Muu laskutapahtuma, 1 = Käynti, 2 = Varastotapahtuma, 3 = Varaus, 6 = Suorakorvaus, 7 = Toimenpide
        {
            get { return tyyppi; }
            set { tyyppi = value; }
        }
        public double Hinta
        {
            get { return hinta; }
            set { hinta = value; }
        }
        public int Alv
        {
            get { return alv; }
            set { alv = value; }
        }
        public string Selite
        {
            get { return selite; }
            // The value is trimmed to 200 characters to fit the selite column. A null value throws
            // at the Length check.
            set
            {
                selite = value;
                if (selite.Length > 200)
                    selite = selite.Substring(0, 200);
            }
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
        public int Ale_prosentti
        {
            get { return ale_prosentti; }
            set { ale_prosentti = value; }
        }
        public int Maara
        {
            get { return maara; }
            set { maara = value; }
        }
        public int Maara_desimaalit
        {
            get { return maara_desimaalit; }
            set { maara_desimaalit = value; }
        }
        /// <summary>
        /// The whole part is stored in maara and tenths in maara_desimaalit. Example: maara 2 and
        /// maara_desimaalit 5 read as 2.5.
        /// </summary>
        public double MaaraYht
        {
            get
            {
                double x = maara;
                x = x + ((double)maara_desimaalit / 10.0);
                return x;
            }
            set
            {
                maara = (int)value;
                // Convert.ToInt32 rounds to the nearest integer rather than truncating, which
                // absorbs floating error. For 2.3, the remainder 0.2999… times 10 rounds to 3. For
                // 2.96, it gives 9.6, which rounds to 10, and the value reads back as 3.0. Digits
                // after the first decimal are lost.
                maara_desimaalit = Convert.ToInt32((value - (double)maara) * 10.0);
            }
        }
        /// <summary>
        /// Unhandled codes, such as 4 and 5, return an empty string.
        /// </summary>
        public override string ToString()                                       // Määritellään mitä tieto-olio palauttaa jos muunnetaan se tekstiksi                
        {
            if (tyyppi == 0)    // Muu lasku tapahtuma
            {
                // A non-empty Selite takes precedence; otherwise a translated default label is
                // used.
                if (Selite.Length > 0)
                    return Selite;
                return Translator.Translate("Laskulomake", "muu_tapahtuma");
            }
            if (tyyppi == 1)       // 1 = Käynti
            {
                KayntiLokaaliDAO KayntiLokaaliDAO = new KayntiLokaaliDAO();
                // Looks up tapahtuma_id in the Kaynti store. If nothing is found, the plain label
                // is returned without details.
                Kaynti kaynti = KayntiLokaaliDAO.annaKaynti(tapahtuma_id);
                if (kaynti == null)
                    return "Käynti";
                else
                    return "Käynti, " + kaynti.ToString();
            }
            if (tyyppi == 2)    // 2 = Varastotapahtuma
            {
                VarastotapahtumaLokaaliDAO VarastoLokaaliDAO = new VarastotapahtumaLokaaliDAO();
                Varastotapahtuma varasto = VarastoLokaaliDAO.annaVarastotapa(tapahtuma_id);
                if (varasto == null)
                    return "Myynti";
                else
                    return "Myynti, " + varasto.ToString();
            }
            if (tyyppi == 3)       // 3 = Varaus
            {
                VarausLokaaliDAO VarausLokaaliDAO = new VarausLokaaliDAO();
                Varaus varaus = VarausLokaaliDAO.anna(tapahtuma_id);
                if (varaus == null)
                    return "Varaus";
                else
                    return "Varaus, " + varaus.Aika_alkaa.ToString("dd.MM.yyyy") + ", " + ServiceFactory.annaPalvelu(varaus.Palvelu_id).Nimi;
            }
            if (tyyppi == 6)       // 6 = Suorakorvaus
            {
                return "Suorakorvaus";
            }
            if (tyyppi == 7)       // 7 = Toimenpide
            {
                return "Toimenpide";
            }
            return "";
        }
    }
}
