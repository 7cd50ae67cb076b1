/*
 * Suorakorvaus holds a set of header fields (names with phone, address, IBAN and BIC, identifier,
 * reference, date, lock and deletion flags, timestamp) plus a list of SuorakorvausRivi lines. The
 * header maps to and from a DataRow of the "suorakorvaukset" table through tableTyyppi,
 * annaDataRow and lueDataRow. Rivit is not part of that row and has to be filled separately. Each
 * of the three total methods sums one amount over Rivit and returns 0 when Rivit is null.
 */
using System;
using System.Collections.Generic;
using log4net;
using System.Data;

namespace asiakashallinta
{
    /**
     * Datatyyppi, joka vastaa suoralaskualtaan laskun tietoja
     * */
    public class Suorakorvaus : Tietotyyppi
    {
        /// <summary>
        /// Stays 0 until asetaId or the property setter assigns an id, since the default
        /// constructor sets nothing.
        /// </summary>
        private int suorakorvaus_id;
        private String antaja_nimi_puh;
        private String osoite;
        private String iban_tilinro;
        private String tunniste;
        private String laatija_nimi_puh;
        private String bic_pankkitunniste;
        private String viitenro;
        private DateTime paivamaara;
        private int lukittu;
        private DateTime aikatunniste;
        private int poistettu;
        /// <summary>
        /// Null until assigned through Rivit; lueDataRow does not read it and annaDataRow does not
        /// write it.
        /// </summary>
        private List<SuorakorvausRivi> rivit;

        /// <summary>
        /// Leaves every field at its default: id and flags 0, strings null, dates DateTime.MinValue
        /// and Rivit null.
        /// </summary>
        public Suorakorvaus()
	{
	}

        public Suorakorvaus(DataRow row)
        {
            lueDataRow(row);
        }

        /// <summary>
        /// Text fields go through ToString, so a DBNull cell becomes an empty string. paivamaara
        /// and aikatunniste are converted from the cell object itself rather than from its text,
        /// and Rivit is left untouched.
        /// </summary>
        public override void lueDataRow(DataRow row)
        {
            suorakorvaus_id = Convert.ToInt32(row["suorakorvaus_id"].ToString());
            antaja_nimi_puh = row["antaja_nimi_puh"].ToString();
            osoite = row["osoite"].ToString();
            iban_tilinro = row["iban_tilinro"].ToString();
            tunniste = row["tunniste"].ToString();
            laatija_nimi_puh = row["laatija_nimi_puh"].ToString();
            bic_pankkitunniste = row["bic_pankkitunniste"].ToString();
            viitenro = row["viitenro"].ToString();
            paivamaara = Convert.ToDateTime(row["paivamaara"]);
            lukittu = Convert.ToInt32(row["lukittu"].ToString());
            aikatunniste = Convert.ToDateTime(row["aikatunniste"]);
            poistettu = Convert.ToInt32(row["poistettu"].ToString());
        }

        public static DataTable tableTyyppi()
        {
            const String integerTyyppi = "System.Int32";
            const String stringTyyppi = "System.String";
            const String timedateTyyppi = "System.DateTime";

            DataTable table = new DataTable("suorakorvaukset");
            // The name/phone and address columns are capped at 100 characters; the account,
            // identifier, bank code and reference columns are capped at 20.
            AppUtilities.CreateColumn("suorakorvaus_id", integerTyyppi, table, -1);
            AppUtilities.CreateColumn("antaja_nimi_puh", stringTyyppi, table, 100);
            AppUtilities.CreateColumn("osoite", stringTyyppi, table, 100);
            AppUtilities.CreateColumn("iban_tilinro", stringTyyppi, table, 20);
            AppUtilities.CreateColumn("tunniste", stringTyyppi, table, 20);
            AppUtilities.CreateColumn("laatija_nimi_puh", stringTyyppi, table, 100);
            AppUtilities.CreateColumn("bic_pankkitunniste", stringTyyppi, table, 20);
            AppUtilities.CreateColumn("viitenro", stringTyyppi, table, 20);
            AppUtilities.CreateColumn("paivamaara", timedateTyyppi, table, -1);
            AppUtilities.CreateColumn("lukittu", integerTyyppi, table, -1);
            AppUtilities.CreateColumn("aikatunniste", timedateTyyppi, table, -1);
            AppUtilities.CreateColumn("poistettu", integerTyyppi, table, -1);
            // With suorakorvaus_id as the primary key, one table cannot hold two headers with the
            // same id.
            table.PrimaryKey = new DataColumn[] { table.Columns["suorakorvaus_id"]};
            return table;

        }

        /// <summary>
        /// Builds a fresh schema only to produce a detached row of it.
        /// </summary>
        public override DataRow annaDataRow()
        {
            return annaDataRow(tableTyyppi());
        }

        public override DataRow annaDataRow(DataTable taulu)
        {
            // The row is created with taulu's schema but not added to it; the caller adds it to
            // taulu.Rows if needed.
            DataRow suorakorvaus = taulu.NewRow();
            suorakorvaus["suorakorvaus_id"] = suorakorvaus_id;
            suorakorvaus["antaja_nimi_puh"] = antaja_nimi_puh;
            suorakorvaus["osoite"] = osoite;
            suorakorvaus["iban_tilinro"] = iban_tilinro;
            suorakorvaus["tunniste"] = tunniste;
            suorakorvaus["laatija_nimi_puh"] = laatija_nimi_puh;
            suorakorvaus["bic_pankkitunniste"] = bic_pankkitunniste;
            suorakorvaus["viitenro"] = viitenro;
            // Dates are stored in the sortable "s" pattern, dropping fractions of a second.
            suorakorvaus["paivamaara"] = paivamaara.ToString("s");
            suorakorvaus["lukittu"] = lukittu;           
            suorakorvaus["aikatunniste"] = aikatunniste.ToString("s");
            suorakorvaus["poistettu"] = poistettu;
            return suorakorvaus;
        }

        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }

        public override int annaId()
        {
            return suorakorvaus_id;
        }

        public override void asetaId(int uusiId)
        {
            suorakorvaus_id = uusiId;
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
        /// Sums Kustannukset over Rivit. For example, lines with 50.0 and 30.5 give 80.5; an empty
        /// list gives 0.0 and a null list 0.
        /// </summary>
        public double kustannuksetYht()
        {
            double yht = 0.0;
            if (Rivit == null)
            {
                return 0;
            }
            foreach (SuorakorvausRivi l in Rivit)
            {
                yht += l.Kustannukset;
            }            
            return yht;
        }

        /// <summary>
        /// Sums Korvaus the same way, with the same results for an empty or null list.
        /// </summary>
        public double korvausYht()
        {
            double yht = 0.0;
            if (Rivit == null)
            {
                return 0;
            }
            foreach (SuorakorvausRivi l in Rivit)
            {
                yht += l.Korvaus;
            }
            return yht;
        }

        /// <summary>
        /// Sums Omavastuu the same way. The three totals are computed independently, and nothing
        /// here checks that they agree with each other.
        /// </summary>
        public double omavastuuYht()
        {
            double yht = 0.0;
            if (Rivit == null)
            {
                return 0;
            }
            foreach (SuorakorvausRivi l in Rivit)
            {
                yht += l.Omavastuu;
            }
            return yht;
        }

        public int Suorakorvaus_id
        {
            get
            {
                return suorakorvaus_id;
            }
            set
            {
                suorakorvaus_id = value;
            }
        }

        public string Antaja_nimi_puh
        {
            get
            {
                return antaja_nimi_puh;
            }
            set
            {
                antaja_nimi_puh = value;
            }
        }

        public string Osoite
        {
            get
            {
                return osoite;
            }
            set
            {
                osoite = value;
            }
        }

        public string Iban_tilinro
        {
            get
            {
                return iban_tilinro;
            }
            set
            {
                iban_tilinro = value;
            }
        }

        public string Tunniste
        {
            get
            {
                return tunniste;
            }
            set
            {
                tunniste = value;
            }
        }

        public string Laatija_nimi_puh
        {
            get
            {
                return laatija_nimi_puh;
            }
            set
            {
                laatija_nimi_puh = value;
            }
        }

        public string Bic_pankkitunniste
        {
            get
            {
                return bic_pankkitunniste;
            }
            set
            {
                bic_pankkitunniste = value;
            }
        }

        public string Viitenro
        {
            get
            {
                return viitenro;
            }
            set
            {
                viitenro = value;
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

        public int Lukittu
        {
            get
            {
                return lukittu;
            }
            set
            {
                lukittu = value;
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

        /// <summary>
        /// The list is held by reference, so lines added to it after assignment are included in the
        /// totals.
        /// </summary>
        public List<SuorakorvausRivi> Rivit
        {
            get
            {
                return rivit;
            }
            set
            {
                rivit = value;
            }
        }
    }
}
