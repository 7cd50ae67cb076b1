/*
 * Holds one measure attached to a referral, linking a Toimenpide to a Lahete by id. It converts
 * the measure to and from a DataRow of the "lahetteen_toimenpiteet" table built by tableTyyppi.
 * The Toimenpide constructor copies code, name and korvaus but leaves its own id, lahete_id and
 * kappalemaara at zero, so lahete_id has to be set before the row refers to a referral.
 * paivitaRiippuvuus, annaRiippuvuudet and onkoSynkronoitavissa treat toimenpide_id and lahete_id
 * as the two references to rewrite and check.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace asiakashallinta
{
    public class LahetteenToimenpide : Tietotyyppi
    {
        private int id;
        private int toimenpide_id;
        private int lahete_id;
        private string koodi;
        private string nimi;
        private double korvaus;
        private int kappalemaara;
        private DateTime aikatunniste;
        private int poistettu;

        /// <summary>
        /// Sets every field except aikatunniste, which stays DateTime.MinValue and is written that
        /// way by annaDataRow.
        /// </summary>
        public LahetteenToimenpide()
        {
            id = 0;
            toimenpide_id = 0;
            lahete_id = 0;
            koodi = "";
            nimi = "";
            korvaus = 0;
            kappalemaara = 0;
            poistettu = 0;
        }

        /// <summary>
        /// Copies tpide.Id into toimenpide_id, not into id, and takes Koodi, Nimi and Korvaus as
        /// they are now, so later changes to tpide do not reach this object. A null tpide throws
        /// NullReferenceException.
        /// </summary>
        public LahetteenToimenpide(Toimenpide tpide)
        {
            this.id = 0;
            toimenpide_id = tpide.Id;
            lahete_id = 0;
            koodi = tpide.Koodi;
            nimi = tpide.Nimi;
            korvaus = tpide.Korvaus;
            kappalemaara = 0;
            poistettu = 0;
        }

        public override DataRow annaDataRow()
        {
            // Passing null makes the overload below build a fresh table, so both overloads share
            // one path.
            return annaDataRow(null);
        }

        public override DataRow annaDataRow(DataTable taulu)
        {
            // Unlike Laakari and Lahete, a null table is accepted here and replaced with
            // tableTyyppi's output.
            if (taulu == null)
                taulu = tableTyyppi();

            // The row is detached; the caller adds it to the table's Rows if it should be stored
            // there.
            DataRow data_rivi = taulu.NewRow();
            data_rivi["id"] = this.id;
            data_rivi["toimenpide_id"] = this.toimenpide_id;
            data_rivi["lahete_id"] = this.lahete_id;
            data_rivi["koodi"] = this.koodi;
            data_rivi["nimi"] = this.nimi;
            data_rivi["korvaus"] = this.korvaus;
            data_rivi["kappalemaara"] = this.kappalemaara;
            data_rivi["poistettu"] = this.poistettu;
            // Written in the sortable "s" format, which drops fractions of a second.
            data_rivi["aikatunniste"] = this.aikatunniste.ToString("s");

            return data_rivi;
        }

        public override void lueDataRow(DataRow luettava)
        {
            // Reads each column by name, in any order. A missing column throws ArgumentException,
            // and an empty numeric cell makes the ToString-then-Convert step throw
            // FormatException.
            this.nimi = luettava["nimi"].ToString();
            this.koodi = luettava["koodi"].ToString();
            this.id = Convert.ToInt32(luettava["id"].ToString());
            this.korvaus = Convert.ToDouble(luettava["korvaus"].ToString());
            this.poistettu = Convert.ToInt32(luettava["poistettu"].ToString());
            this.kappalemaara = Convert.ToInt32(luettava["kappalemaara"].ToString());
            // Convert.ToDateTime uses a DateTime cell directly and parses a string cell with the
            // current culture.
            this.aikatunniste = Convert.ToDateTime(luettava["aikatunniste"]);
            this.lahete_id = Convert.ToInt32(luettava["lahete_id"].ToString());
            this.toimenpide_id = Convert.ToInt32(luettava["toimenpide_id"].ToString());
        }

        /// <summary>
        /// Returns a new empty table each time; koodi and nimi get 30 and 200 as the last argument,
        /// and number and date columns get -1.
        /// </summary>
        public static DataTable tableTyyppi()
        {
            // "Anonyymejä" perustyyppejä.
            string type_int = "System.Int32";
            string type_string = "System.String";
            string type_date = "System.DateTime";
            string type_double = "System.Double";

            // Määrää tietokantataulun juuri niin kuin tässä annetaan.
            DataTable taulu = new DataTable("lahetteen_toimenpiteet");
            AppUtilities.CreateColumn("id", type_int, taulu, -1);
            AppUtilities.CreateColumn("toimenpide_id", type_int, taulu, -1);
            AppUtilities.CreateColumn("lahete_id", type_int, taulu, -1);
            AppUtilities.CreateColumn("koodi", type_string, taulu, 30);
            AppUtilities.CreateColumn("nimi", type_string, taulu, 200);
            AppUtilities.CreateColumn("korvaus", type_double, taulu, -1);
            AppUtilities.CreateColumn("kappalemaara", type_int, taulu, -1);
            AppUtilities.CreateColumn("aikatunniste", type_date, taulu, -1);
            AppUtilities.CreateColumn("poistettu", type_int, taulu, -1);
            // Määrittää id-sarakkeen pääavaimeksi.
            DataColumn[] primary = new DataColumn[1]; // Taulussa vain yksi pääavain, jonka ID on kysymyksessä.
            // With id as the key, two rows with the same id in one table throw
            // ConstraintException. Every new object starts at id 0, so ids must differ before
            // several rows are added to one table.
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
        public override void paivitaRiippuvuus(Type tyyppi, int lokaaliId, int nettiId)
        {
            // Only the first matching branch runs, and each also requires the stored id to equal
            // lokaaliId. Example: toimenpide_id 5, type Toimenpide, lokaaliId 5, nettiId 80 sets
            // toimenpide_id to 80 and leaves lahete_id alone.
            if (tyyppi == typeof(Toimenpide) && this.Toimenpide_id == lokaaliId)
            {
                this.Toimenpide_id = nettiId;
            }
            else if (tyyppi == typeof(Lahete) && this.Lahete_id == lokaaliId)
            {
                this.Lahete_id = nettiId;
            }
        }

        public override List<Type> annaRiippuvuudet()
        {
            // Lists the same two types that paivitaRiippuvuus handles.
            List<Type> riippuvuudet = new List<Type>();
            riippuvuudet.Add(typeof(Toimenpide));
            riippuvuudet.Add(typeof(Lahete));
            return riippuvuudet;
        }

        // Onko tietotyyppi synkronoitavissa.
        public override bool onkoSynkronoitavissa()
        {
            // False when toimenpide_id or lahete_id is -2 or below; the zeros set by both
            // constructors pass.
            return Toimenpide_id > -2 && Lahete_id > -2;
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
        public int Toimenpide_id
        {
            get
            {
                return toimenpide_id;
            }
            set
            {
                toimenpide_id = value;
            }
        }
        public int Lahete_id
        {
            get
            {
                return lahete_id;
            }
            set
            {
                lahete_id = value;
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
        /// <summary>
        /// Starts at 0 in both constructors; nothing in this class derives it from korvaus or from
        /// other fields.
        /// </summary>
        public int Kappalemaara
        {
            get
            {
                return kappalemaara;
            }
            set
            {
                kappalemaara = value;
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
