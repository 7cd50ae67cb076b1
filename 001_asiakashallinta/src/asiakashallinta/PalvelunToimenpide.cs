/*
 * Holds one measure recorded against a Kaynti, a Lisapalvelu and the LahetteenToimenpide it came
 * from, each referred to by id. It converts the measure to and from a DataRow of the
 * "palvelun_toimenpiteet" table built by tableTyyppi. The LahetteenToimenpide constructor copies
 * koodi, nimi and korvaus and keeps the source's Id as the link, leaving kaynti_id and
 * lisapalvelu_id at zero to be set later. Reading, writing and schema share column names, and the
 * link's field lahetteenToimenpide_id maps to the column lahetteen_toimenpide_id.
 * paivitaRiippuvuus, annaRiippuvuudet and onkoSynkronoitavissa cover the three reference ids.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace asiakashallinta
{
    public class PalvelunToimenpide : Tietotyyppi
    {
        private int id;
        private int lahetteenToimenpide_id;
        private int kaynti_id;
        private int lisapalvelu_id;
        private string koodi;
        private string nimi;
        private double korvaus;
        private DateTime aikatunniste;
        private int poistettu;

        /// <summary>
        /// Sets every field except aikatunniste, which stays DateTime.MinValue.
        /// </summary>
        public PalvelunToimenpide()
        {
            id = 0;
            lahetteenToimenpide_id = 0;
            kaynti_id = 0;
            lisapalvelu_id = 0;
            koodi = "";
            nimi = "";
            korvaus = 0;
            poistettu = 0;
        }

        public PalvelunToimenpide(DataRow rivi)
        {
            // Fills every field from rivi; it throws if a column read by lueDataRow is missing or
            // a numeric cell is empty.
            lueDataRow(rivi);
        }
        
        public PalvelunToimenpide(LahetteenToimenpide ltpide)
        {
            this.id = 0;
            // The source's Id becomes the link, while this object's own id starts at 0. Koodi,
            // Nimi and Korvaus are copied now and do not follow later changes to ltpide.
            lahetteenToimenpide_id = ltpide.Id;
            kaynti_id = 0;
            lisapalvelu_id = 0;
            koodi = ltpide.Koodi;
            nimi = ltpide.Nimi;
            korvaus = ltpide.Korvaus;
            poistettu = 0;
        }

        public override DataRow annaDataRow()
        {
            // Passing null makes the overload below create a fresh table.
            return annaDataRow(null);
        }

        public override DataRow annaDataRow(DataTable taulu)
        {
            // A null table is replaced with tableTyyppi's output, so both overloads end in the
            // same code.
            if (taulu == null)
                taulu = tableTyyppi();

            // The row carries the table's schema but is not in its Rows until the caller adds it.
            DataRow data_rivi = taulu.NewRow();
            data_rivi["id"] = this.id;
            // The field lahetteenToimenpide_id goes to the column spelled lahetteen_toimenpide_id;
            // renaming either means changing lueDataRow and tableTyyppi too.
            data_rivi["lahetteen_toimenpide_id"] = this.lahetteenToimenpide_id;
            data_rivi["kaynti_id"] = this.kaynti_id;
            data_rivi["lisapalvelu_id"] = this.lisapalvelu_id;
            data_rivi["koodi"] = this.koodi;
            data_rivi["nimi"] = this.nimi;
            data_rivi["korvaus"] = this.korvaus;
            data_rivi["poistettu"] = this.poistettu;
            // The "s" format drops fractions of a second; lueDataRow parses the text back with
            // Convert.ToDateTime.
            data_rivi["aikatunniste"] = this.aikatunniste.ToString("s");

            return data_rivi;
        }

        public override void lueDataRow(DataRow luettava)
        {
            this.nimi = luettava["nimi"].ToString();
            this.koodi = luettava["koodi"].ToString();
            // Integers go through ToString, so a DBNull cell becomes "" and Convert.ToInt32 throws
            // FormatException.
            this.id = Convert.ToInt32(luettava["id"].ToString());
            this.kaynti_id = Convert.ToInt32(luettava["kaynti_id"].ToString());
            this.lisapalvelu_id = Convert.ToInt32(luettava["lisapalvelu_id"].ToString());
            // korvaus is turned into text and parsed back in the same current culture, so its
            // value comes through unchanged.
            this.korvaus = Convert.ToDouble(luettava["korvaus"].ToString());
            this.poistettu = Convert.ToInt32(luettava["poistettu"].ToString());
            this.aikatunniste = Convert.ToDateTime(luettava["aikatunniste"]);
            this.lahetteenToimenpide_id = Convert.ToInt32(luettava["lahetteen_toimenpide_id"].ToString());
        }

        /// <summary>
        /// Builds a fresh empty table on every call, with id as its only key column.
        /// </summary>
        public static DataTable tableTyyppi()
        {
            // "Anonyymejä" perustyyppejä.
            string type_int = "System.Int32";
            string type_string = "System.String";
            string type_date = "System.DateTime";
            string type_double = "System.Double";

            // Määrää tietokantataulun juuri niin kuin tässä annetaan.
            DataTable taulu = new DataTable("palvelun_toimenpiteet");
            AppUtilities.CreateColumn("id", type_int, taulu, -1);
            AppUtilities.CreateColumn("lahetteen_toimenpide_id", type_int, taulu, -1);
            AppUtilities.CreateColumn("kaynti_id", type_int, taulu, -1);
            AppUtilities.CreateColumn("lisapalvelu_id", type_int, taulu, -1);
            AppUtilities.CreateColumn("koodi", type_string, taulu, 30);
            AppUtilities.CreateColumn("nimi", type_string, taulu, 200);
            AppUtilities.CreateColumn("korvaus", type_double, taulu, -1);
            AppUtilities.CreateColumn("aikatunniste", type_date, taulu, -1);
            AppUtilities.CreateColumn("poistettu", type_int, taulu, -1);
            // Määrittää id-sarakkeen pääavaimeksi.
            DataColumn[] primary = new DataColumn[1]; // Taulussa vain yksi pääavain, jonka ID on kysymyksessä.
            // Adding two rows with the same id to one table throws ConstraintException, and all
            // new objects start at id 0.
            primary[0] = taulu.Columns["id"];
            taulu.PrimaryKey = primary;

            return taulu;
        }

        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }

        public override int annaId()
        {
            return this.id;
        }

        public override void asetaId(int uusiId)
        {
            this.id = uusiId;
        }

        public override DateTime annaAikatunniste()
        {
            return this.aikatunniste;
        }

        public override void asetaAikatunniste(DateTime uusiAikatunniste)
        {
            this.aikatunniste = uusiAikatunniste;
        }

        // Päivitetään riippuvuudet.
        public override void paivitaRiippuvuus(Type riippuvuusTyyppi, int lokaaliId, int nettiId)
        {
            // Only the first branch whose type matches and whose stored id equals lokaaliId runs.
            // Example: kaynti_id 3, type Kaynti, lokaaliId 3, nettiId 61 sets kaynti_id to 61 and
            // leaves the other two ids alone.
            if (riippuvuusTyyppi == typeof(Kaynti) && this.Kaynti_id == lokaaliId)
            {
                this.Kaynti_id = nettiId;
            }
            else if (riippuvuusTyyppi == typeof(Lisapalvelu) && this.Lisapalvelu_id == lokaaliId)
            {
                this.Lisapalvelu_id = nettiId;
            }
            else if (riippuvuusTyyppi == typeof(LahetteenToimenpide) && this.LahetteenToimenpide_id == lokaaliId)
            {
                this.LahetteenToimenpide_id = nettiId;
            }
        }

        public override List<Type> annaRiippuvuudet()
        {
            // Names the three types that paivitaRiippuvuus handles, in the same order.
            List<Type> riippuvuudet = new List<Type>();
            riippuvuudet.Add(typeof(Kaynti));
            riippuvuudet.Add(typeof(Lisapalvelu));
            riippuvuudet.Add(typeof(LahetteenToimenpide));
            return riippuvuudet;
        }

        // Onko tietotyyppi synkronoitavissa.
        public override bool onkoSynkronoitavissa()
        {
            // True only when all three ids are above -2; the zeros set by the constructors pass,
            // so a new object reports true before any link is set.
            return Kaynti_id > -2 && Lisapalvelu_id > -2 && LahetteenToimenpide_id > -2;
        }

        public int Id
        {
            get
            {
                return id;
            }
            set
            {
                id = value;
            }
        }
        public int LahetteenToimenpide_id
        {
            get
            {
                return lahetteenToimenpide_id;
            }
            set
            {
                lahetteenToimenpide_id = value;
            }
        }
        /// <summary>
        /// Starts at 0 from both non-row constructors; paivitaRiippuvuus can overwrite it when a
        /// Kaynti id changes.
        /// </summary>
        public int Kaynti_id
        {
            get
            {
                return kaynti_id;
            }
            set
            {
                kaynti_id = value;
            }
        }
        public int Lisapalvelu_id
        {
            get
            {
                return lisapalvelu_id;
            }
            set
            {
                lisapalvelu_id = value;
            }
        }
        public string Koodi
        {
            get
            {
                return koodi;
            }
            set
            {
                koodi = value;
            }
        }
        public string Nimi
        {
            get
            {
                return nimi;
            }
            set
            {
                nimi = value;
            }
        }
        public double Korvaus
        {
            get
            {
                return korvaus;
            }
            set
            {
                korvaus = value;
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
    }
}
