/*
 * Holds one Lisapalvelu record that links a Palvelu, with its own price, to a Kaynti or a Varaus,
 * and converts it to and from a DataRow whose columns tableTyyppi defines. tapahtuma_tyyppi says
 * which of the two tables tapahtuma_id refers to. paivitaRiippuvuus and onkoSynkronoitavissa
 * follow the same id-remapping pattern as the other record types. An optional LahetteenToimenpide
 * list is kept only in memory and is never written to a row.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace asiakashallinta
{
    public class Lisapalvelu : Tietotyyppi
    {
        /// <summary>
        /// tapahtuma_id and tapahtuma_tyyppi must be read as a pair, because the same number can
        /// identify either a Kaynti or a Varaus.
        /// </summary>
        private int lisapalvelu_id, 
            tapahtuma_id, 
            palvelu_id,
            tapahtuma_tyyppi,        // 1 = Käynti, 2 = Varaus
            poistettu;
        private DateTime aikatunniste;
        private double hinta;
        /// <summary>
        /// Stays null until LahetteenToimenpideLista is first read or set; lueDataRow and
        /// annaDataRow never touch it.
        /// </summary>
        private List<LahetteenToimenpide> lTpidelista = null;

        /// <summary>
        /// aikatunniste is not set here and stays at default(DateTime).
        /// </summary>
        public Lisapalvelu()
        {
            lisapalvelu_id = 0;
            tapahtuma_id = 0;
            palvelu_id = 0;
            tapahtuma_tyyppi = 0;
            poistettu = 0;
            hinta = 0.0;
        }
        public Lisapalvelu(DataRow row)
        {
            this.lueDataRow(row);
        }

        /// <summary>
        /// Every column must hold a value, because a DBNull numeric cell becomes an empty string
        /// and Convert throws FormatException.
        /// </summary>
        public override void lueDataRow(DataRow row)
        {
            lisapalvelu_id = Convert.ToInt32(row["lisapalvelu_id"].ToString());
            tapahtuma_id = Convert.ToInt32(row["tapahtuma_id"].ToString());
            palvelu_id = Convert.ToInt32(row["palvelu_id"].ToString());
            tapahtuma_tyyppi = Convert.ToInt32(row["tapahtuma_tyyppi"].ToString());
            aikatunniste = Convert.ToDateTime(row["aikatunniste"]);
            poistettu = Convert.ToInt32(row["poistettu"].ToString());
            hinta = Convert.ToDouble(row["hinta"].ToString());
        }
        public static DataTable tableTyyppi()
        {
            String i32 = "System.Int32";
            String dt = "System.DateTime";
            string dou = "System.Double";

            DataTable Lisapalvelut = new DataTable("lisapalvelut");
            AppUtilities.CreateColumn("lisapalvelu_id", i32, Lisapalvelut, -1); 
            AppUtilities.CreateColumn("tapahtuma_id", i32, Lisapalvelut, -1);   
            AppUtilities.CreateColumn("palvelu_id", i32, Lisapalvelut, -1); 
            AppUtilities.CreateColumn("tapahtuma_tyyppi", i32, Lisapalvelut, -1); 
            AppUtilities.CreateColumn("aikatunniste", dt, Lisapalvelut, -1); 
            AppUtilities.CreateColumn("poistettu", i32, Lisapalvelut, -1); 
            AppUtilities.CreateColumn("hinta", dou, Lisapalvelut, -1); 
            
            Lisapalvelut.PrimaryKey = new DataColumn[] {
                Lisapalvelut.Columns["lisapalvelu_id"]
            };

            return Lisapalvelut;
        }
        /// <summary>
        /// Passing null makes the overload build the schema table itself.
        /// </summary>
        public override DataRow annaDataRow()
        {
            return annaDataRow(null);
        }
        /// <summary>
        /// A null taulu is replaced by a new schema table. The row is returned detached, so the
        /// caller must add it.
        /// </summary>
        public override DataRow annaDataRow(DataTable taulu)
        {
            if (taulu == null)
                taulu = tableTyyppi();
            
            DataRow row = taulu.NewRow();
            
            row["lisapalvelu_id"] = lisapalvelu_id; 
            row["tapahtuma_id"] = tapahtuma_id;   
            row["palvelu_id"] = palvelu_id; 
            row["tapahtuma_tyyppi"] = tapahtuma_tyyppi; 
            row["aikatunniste"] = aikatunniste.ToString("s"); 
            row["poistettu"] = poistettu; 
            row["hinta"] = hinta; 
            
            return row;
        }
        /// <summary>
        /// Muunnetaan tieto-olio tekstiksi
        /// </summary>
        public override string ToString()
        {
            // Looks up the Palvelu on every call and appends the price with two decimals and a
            // euro sign. Example: a hinta of 12.5 becomes "Nimi 12.50 €", with the current
            // culture's decimal separator.
            Palvelu palvelu = ServiceFactory.annaPalvelu(Palvelu_id);
            return palvelu.Nimi + " " + hinta.ToString("f2") + " €";
        }
        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }
        public override int annaId()
        {
            return lisapalvelu_id;
        }
        public override void asetaId(int uusiId)
        {
            lisapalvelu_id = uusiId;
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
        /// Palvelu_id is remapped whenever it matches. tapahtuma_id is remapped only when
        /// tapahtuma_tyyppi names the same table (1 for Kaynti, 2 for Varaus); type 0 ids are never
        /// changed.
        /// </summary>
        public override void paivitaRiippuvuus(Type riippuvuusTyyppi, int lokaaliId, int nettiId)
        {
            if (riippuvuusTyyppi == typeof(Palvelu))
            {
                if (Palvelu_id == lokaaliId)
                    Palvelu_id = nettiId;
            }
            if (riippuvuusTyyppi == typeof(Kaynti))
            {
                if ((Tapahtuma_tyyppi == 1) && (Tapahtuma_id == lokaaliId))
                    Tapahtuma_id = nettiId;
            }
            if (riippuvuusTyyppi == typeof(Varaus))
            {
                if ((Tapahtuma_tyyppi == 2) && (Tapahtuma_id == lokaaliId))
                    Tapahtuma_id = nettiId;
            }
        }
        public override List<Type> annaRiippuvuudet()
        {
            List<Type> lista = new List<Type>();
            lista.Add(typeof(Palvelu));
            lista.Add(typeof(Kaynti));
            lista.Add(typeof(Varaus));
            return lista;
        }
        /// <summary>
        /// Both ids must be greater than -2. For example, Tapahtuma_id -1 passes, but Palvelu_id -5
        /// fails.
        /// </summary>
        public override bool onkoSynkronoitavissa()
        {
            if (Tapahtuma_id > -2 && Palvelu_id > -2)
                return true;
            return false;
        }

        public int Lisapalvelu_id
        {
            get { return lisapalvelu_id; }
            set { lisapalvelu_id = value; }
        }
        public int Tapahtuma_id
        {
            get { return tapahtuma_id; }
            set { tapahtuma_id = value; }
        }
        public int Palvelu_id
        {
            get { return palvelu_id; }
            set { palvelu_id = value; }
        }
        public int Tapahtuma_tyyppi
        {
            get { return tapahtuma_tyyppi; }
            set { tapahtuma_tyyppi = value; }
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
        public double Hinta
        {
            get { return hinta; }
            set { hinta = value; }
        }
        /// <summary>
        /// The getter creates an empty list on first access, so it never returns null. The setter
        /// stores the given reference, and if null is assigned, the next read replaces it with a
        /// new empty list.
        /// </summary>
        public List<LahetteenToimenpide> LahetteenToimenpideLista
        {
            set
            {
                if (lTpidelista == null)
                    lTpidelista = new List<LahetteenToimenpide>();
                lTpidelista = value;
            }
            get
            {
                if (lTpidelista == null)
                    lTpidelista = new List<LahetteenToimenpide>();
                return lTpidelista;
            }
        }
    }
}
