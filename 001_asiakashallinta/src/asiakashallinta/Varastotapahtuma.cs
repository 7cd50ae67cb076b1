/*
 * Models one Varastotapahtuma record: an integer change muutos of a Tuote at a Toimipiste with
 * price hinta and text selite, linked to a Kaynti, Asiakas and Tyontekija. It maps to and from a
 * DataRow on the schema from tableTyyppi, and like Varasto it overrides the Tietotyyppi sync
 * hooks, here over five referenced types. ToString builds a one-line summary and looks up the
 * product name through TuoteLokaaliDAO on each call.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.Windows.Forms;
using log4net;

namespace asiakashallinta
{
    public class Varastotapahtuma : Tietotyyppi
    {
        private int varastotapa_id;
        private int toimipiste_id;
        private int tuote_id;
        private DateTime paivamaara;
        private int muutos;
        private double hinta;
        private string selite;
        private DateTime aikatunniste;
        private Int32 poistettu;
        private Int32 kaynti_id;
        private Int32 asiakas_id;
        private Int32 tyontekija_id;
        private Int32 alv;

        /// <summary>
        /// Every id reference starts at -1, which onkoSynkronoitavissa accepts; paivamaara and
        /// aikatunniste stay at DateTime.MinValue and selite stays null.
        /// </summary>
        public Varastotapahtuma()
        {
            varastotapa_id = -1;
            toimipiste_id = -1;
            tuote_id = -1;
            muutos = 0;
            hinta = 0.0;
            poistettu = 0;
            kaynti_id = -1;
            asiakas_id = -1;
            tyontekija_id = -1;
        }

        /// <summary>
        /// paivamaara is stamped with the local time at construction; varastotapa_id, poistettu and
        /// aikatunniste are not set here and keep their language defaults (0, 0 and
        /// DateTime.MinValue).
        /// </summary>
        public Varastotapahtuma(int uusiToimipiste, int uusiTuote,
            int uusiMuutos, double uusiHinta, string uusiSelite,
            int uusiKaynti, int uusiAsiakas, int uusiTyontekija)
        {

            toimipiste_id = uusiToimipiste;
            tuote_id = uusiTuote;
            paivamaara = DateTime.Now;
            muutos = uusiMuutos;
            hinta = uusiHinta;
            selite = uusiSelite;
            kaynti_id = uusiKaynti;
            asiakas_id = uusiAsiakas;
            tyontekija_id = uusiTyontekija;
        }

        public Varastotapahtuma(DataRow row)
        {
            lueDataRow(row);
        }

        /// <summary>
        /// Builds a new table on each call with twelve columns and varastotapa_id as the only
        /// primary key; selite is the one column created with 200 as its last argument, all others
        /// with -1.
        /// </summary>
        public static DataTable tableTyyppi()
        {
            string intTyyppi = typeof(Int32).ToString();
            string stringTyyppi = typeof(string).ToString();
            string dateTimeTyyppi = typeof(DateTime).ToString();
            string doubleTyyppi = typeof(double).ToString();

            DataTable dt = new DataTable("varasto_varastotapahtumat");

            AppUtilities.CreateColumn("varastotapa_id", intTyyppi, dt, -1);
            AppUtilities.CreateColumn("toimipiste_id", intTyyppi, dt, -1);
            AppUtilities.CreateColumn("tuote_id", intTyyppi, dt, -1);
            AppUtilities.CreateColumn("paivamaara", dateTimeTyyppi, dt, -1);
            AppUtilities.CreateColumn("muutos", intTyyppi, dt, -1);
            AppUtilities.CreateColumn("hinta", doubleTyyppi, dt, -1);
            AppUtilities.CreateColumn("selite", stringTyyppi, dt, 200);
            AppUtilities.CreateColumn("aikatunniste", dateTimeTyyppi, dt, -1);
            AppUtilities.CreateColumn("poistettu", intTyyppi, dt, -1);
            AppUtilities.CreateColumn("kaynti_id", intTyyppi, dt, -1);
            AppUtilities.CreateColumn("asiakas_id", intTyyppi, dt, -1);
            AppUtilities.CreateColumn("tyontekija_id", intTyyppi, dt, -1);

            DataColumn[] keys = new DataColumn[1];
            keys[0] = dt.Columns["varastotapa_id"];
            dt.PrimaryKey = keys;

            return dt;
        }

        /// <summary>
        /// Each value passes through its string form before conversion, so a DBNull id, number or
        /// date cell throws; selite alone is taken as plain text. Dates are parsed by
        /// Convert.ToDateTime, which follows the current culture.
        /// </summary>
        public override void lueDataRow(DataRow row)
        {
            varastotapa_id = Convert.ToInt32(row["varastotapa_id"].ToString());
            toimipiste_id = Convert.ToInt32(row["toimipiste_id"].ToString());
            tuote_id = Convert.ToInt32(row["tuote_id"].ToString());
            paivamaara = Convert.ToDateTime(row["paivamaara"].ToString());
            muutos = Convert.ToInt32(row["muutos"].ToString());
            hinta = Convert.ToDouble(row["hinta"].ToString());
            selite = row["selite"].ToString();
            aikatunniste = Convert.ToDateTime(row["aikatunniste"].ToString());
            poistettu = Convert.ToInt32(row["poistettu"].ToString());
            kaynti_id = Convert.ToInt32(row["kaynti_id"].ToString());
            asiakas_id = Convert.ToInt32(row["asiakas_id"].ToString());
            tyontekija_id = Convert.ToInt32(row["tyontekija_id"].ToString());
        }

        /// <summary>
        /// The row comes from a freshly built table, so it is detached from any table the caller
        /// holds.
        /// </summary>
        public override DataRow annaDataRow()
        {
            return annaDataRow(tableTyyppi());
        }

        public override DataRow annaDataRow(DataTable taulu)
        {
            // NewRow does not add the row to the table; the caller must add it.
            DataRow row = taulu.NewRow();
            row["varastotapa_id"] = varastotapa_id;
            row["toimipiste_id"] = toimipiste_id;
            row["tuote_id"] = tuote_id;
            // Both dates are written as "s" sortable strings, so fractions of a second are not
            // carried into the row.
            row["paivamaara"] = paivamaara.ToString("s");
            row["muutos"] = muutos;
            row["hinta"] = hinta;
            row["selite"] = selite;
            row["aikatunniste"] = aikatunniste.ToString("s");
            row["poistettu"] = poistettu;
            row["kaynti_id"] = kaynti_id;
            row["asiakas_id"] = asiakas_id;
            row["tyontekija_id"] = tyontekija_id;

            return row;
        }

        /// <summary>
        /// The summary is the date in dd.MM.yyyy form, then the product name if found, then
        /// quantity and price. With muutos -3 and hinta 12.5 the tail reads ", 3 kpl, 12.50 €",
        /// with the decimal separator following the current culture, because muutos is printed
        /// negated.
        /// </summary>
        public override string ToString()
        {
            string teksti = paivamaara.ToString("dd.MM.yyyy");

            // The lookup is skipped for tuote_id 0 and -1. Otherwise every product is loaded on
            // each call and scanned up to the first matching Tuote_id, and when none matches the
            // name part is left out.
            if (tuote_id != 0 && tuote_id != -1)
            {
                TuoteLokaaliDAO logiikka = new TuoteLokaaliDAO();
                List<Tuote> tuotteet = logiikka.annaKaikki();
                foreach (Tuote tuote in tuotteet)
                {
                    if (tuote_id == tuote.Tuote_id)
                    {
                        teksti += ", " + tuote.Nimi;
                        break;
                    }
                }
            }

            // Negation turns an outgoing change of -3 into "3 kpl", and an incoming +2 into "-2
            // kpl".
            teksti += ", " + (-muutos) + " kpl";
            teksti += ", " + hinta.ToString("f2") + " €";

            return teksti;
        }

        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }

        public override Int32 annaId()
        {
            return varastotapa_id;
        }

        public override void asetaId(Int32 uusiId)
        {
            this.varastotapa_id = uusiId;
        }

        public override DateTime annaAikatunniste()
        {
            return this.aikatunniste;
        }

        public override void asetaAikatunniste(DateTime uusiAikatunniste)
        {
            this.aikatunniste = uusiAikatunniste;
        }

        /// <summary>
        /// The five checks are independent: only the field of the matching type that still equals
        /// lokaaliId is rewritten. For example, (Asiakas, 7, 120) turns Asiakas_id 7 into 120 and
        /// leaves a Kaynti_id of 7 untouched.
        /// </summary>
        public override void paivitaRiippuvuus(Type riippuvuusTyyppi, int lokaaliId, int nettiId)
        {
            if (riippuvuusTyyppi == typeof(Toimipiste))
            {
                if (Toimipiste_id == lokaaliId)
                {
                    Toimipiste_id = nettiId;
                }
            }

            if (riippuvuusTyyppi == typeof(Tuote))
            {
                if (Tuote_id == lokaaliId)
                {
                    Tuote_id = nettiId;
                }
            }

            if (riippuvuusTyyppi == typeof(Kaynti))
            {
                if (Kaynti_id == lokaaliId)
                {
                    Kaynti_id = nettiId;
                }
            }

            if (riippuvuusTyyppi == typeof(Asiakas))
            {
                if (Asiakas_id == lokaaliId)
                {
                    Asiakas_id = nettiId;
                }
            }

            if (riippuvuusTyyppi == typeof(Tyontekija))
            {
                if (Tyontekija_id == lokaaliId)
                {
                    Tyontekija_id = nettiId;
                }
            }
        }

        /// <summary>
        /// These are the same five types paivitaRiippuvuus handles; a fresh list is built on each
        /// call.
        /// </summary>
        public override List<Type> annaRiippuvuudet()
        {
            List<Type> tyypit = new List<Type>();
            tyypit.Add(typeof(Toimipiste));
            tyypit.Add(typeof(Tuote));
            tyypit.Add(typeof(Kaynti));
            tyypit.Add(typeof(Asiakas));
            tyypit.Add(typeof(Tyontekija));

            return tyypit;
        }

        /// <summary>
        /// Returns false as soon as any of the five references is -2 or lower; -1, the constructor
        /// default, and non-negative ids pass.
        /// </summary>
        public override bool onkoSynkronoitavissa()
        {
            if (Toimipiste_id <= -2)
            {
                return false;
            }

            if (Tuote_id <= -2)
            {
                return false;
            }

            if (Kaynti_id <= -2)
            {
                return false;
            }

            if (Asiakas_id <= -2)
            {
                return false;
            }

            if (Tyontekija_id <= -2)
            {
                return false;
            }

            return true;
        }

        public Int32 Varastotapa_id
        {
            get { return varastotapa_id; }
            set { varastotapa_id = value; }
        }
        public Int32 Toimipiste_id
        {
            get { return toimipiste_id; }
            set { toimipiste_id = value; }
        }
        public Int32 Tuote_id
        {
            get { return tuote_id; }
            set { tuote_id = value; }
        }
        public DateTime Paivamaara
        {
            get { return paivamaara; }
            set { paivamaara = value; }
        }
        public Int32 Muutos
        {
            get { return muutos; }
            set { muutos = value; }
        }
        public double Hinta
        {
            get { return hinta; }
            set { hinta = value; }
        }
        public string Selite
        {
            get { return selite; }
            set { selite = value; }
        }
        public DateTime Aikatunniste
        {
            get { return aikatunniste; }
            set { aikatunniste = value; }
        }
        public Int32 Poistettu
        {
            get { return poistettu; }
            set { poistettu = value; }
        }
        public Int32 Kaynti_id
        {
            get { return kaynti_id; }
            set { kaynti_id = value; }
        }
        public Int32 Asiakas_id
        {
            get { return asiakas_id; }
            set { asiakas_id = value; }
        }
        public Int32 Tyontekija_id
        {
            get { return tyontekija_id; }
            set { tyontekija_id = value; }
        }
        public Int32 Alv
        {
            get { return alv; }
            set { alv = value; }
        }
    }
}
