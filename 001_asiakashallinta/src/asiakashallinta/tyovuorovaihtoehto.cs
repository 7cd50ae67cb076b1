/*
 * Models a work-shift option: a named validity range, a start and end time for each weekday, and
 * the integer fields vain_nettivaraus, lukittu and oletus_ryhma_id. Like Tyovuorolista, it
 * round-trips through a DataRow whose schema comes from tableTyyppi. Dates are written as sortable
 * "s" strings and read back with Convert.ToDateTime. AlkuAika and LoppuAika return the stored time
 * for a given day's weekday, and annaTooltipTeksti renders the whole week as translated text. The
 * Tietotyyppi overrides expose the id and timestamp and can replace oletus_ryhma_id when it
 * matches a given lokaaliId.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace asiakashallinta
{
    public class Tyovuorovaihtoehto : Tietotyyppi
    {
        /// <summary>
        /// Primary key; it stays 0 until set through asetaId, lueDataRow or the property, and the
        /// copy constructor does not carry it over.
        /// </summary>
        int vaihtoehto_id;        
        /// <summary>
        /// Default validity bounds lie far apart; the copy constructor copies both from the source.
        /// </summary>
        DateTime alkaa = new DateTime(2000, 1, 1, 0, 0, 0);
        DateTime paattyy = new DateTime(3000, 1, 1, 0, 0, 0);
        /// <summary>
        /// Takes the local time at construction, including in the copy constructor, which does not
        /// copy it.
        /// </summary>
        DateTime aikatunniste = DateTime.Now;
        int poistettu;
        string nimi = "Uusi työvuorovaihtoehto";
        int vain_nettivaraus;
        /// <summary>
        /// Each weekday defaults to 08:00-16:00 on one fixed date. annaTooltipTeksti reads only the
        /// time of day, while AlkuAika and LoppuAika return the whole value, date included.
        /// </summary>
        DateTime ma_alkaa = new DateTime(2000, 1, 1, 8, 0, 0);
        DateTime ma_loppuu = new DateTime(2000, 1, 1, 16, 0, 0);
        DateTime ti_alkaa = new DateTime(2000, 1, 1, 8, 0, 0);
        DateTime ti_loppuu = new DateTime(2000, 1, 1, 16, 0, 0);
        DateTime ke_alkaa = new DateTime(2000, 1, 1, 8, 0, 0);
        DateTime ke_loppuu = new DateTime(2000, 1, 1, 16, 0, 0);
        DateTime to_alkaa = new DateTime(2000, 1, 1, 8, 0, 0);
        DateTime to_loppuu = new DateTime(2000, 1, 1, 16, 0, 0);
        DateTime pe_alkaa = new DateTime(2000, 1, 1, 8, 0, 0);
        DateTime pe_loppuu = new DateTime(2000, 1, 1, 16, 0, 0);
        DateTime la_alkaa = new DateTime(2000, 1, 1, 8, 0, 0);
        DateTime la_loppuu = new DateTime(2000, 1, 1, 16, 0, 0);
        DateTime su_alkaa = new DateTime(2000, 1, 1, 8, 0, 0);
        DateTime su_loppuu = new DateTime(2000, 1, 1, 16, 0, 0);
        /// <summary>
        /// The copy constructor resets this to 0 instead of copying it.
        /// </summary>
        int lukittu = 0;
        /// <summary>
        /// The copy constructor does not copy this, so a copy starts at 0. paivitaRiippuvuus
        /// rewrites it and onkoSynkronoitavissa checks it.
        /// </summary>
        int oletus_ryhma_id;


        public Tyovuorovaihtoehto()
        {
        }

        /// <summary>
        /// Copies the validity range, vain_nettivaraus and all fourteen weekday times from vanha.
        /// Id, poistettu and oletus_ryhma_id stay 0 and aikatunniste is the construction time, so
        /// the copy never shares vanha's id.
        /// </summary>
        public Tyovuorovaihtoehto(Tyovuorovaihtoehto vanha)
        {
            this.Alkaa = vanha.Alkaa;
            this.Paattyy = vanha.Paattyy;
            // The translated suffix is appended with no separator, so any spacing must come from
            // the translation itself.
            this.Nimi = vanha.Nimi + Translator.Translate("Tyovuorovaihtoehto", "kopio");
            this.Vain_nettivaraus = vanha.Vain_nettivaraus;
            this.Ma_alkaa = vanha.Ma_alkaa;
            this.Ma_loppuu = vanha.Ma_loppuu;
            this.Ti_alkaa = vanha.Ti_alkaa;
            this.Ti_loppuu = vanha.Ti_loppuu;
            this.Ke_alkaa = vanha.Ke_alkaa;
            this.Ke_loppuu = vanha.Ke_loppuu;
            this.To_alkaa = vanha.To_alkaa;
            this.To_loppuu = vanha.To_loppuu;
            this.Pe_alkaa = vanha.Pe_alkaa;
            this.Pe_loppuu = vanha.Pe_loppuu;
            this.La_alkaa = vanha.La_alkaa;
            this.La_loppuu = vanha.La_loppuu;
            this.Su_alkaa = vanha.Su_alkaa;
            this.Su_loppuu = vanha.Su_loppuu;
            // Whatever vanha.Lukittu was, the copy starts with lukittu 0.
            this.lukittu = 0;
        }

        public Tyovuorovaihtoehto(System.Data.DataRow row)
        {
            lueDataRow(row);
        }


        /// <summary>
        /// Reads every column that annaDataRow writes, each by name, so the order of these lines
        /// does not matter. An int column holding DBNull becomes an empty string that
        /// Convert.ToInt32 rejects, and a missing column name makes the DataRow indexer throw.
        /// </summary>
        public override void lueDataRow(DataRow row)
        {
            vaihtoehto_id = Convert.ToInt32(row["vaihtoehto_id"].ToString());
            alkaa = Convert.ToDateTime(row["alkaa"]);
            paattyy = Convert.ToDateTime(row["paattyy"]);
            aikatunniste = Convert.ToDateTime(row["aikatunniste"]);
            poistettu = Convert.ToInt32(row["poistettu"].ToString());
            nimi = row["nimi"].ToString();
            vain_nettivaraus = Convert.ToInt32(row["vain_nettivaraus"].ToString());
            ma_alkaa = Convert.ToDateTime(row["ma_alkaa"]);
            ma_loppuu = Convert.ToDateTime(row["ma_loppuu"]);
            ti_alkaa = Convert.ToDateTime(row["ti_alkaa"]);
            ti_loppuu = Convert.ToDateTime(row["ti_loppuu"]);
            ke_alkaa = Convert.ToDateTime(row["ke_alkaa"]);
            ke_loppuu = Convert.ToDateTime(row["ke_loppuu"]);
            to_alkaa = Convert.ToDateTime(row["to_alkaa"]);
            to_loppuu = Convert.ToDateTime(row["to_loppuu"]);
            pe_alkaa = Convert.ToDateTime(row["pe_alkaa"]);
            pe_loppuu = Convert.ToDateTime(row["pe_loppuu"]);
            la_alkaa = Convert.ToDateTime(row["la_alkaa"]);
            la_loppuu = Convert.ToDateTime(row["la_loppuu"]);
            su_alkaa = Convert.ToDateTime(row["su_alkaa"]);
            su_loppuu = Convert.ToDateTime(row["su_loppuu"]);
            oletus_ryhma_id = Convert.ToInt32(row["oletus_ryhma_id"].ToString());
            lukittu = Convert.ToInt32(row["lukittu"].ToString());       

        }

        /// <summary>
        /// Builds a fresh table named tyovuorovaihtoehdot with 23 columns on every call. The locals
        /// only carry .NET type names for AppUtilities.CreateColumn, and the local named DateTime
        /// hides the type name inside this method.
        /// </summary>
        public static DataTable tableTyyppi()
        {
            string Int = "System.Int32";
            string varchar = "System.String";
            string DateTime = "System.DateTime";

            DataTable taulu = new DataTable("tyovuorovaihtoehdot");
            AppUtilities.CreateColumn("vaihtoehto_id", Int, taulu, -1);
            AppUtilities.CreateColumn("alkaa", DateTime, taulu, -1);
            AppUtilities.CreateColumn("paattyy", DateTime, taulu, -1);
            AppUtilities.CreateColumn("aikatunniste", DateTime, taulu, -1);
            AppUtilities.CreateColumn("poistettu", Int, taulu, -1);
            AppUtilities.CreateColumn("nimi", varchar, taulu, 250);
            AppUtilities.CreateColumn("vain_nettivaraus", Int, taulu, -1);
            AppUtilities.CreateColumn("ma_alkaa", DateTime, taulu, -1);
            AppUtilities.CreateColumn("ma_loppuu", DateTime, taulu, -1);
            AppUtilities.CreateColumn("ti_alkaa", DateTime, taulu, -1);
            AppUtilities.CreateColumn("ti_loppuu", DateTime, taulu, -1);
            AppUtilities.CreateColumn("ke_alkaa", DateTime, taulu, -1);
            AppUtilities.CreateColumn("ke_loppuu", DateTime, taulu, -1);
            AppUtilities.CreateColumn("to_alkaa", DateTime, taulu, -1);
            AppUtilities.CreateColumn("to_loppuu", DateTime, taulu, -1);
            AppUtilities.CreateColumn("pe_alkaa", DateTime, taulu, -1);
            AppUtilities.CreateColumn("pe_loppuu", DateTime, taulu, -1);
            AppUtilities.CreateColumn("la_alkaa", DateTime, taulu, -1);
            AppUtilities.CreateColumn("la_loppuu", DateTime, taulu, -1);
            AppUtilities.CreateColumn("su_alkaa", DateTime, taulu, -1);
            AppUtilities.CreateColumn("su_loppuu", DateTime, taulu, -1);
            AppUtilities.CreateColumn("lukittu", Int, taulu, -1);
            AppUtilities.CreateColumn("oletus_ryhma_id", Int, taulu, -1);
            
            // With vaihtoehto_id as primary key, rows added to the same table must have distinct
            // ids.
            taulu.PrimaryKey = new DataColumn[] { taulu.Columns["vaihtoehto_id"] };

            return taulu;
        }

        /// <summary>
        /// Each call makes a new table, so the returned row sits in its own detached table; pass a
        /// shared table to the overload to collect several rows.
        /// </summary>
        public override DataRow annaDataRow()
        {
            return annaDataRow(tableTyyppi());
        }

        /// <summary>
        /// NewRow gives a row with the table's schema but does not add it to the table. The "s"
        /// format writes yyyy-MM-ddTHH:mm:ss regardless of culture, so fractions of a second are
        /// lost on each round trip.
        /// </summary>
        public override DataRow annaDataRow(DataTable taulu)
        {
            DataRow rivi = taulu.NewRow();
            rivi["vaihtoehto_id"] = vaihtoehto_id;           
            rivi["alkaa"] = alkaa.ToString("s");
            rivi["paattyy"] = paattyy.ToString("s");
            rivi["aikatunniste"] = aikatunniste.ToString("s");
            rivi["poistettu"] = poistettu;
            rivi["nimi"] = nimi;
            rivi["vain_nettivaraus"] = vain_nettivaraus;
            rivi["ma_alkaa"] = ma_alkaa.ToString("s");
            rivi["ma_loppuu"] = ma_loppuu.ToString("s");
            rivi["ti_alkaa"] = ti_alkaa.ToString("s");
            rivi["ti_loppuu"] = ti_loppuu.ToString("s");
            rivi["ke_alkaa"] = ke_alkaa.ToString("s");
            rivi["ke_loppuu"] = ke_loppuu.ToString("s");
            rivi["to_alkaa"] = to_alkaa.ToString("s");
            rivi["to_loppuu"] = to_loppuu.ToString("s");
            rivi["pe_alkaa"] = pe_alkaa.ToString("s");
            rivi["pe_loppuu"] = pe_loppuu.ToString("s");
            rivi["la_alkaa"] = la_alkaa.ToString("s");
            rivi["la_loppuu"] = la_loppuu.ToString("s");
            rivi["su_alkaa"] = su_alkaa.ToString("s");
            rivi["su_loppuu"] = su_loppuu.ToString("s");
            rivi["lukittu"] = lukittu;
            rivi["oletus_ryhma_id"] = oletus_ryhma_id;

            return rivi;
        }

        /// <summary>
        /// Uses only the weekday of paiva. The returned value keeps its own stored date part, not
        /// paiva's, so callers that need a moment on paiva must combine its date with this time of
        /// day. For example, any Wednesday returns ke_alkaa.
        /// </summary>
        public DateTime AlkuAika(DateTime paiva)
        {
            switch (paiva.DayOfWeek)
            {
                case System.DayOfWeek.Sunday: 
                    return su_alkaa;
                case System.DayOfWeek.Monday: 
                    return ma_alkaa;
                case System.DayOfWeek.Tuesday: 
                    return ti_alkaa;
                case System.DayOfWeek.Wednesday: 
                    return ke_alkaa;
                case System.DayOfWeek.Thursday: 
                    return to_alkaa;
                case System.DayOfWeek.Friday: 
                    return pe_alkaa;
                case System.DayOfWeek.Saturday: 
                    return la_alkaa;                
                // Reached only for a DayOfWeek outside Sunday to Saturday, such as an integer 7
                // cast to DayOfWeek, and then returns the current local time.
                default: 
                    return DateTime.Now;
            }
        }

        /// <summary>
        /// Mirrors AlkuAika for end times. An end stored as 23:59:59 is returned as is; only
        /// annaTooltipTeksti shows it as 24:00.
        /// </summary>
        public DateTime LoppuAika(DateTime paiva)
        {
            switch (paiva.DayOfWeek)
            {
                case System.DayOfWeek.Sunday:
                    return su_loppuu;
                case System.DayOfWeek.Monday:
                    return ma_loppuu;
                case System.DayOfWeek.Tuesday:
                    return ti_loppuu;
                case System.DayOfWeek.Wednesday:
                    return ke_loppuu;
                case System.DayOfWeek.Thursday:
                    return to_loppuu;
                case System.DayOfWeek.Friday:
                    return pe_loppuu;
                case System.DayOfWeek.Saturday:
                    return la_loppuu;
                default:
                    return DateTime.Now;
            }
        }

        /// <summary>
        /// Display text is just the name, with no lookups, so a copy shows the name with its
        /// translated suffix.
        /// </summary>
        public override string ToString()
        {
            return this.Nimi;
        }

        /// <summary>
        /// Builds one line per weekday from Monday to Sunday, each labelled with Translator text
        /// and joined with CRLF. An end time with hour 0 and minute 0 (seconds ignored) prints the
        /// translated absent text. Otherwise the line reads "start - end" in HH:mm. With the
        /// defaults, every line reads "label: 08:00 - 16:00".
        /// </summary>
        public string annaTooltipTeksti()
        {
            // tooltip
            string tooltipteksti = "";
            // Absence depends only on the end time: start 08:00 with end 00:00 still prints the
            // absent text, and the start is never shown.
            if (this.ma_loppuu.Hour == 0 && this.ma_loppuu.Minute == 0)
            {
                tooltipteksti = tooltipteksti + Translator.Translate("Yleiset", "maanantai") + ": " + Translator.Translate("Tyoryhmalomake", "ei_paikalla") + "\r\n";
            }
            else
            {
                // The end goes through aikaKeskiyoksi so that 23:59:59 shows as 24:00. The start
                // is formatted plainly, so a start of 00:00 shows as 00:00.
                tooltipteksti = tooltipteksti + Translator.Translate("Yleiset", "maanantai") + ": " + this.ma_alkaa.ToString("HH:mm") + " - " + this.aikaKeskiyoksi(this.ma_loppuu) + "\r\n";
            }


            if (this.ti_loppuu.Hour == 0 && this.ti_loppuu.Minute == 0)
            {
                tooltipteksti = tooltipteksti + Translator.Translate("Yleiset", "tiistai") + ": " + Translator.Translate("Tyoryhmalomake", "ei_paikalla") + "\r\n";
            }
            else
            {
                tooltipteksti = tooltipteksti + Translator.Translate("Yleiset", "tiistai") + ": " + this.ti_alkaa.ToString("HH:mm") + " - " + this.aikaKeskiyoksi(this.ti_loppuu) + "\r\n";
            }


            if (this.ke_loppuu.Hour == 0 && this.ke_loppuu.Minute == 0)
            {
                tooltipteksti = tooltipteksti + Translator.Translate("Yleiset", "keskiviikko") + ": " + Translator.Translate("Tyoryhmalomake", "ei_paikalla") + "\r\n";
            }
            else
            {
                tooltipteksti = tooltipteksti + Translator.Translate("Yleiset", "keskiviikko") + ": " + this.ke_alkaa.ToString("HH:mm") + " - " + this.aikaKeskiyoksi(this.ke_loppuu) + "\r\n";
            }

            if (this.to_loppuu.Hour == 0 && this.to_loppuu.Minute == 0)
            {
                tooltipteksti = tooltipteksti + Translator.Translate("Yleiset", "torstai") + ": " + Translator.Translate("Tyoryhmalomake", "ei_paikalla") + "\r\n";
            }
            else
            {
                tooltipteksti = tooltipteksti + Translator.Translate("Yleiset", "torstai") + ": " + this.to_alkaa.ToString("HH:mm") + " - " + this.aikaKeskiyoksi(this.to_loppuu) + "\r\n";
            }

            if (this.pe_loppuu.Hour == 0 && this.pe_loppuu.Minute == 0)
            {
                tooltipteksti = tooltipteksti + Translator.Translate("Yleiset", "perjantai") + ": " + Translator.Translate("Tyoryhmalomake", "ei_paikalla") + "\r\n";
            }
            else
            {
                tooltipteksti = tooltipteksti + Translator.Translate("Yleiset", "perjantai") + ": " + this.pe_alkaa.ToString("HH:mm") + " - " + this.aikaKeskiyoksi(this.pe_loppuu) + "\r\n";
            }

            if (this.la_loppuu.Hour == 0 && this.la_loppuu.Minute == 0)
            {
                tooltipteksti = tooltipteksti + Translator.Translate("Yleiset", "lauantai") + ": " + Translator.Translate("Tyoryhmalomake", "ei_paikalla") + "\r\n";
            }
            else
            {
                tooltipteksti = tooltipteksti + Translator.Translate("Yleiset", "lauantai") + ": " + this.la_alkaa.ToString("HH:mm") + " - " + this.aikaKeskiyoksi(this.la_loppuu) + "\r\n";
            }

            // Same test for Sunday, but with no trailing CRLF, so the text does not end in an
            // empty line.
            if (this.su_loppuu.Hour == 0 && this.su_loppuu.Minute == 0)
            {
                tooltipteksti = tooltipteksti + Translator.Translate("Yleiset", "sunnuntai") + ": " + Translator.Translate("Tyoryhmalomake", "ei_paikalla");
            }
            else
            {
                tooltipteksti = tooltipteksti + Translator.Translate("Yleiset", "sunnuntai") + ": " + this.su_alkaa.ToString("HH:mm") + " - " + this.aikaKeskiyoksi(this.su_loppuu);
            }


            return tooltipteksti;
        }

        /// <summary>
        /// Only exactly 23:59:59 maps to "24:00", with milliseconds ignored. 23:59:58 or 23:59:00
        /// prints "23:59", so an end meant as midnight must be stored with that exact second.
        /// </summary>
        private string aikaKeskiyoksi(DateTime aika)
        {
            if (aika.Hour == 23 && aika.Minute == 59 && aika.Second == 59)
                return "24:00";
            return aika.ToString("HH:mm");
        }

        /// <summary>
        /// Returns a new, empty schema table on each call rather than a shared instance.
        /// </summary>
        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }

        public override int annaId()
        {
            return vaihtoehto_id;
        }

        /// <summary>
        /// Lets GeneerinenDAO or a caller replace the key, for example after a save assigns a new
        /// id.
        /// </summary>
        public override void asetaId(int uusiId)
        {
            vaihtoehto_id = uusiId;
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
        /// Acts only for Tyoryhma, and only when oletus_ryhma_id equals lokaaliId. For example,
        /// lokaaliId -5 and nettiId 12 turn -5 into 12; any other value or type is left alone.
        /// </summary>
        public override void paivitaRiippuvuus(Type riippuvuusTyyppi, int lokaaliId, int nettiId)
        {
            if (riippuvuusTyyppi == typeof(Tyoryhma))
            {
                if (this.Oletus_ryhma_id == lokaaliId)
                    this.Oletus_ryhma_id = nettiId;
            }
        }

        /// <summary>
        /// Lists Tyoryhma as the single dependency, the only type paivitaRiippuvuus handles.
        /// </summary>
        public override List<Type> annaRiippuvuudet()
        {
            List<Type> riippuvuudet = new List<Type>();
            riippuvuudet.Add(typeof(Tyoryhma));
            return riippuvuudet;
        }

        /// <summary>
        /// Returns true for -1, 0 and any positive oletus_ryhma_id; -2 and below return false. A
        /// copy from the copy constructor holds 0, so it passes.
        /// </summary>
        public override bool onkoSynkronoitavissa()
        {
            // jos ryhmä ei ole vielä synkronoitu, ei tyovuoroa voi synkronoida
            return this.Oletus_ryhma_id > -2;
        }

        /// <summary>
        /// Plain wrappers with no validation. Setting a day's end to 00:00 through these is what
        /// annaTooltipTeksti reads as absent.
        /// </summary>
        public int Vaihtoehto_id { get => vaihtoehto_id; set => vaihtoehto_id = value; }
        public DateTime Alkaa { get => alkaa; set => alkaa = value; }
        public DateTime Paattyy { get => paattyy; set => paattyy = value; }
        public DateTime Aikatunniste { get => aikatunniste; set => aikatunniste = value; }
        public int Poistettu { get => poistettu; set => poistettu = value; }
        public string Nimi { get => nimi; set => nimi = value; }
        public int Vain_nettivaraus { get => vain_nettivaraus; set => vain_nettivaraus = value; }
        public DateTime Ma_alkaa { get => ma_alkaa; set => ma_alkaa = value; }
        public DateTime Ma_loppuu { get => ma_loppuu; set => ma_loppuu = value; }
        public DateTime Ti_alkaa { get => ti_alkaa; set => ti_alkaa = value; }
        public DateTime Ti_loppuu { get => ti_loppuu; set => ti_loppuu = value; }
        public DateTime Ke_alkaa { get => ke_alkaa; set => ke_alkaa = value; }
        public DateTime Ke_loppuu { get => ke_loppuu; set => ke_loppuu = value; }
        public DateTime To_alkaa { get => to_alkaa; set => to_alkaa = value; }
        public DateTime To_loppuu { get => to_loppuu; set => to_loppuu = value; }
        public DateTime Pe_alkaa { get => pe_alkaa; set => pe_alkaa = value; }
        public DateTime Pe_loppuu { get => pe_loppuu; set => pe_loppuu = value; }
        public DateTime La_alkaa { get => la_alkaa; set => la_alkaa = value; }
        public DateTime La_loppuu { get => la_loppuu; set => la_loppuu = value; }
        public DateTime Su_alkaa { get => su_alkaa; set => su_alkaa = value; }
        public DateTime Su_loppuu { get => su_loppuu; set => su_loppuu = value; }
        public int Lukittu { get => lukittu; set => lukittu = value; }
        public int Oletus_ryhma_id { get => oletus_ryhma_id; set => oletus_ryhma_id = value; }
    }        
}
