/*
 * Palvelutyyppi holds one service type's id, name, duration, price, VAT, ordering id, deletion
 * flag and timestamp, and converts itself to and from a DataRow of the "palvelutyypit" table.
 * tableTyyppi builds the schema, annaDataRow fills a new row of it, and lueDataRow reads every
 * column back by parsing its text, so the column names in all three must stay in step. The id and
 * the timestamp are also reachable through the overridden Tietotyyppi members annaId, asetaId,
 * annaAikatunniste and asetaAikatunniste.
 */
using System.Data;
using System;
using log4net;

namespace asiakashallinta
{
    public class Palvelutyyppi :Tietotyyppi
    {
        protected int palvelutyyppi_id;
        protected String nimi;
        protected int kesto;
        protected double hinta;
        protected int alv;
        protected int jarjestys_id;
        protected int poistettu;
        protected DateTime aikatunniste;

        /// <summary>
        /// A new service type starts with id 0, price 0.0, ordering id 0 and not deleted. It takes
        /// its duration from Settings.BookingUnit and its VAT from Settings.ServiceVat, while nimi
        /// stays null and aikatunniste stays DateTime.MinValue.
        /// </summary>
        public Palvelutyyppi()
        {
            palvelutyyppi_id = 0;
            hinta = 0.0;
            kesto = Settings.BookingUnit;
            poistettu = 0;
            jarjestys_id = 0;
            alv = Settings.ServiceVat;
        }

        /// <summary>
        /// Every field comes from the row, so the row must contain all eight columns that
        /// lueDataRow reads.
        /// </summary>
        public Palvelutyyppi(DataRow palvelu)
        {
            lueDataRow(palvelu);
        }

        /// <summary>
        /// Each value is turned into a string and then parsed, so a DBNull cell, whose text is
        /// empty, makes the numeric and date conversions throw. hinta is parsed with the current
        /// culture.
        /// </summary>
        public override void lueDataRow(DataRow palvelu)
        {
            palvelutyyppi_id = Convert.ToInt32(palvelu["palvelutyyppi_id"].ToString());
            nimi = palvelu["nimi"].ToString();
            hinta = Convert.ToDouble(palvelu["hinta"].ToString());
            kesto = Convert.ToInt32(palvelu["kesto"].ToString());
            poistettu = Convert.ToInt32(palvelu["poistettu"].ToString());
            aikatunniste = Convert.ToDateTime(palvelu["aikatunniste"].ToString());
            alv = Convert.ToInt32(palvelu["alv"].ToString());
            jarjestys_id = Convert.ToInt32(palvelu["jarjestys_id"].ToString());            
        }

        public override DataRow annaDataRow()
        {
            return annaDataRow(tableTyyppi());
        }

        public override DataRow annaDataRow(DataTable taulu)
        {
            // NewRow only creates a detached row with this table's schema; the caller must add it
            // to taulu.Rows for it to become part of the table.
            DataRow palvelu = taulu.NewRow();
            palvelu["palvelutyyppi_id"] = palvelutyyppi_id;
            palvelu["nimi"] = nimi;
            palvelu["hinta"] = hinta;
            palvelu["kesto"] = kesto;
            palvelu["poistettu"] = poistettu;
            // The timestamp is written in the sortable "s" pattern (yyyy-MM-ddTHH:mm:ss), which
            // drops fractions of a second.
            palvelu["aikatunniste"] = aikatunniste.ToString("s");
            palvelu["alv"] = alv;
            palvelu["jarjestys_id"] = jarjestys_id;
            return palvelu;
        }

        public static DataTable tableTyyppi()
        {
            const String integerTyyppi = "System.Int32";
            const String doubleTyyppi = "System.Double";
            const String stringTyyppi = "System.String";
            const String timedateTyyppi = "System.DateTime";

            DataTable palvelut = new DataTable("palvelutyypit");
            // A length of -1 leaves MaxLength unset; only nimi is limited, to 35 characters.
            lisaaDataColumnTableen("palvelutyyppi_id", integerTyyppi, palvelut, -1);
            lisaaDataColumnTableen("nimi", stringTyyppi, palvelut, 35);
            lisaaDataColumnTableen("hinta", doubleTyyppi, palvelut, -1);
            lisaaDataColumnTableen("kesto", integerTyyppi, palvelut, -1);
            lisaaDataColumnTableen("poistettu", integerTyyppi, palvelut, -1);
            lisaaDataColumnTableen("aikatunniste", timedateTyyppi, palvelut, -1);
            lisaaDataColumnTableen("alv", integerTyyppi, palvelut, -1);
            lisaaDataColumnTableen("jarjestys_id", integerTyyppi, palvelut, -1);
            // With palvelutyyppi_id as the primary key, two rows with the same id cannot both be
            // added to one table.
            palvelut.PrimaryKey = new DataColumn[] { palvelut.Columns["palvelutyyppi_id"] };
            return palvelut;

        }

        /// <summary>
        /// Resolves tietotyyppi with Type.GetType and sets MaxLength only for a positive pituus.
        /// The column is added only when table is not null, but it is returned either way.
        /// </summary>
        private static DataColumn lisaaDataColumnTableen(String sarakkeen_nimi, String tietotyyppi, DataTable table, int pituus)
        {
            DataColumn dcol = new DataColumn();
            dcol.DataType = Type.GetType(tietotyyppi);
            dcol.ColumnName = sarakkeen_nimi;
            if (pituus > 0)
            {
                dcol.MaxLength = pituus;
            }
            if (table != null)
            {
                table.Columns.Add(dcol);
            }
            return dcol;
        }

        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }

        public override int annaId()
        {
            return palvelutyyppi_id;
        }

        public override void asetaId(int uusiId)
        {
            palvelutyyppi_id = uusiId;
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
        /// Any nonzero poistettu puts the name in parentheses, so a name "Basic" becomes "(Basic)".
        /// </summary>
        public override string ToString()
        {
            if (poistettu == 0)
            {
                return Nimi;
            }
            else
            {
                return "(" + Nimi + ")";
            }
        }

        public int Palvelutyyppi_id
        {
            get
            {
                return palvelutyyppi_id;
            }
            set
            {
                palvelutyyppi_id = value;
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

        public int Kesto
        {
            get
            {
                return kesto;
            }
            set
            {
                kesto = value;
            }
        }

        public double Hinta
        {
            get
            {
                return hinta;
            }
            set
            {
                hinta = value;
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

        public int Alv
        {
            get
            {
                return alv;
            }
            set
            {
                alv = value;
            }
        }

        public int Jarjestys_id
        {
            get
            {
                return jarjestys_id;
            }
            set
            {
                jarjestys_id = value;
            }
        }
    }
}
