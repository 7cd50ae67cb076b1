/*
 * Stores one invoice, converts it to and from a row of the laskut table, and draws it as a printed
 * invoice of one or two pages with a payment slip at the page bottom. tulostaLasku runs once per
 * page: it reloads the invoice's items, sorts them into visits, reservations, stock events and
 * other lines, and resumes from TapahtumiaTulostettu, so that counter and TulostusSivu must be
 * zero before the first page. Only page one calls tulostaLaskunAlaosa, which draws the totals, the
 * extra texts and the slip. luoXpsPdf passes a batch through static fields to a static PrintPage
 * handler, then converts each XPS file to PDF and pairs it with an email address.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.IO;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Printing;
using log4net;
using Utils.MessageBoxExLib;

namespace asiakashallinta
{
    /// <summary>
    /// Extends Tietotyyppi. The overrides near the end (annaTaulu, annaId, asetaId, the timestamp
    /// pair, paivitaRiippuvuus, annaRiippuvuudet, onkoSynkronoitavissa) expose the id, timestamp
    /// and foreign keys to generic code that works on Tietotyyppi objects.
    /// </summary>
    public class Lasku : Tietotyyppi
    {
        /// <summary>
        /// One logger shared by all instances; only luoXpsPdf writes to it.
        /// </summary>
        private static ILog log = LogManager.GetLogger(typeof(Lasku));

        /// <summary>
        /// Invoice number. A negative value is printed as its absolute value plus 10000 in the
        /// header, on the slip and in file names, so -7 prints as 10007.
        /// </summary>
        private int lasku_id;
        /// <summary>
        /// Customer the invoice belongs to. paivitaRiippuvuus and onkoSynkronoitavissa treat it as
        /// a foreign key.
        /// </summary>
        private int asiakas_id;
        private int tyontekija_id;
        private double summa;
        /// <summary>
        /// saaja, tilinumero, pankin_nimi and bic take the current Settings values when an instance
        /// is built, so a new invoice starts with the first configured account. lueDataRow replaces
        /// them with the stored values.
        /// </summary>
        private String saaja = Settings.CompanyName;
        private String tilinumero = Settings.Account1Number;
        /// <summary>
        /// Starts empty. lisaaViitenumero fills it, and tulostaViitenumero replaces null with an
        /// empty string before grouping.
        /// </summary>
        private String viitenumero = "";
        private DateTime paivamaara;
        private DateTime erapaiva;
        private DateTime aikatunniste;
        private int poistettu;
        /// <summary>
        /// Older paid marker. Any positive value makes maksettuYhteensa skip the payment rows, and
        /// muutaUudeksiLuettaessa copies it into maksutapa_id.
        /// </summary>
        private int maksettu;
        private int lahetetty;
        /// <summary>
        /// Paid amount, used only when maksettu is positive. A value of 0.0 in that case means the
        /// whole invoice total counts as paid.
        /// </summary>
        private double maksettu_summa;
        /// <summary>
        /// Payer customer. The email and file-name lookups treat 0 as no separate payer; the print
        /// handler treats both 0 and -1 that way.
        /// </summary>
        private int maksaja_id;
        /// <summary>
        /// Values 1 to 6 get a name from maksutapaTekstina. The header shows the payment method row
        /// only when this value is positive.
        /// </summary>
        private int maksutapa_id;
        private String pankin_nimi = Settings.Account1Bank;
        private String bic = Settings.Tili1_bic;
        /// <summary>
        /// Free texts printed under the totals. Each is drawn only when its bit in
        /// tulosta_lisatiedot is set.
        /// </summary>
        private String lisatiedot1 = "";
        private String lisatiedot2 = "";
        /// <summary>
        /// Bit flags: 1 prints lisatiedot1 and 2 prints lisatiedot2. Each set bit also shrinks the
        /// page-one item area by that text's length divided by five. Other bits are ignored.
        /// </summary>
        private int tulosta_lisatiedot;
        /// <summary>
        /// Bit flags. Bit 1 adds the person's name under Teksti6 in both address blocks. Bit 2,
        /// when a payer is given, prints the invoice's own customer above the payer's address and
        /// marks the payer with c/o.
        /// </summary>
        private int tulosta_yht_henkilon_nimi;
        private int perinnassa;

        /// <summary>
        /// Number of item rows already drawn, counted across pages in the order visits,
        /// reservations, stock events, other lines. Each section's loop starts at this count minus
        /// the sizes of the earlier sections, so page two resumes where page one stopped.
        /// </summary>
        public int TapahtumiaTulostettu;

        public string sahkoposti;

        /// <summary>
        /// When not null, the invoice prints as a payment reminder. It gets another title, an extra
        /// reminder-date row and a fixed translated text in place of the due date, and the reminder
        /// message is printed above page one's item area.
        /// </summary>
        public Maksuhuomautus maksuhuomautus;

        /// <summary>
        /// Recomputed in every tulostaLasku call. It is true when licensing allows it and some
        /// visit has a PalvelunToimenpide, and it switches sarakkeenX to the layout with a korvaus
        /// column.
        /// </summary>
        public bool sisaltaaKorvausperusteita;

        /// <summary>
        /// Page counter. Each tulostaLasku call increments it first, so it must be reset to 0
        /// before printing for the first call to draw page 1.
        /// </summary>
        public int TulostusSivu;

        /// <summary>
        /// Static state for batch output. luoXpsPdf fills these fields and the static PrintPage
        /// handler reads them, since the handler gets no invoice of its own. tulostettava is the
        /// index of the invoice being printed.
        /// </summary>
        private static List<Lasku> tulostettavat = null;
        private static List<Laskutapahtuma> tulostettavat_tapahtumat = null;
        private static List<Maksusuoritus> tulostettavat_suoritukset = null;
        private static int tulostettava = 0;

        /// <summary>
        /// Vertical limit for item rows on page one. Every tulostaLasku call resets this static
        /// value to 580 and lowers it for extra texts, so the initializer only matters before the
        /// first call.
        /// </summary>
        private static int PystyrajaEkallaSivulla = 580;

        public Lasku()
        {
        }

        /// <summary>
        /// Fills every field from a laskut row; lueDataRow sets the column rules.
        /// </summary>
        public Lasku(DataRow row)
        {
            lueDataRow(row);
        }

        public override void lueDataRow(DataRow row)
        {
            Lasku_id = Convert.ToInt32(row["lasku_id"].ToString());
            Asiakas_id = Convert.ToInt32(row["asiakas_id"].ToString());
            Tyontekija_id = Convert.ToInt32(row["tyontekija_id"].ToString());
            Summa = Convert.ToDouble(row["summa"].ToString());
            Saaja = row["saaja"].ToString();
            Tilinumero = row["tilinumero"].ToString();
            Viitenumero = row["viitenumero"].ToString();
            // Dates are converted from the cell object directly, not through ToString, so DateTime
            // cells pass through unchanged.
            Paivamaara = Convert.ToDateTime(row["paivamaara"]);
            Erapaiva = Convert.ToDateTime(row["erapaiva"]);
            Aikatunniste = Convert.ToDateTime(row["aikatunniste"]);
            Poistettu = Convert.ToInt32(row["poistettu"].ToString());
            Maksettu = Convert.ToInt32(row["maksettu"].ToString());
            Lahetetty = Convert.ToInt32(row["lahetetty"].ToString());
            MaksettuSumma = Convert.ToDouble(row["maksettu_summa"].ToString());
            Maksaja_id = Convert.ToInt32(row["maksaja_id"].ToString());
            Maksutapa_id = Convert.ToInt32(row["maksutapa_id"].ToString());
            Pankin_nimi = row["pankin_nimi"].ToString();
            Bic = row["bic"].ToString();
            Lisatiedot1 = row["lisatiedot1"].ToString();
            Lisatiedot2 = row["lisatiedot2"].ToString();
            Tulosta_lisatiedot = Convert.ToInt32(row["tulosta_lisatiedot"].ToString());
            Tulosta_yht_henkilon_nimi = Convert.ToInt32(row["tulosta_yht_henkilon_nimi"].ToString());
            Perinnassa = Convert.ToInt32(row["perinnassa"].ToString());
        }

        /// <summary>
        /// Builds an empty laskut table whose column names and types match lueDataRow and
        /// annaDataRow. Text columns get a length argument; the other columns get -1.
        /// </summary>
        public static DataTable tableTyyppi()
        {
            String textType = "System.String";
            String intType = "System.Int32";
            String dateType = "System.DateTime";
            String doubleType = "System.Double";

            DataTable taulu = new DataTable("laskut");
            AppUtilities.CreateColumn("lasku_id", intType, taulu, -1);
            AppUtilities.CreateColumn("asiakas_id", intType, taulu, -1);
            AppUtilities.CreateColumn("tyontekija_id", intType, taulu, -1);
            AppUtilities.CreateColumn("summa", doubleType, taulu, -1);
            AppUtilities.CreateColumn("saaja", textType, taulu, 100);
            AppUtilities.CreateColumn("tilinumero", textType, taulu, 64);
            AppUtilities.CreateColumn("viitenumero", textType, taulu, 64);
            AppUtilities.CreateColumn("paivamaara", dateType, taulu, -1);
            AppUtilities.CreateColumn("erapaiva", dateType, taulu, -1);
            AppUtilities.CreateColumn("aikatunniste", dateType, taulu, -1);
            AppUtilities.CreateColumn("poistettu", intType, taulu, -1);
            AppUtilities.CreateColumn("maksettu", intType, taulu, -1);
            AppUtilities.CreateColumn("lahetetty", intType, taulu, -1);
            AppUtilities.CreateColumn("maksettu_summa", doubleType, taulu, -1);
            AppUtilities.CreateColumn("maksaja_id", intType, taulu, -1);
            AppUtilities.CreateColumn("maksutapa_id", intType, taulu, -1);
            AppUtilities.CreateColumn("pankin_nimi", textType, taulu, 200);
            AppUtilities.CreateColumn("bic", textType, taulu, 200);
            AppUtilities.CreateColumn("lisatiedot1", textType, taulu, 4096);
            AppUtilities.CreateColumn("lisatiedot2", textType, taulu, 4096);
            AppUtilities.CreateColumn("tulosta_lisatiedot", intType, taulu, -1);
            AppUtilities.CreateColumn("tulosta_yht_henkilon_nimi", intType, taulu, -1);
            AppUtilities.CreateColumn("perinnassa", intType, taulu, -1);
            // With lasku_id as the primary key, ids must be unique in the table, so adding a
            // second row with the same id throws.
            DataColumn[] keys = new DataColumn[1];
            keys[0] = taulu.Columns["lasku_id"];
            taulu.PrimaryKey = keys;
            return taulu;
        }

        /// <summary>
        /// Creates the row from a fresh, empty table built by tableTyyppi. The row is not added to
        /// that table.
        /// </summary>
        public override DataRow annaDataRow()
        {
            return annaDataRow(tableTyyppi());
        }

        /// <summary>
        /// NewRow only builds a row with the table's schema. The caller must add it to the table's
        /// Rows.
        /// </summary>
        public override DataRow annaDataRow(DataTable taulu)
        {
            DataRow row;

            row = taulu.NewRow();
            row["lasku_id"] = Lasku_id;
            row["asiakas_id"] = Asiakas_id;
            row["tyontekija_id"] = Tyontekija_id;
            row["summa"] = Summa;
            row["saaja"] = Saaja;
            row["tilinumero"] = Tilinumero;
            row["viitenumero"] = Viitenumero;
            // Dates are written as sortable 's' strings of the form yyyy-MM-ddTHH:mm:ss, which the
            // DateTime column converts back on assignment. Milliseconds are not kept, including
            // those of Aikatunniste.
            row["paivamaara"] = Paivamaara.ToString("s");
            row["erapaiva"] = Erapaiva.ToString("s");
            row["aikatunniste"] = Aikatunniste.ToString("s");
            row["poistettu"] = Poistettu;
            row["maksettu"] = Maksettu;
            row["lahetetty"] = Lahetetty;
            row["maksettu_summa"] = MaksettuSumma;
            row["maksaja_id"] = Maksaja_id;
            row["maksutapa_id"] = Maksutapa_id;
            row["pankin_nimi"] = Pankin_nimi;
            row["bic"] = Bic;
            row["lisatiedot1"] = Lisatiedot1;
            row["lisatiedot2"] = Lisatiedot2;
            row["tulosta_lisatiedot"] = Tulosta_lisatiedot;
            row["tulosta_yht_henkilon_nimi"] = Tulosta_yht_henkilon_nimi;
            row["perinnassa"] = Perinnassa;

            return row;
        }

        /// <summary>
        /// A positive Maksettu is used as a payment method id and copied into Maksutapa_id. Zero or
        /// a negative value leaves Maksutapa_id unchanged.
        /// </summary>
        public void muutaUudeksiLuettaessa()
        {
            if (Maksettu > 0)
            {
                Maksutapa_id = Maksettu;
            }
        }

        /// <summary>
        /// Clears the old paid state before saving; the invoice form has turned it into a payment
        /// row by then.
        /// </summary>
        public void muutaUudeksiTallennettaessa()
        {
            // Once both are zero, maksettuYhteensa no longer returns MaksettuSumma or the full
            // total; it sums the payment rows instead.
            Maksettu = 0;
            MaksettuSumma = 0.0;
        }

        /// <summary>
        /// Checks an account number in the domestic digit format: 6 digits, an optional dash, then
        /// 2 to 8 digits. The leading digits must match an allowed pattern and the last digit must
        /// be a valid check digit. Null or any mismatch returns false.
        /// </summary>
        public static bool tarkistaTilinumero(String tilinro)
        {
            int tilinro_pituus = 14;
            if (tilinro == null)
            {
                return false;
            }
            // The pattern allows at most 6 + 8 = 14 digits, so the zero-padding count below is
            // never negative.
            Regex re = new Regex(@"^\d{6}-?\d{2,8}$");
            if (re.IsMatch(tilinro) == false)
            {
                return false;
            }
            // Only one dash is removed; the pattern above allows no more than one.
            int poistettava = tilinro.IndexOf('-');
            if (poistettava >= 0)
            {
                tilinro = tilinro.Remove(poistettava, 1);
            }
            // The number must start with 1, 2, 4, 5, 6 or 8, or with 3 followed by 1, 3, 4, 6 or
            // 7. Numbers starting with 7, 9 or 0, and other 3x prefixes, fail here.
            re = new Regex(@"^(1|2|31|33|34|36|37|4|5|6|8)");
            if (re.IsMatch(tilinro) == false)
            {
                return false;
            }

            int tunnuksen_pituus;
            // Sets how many leading digits stay in front of the padding: 6 for numbers starting
            // with 1, 2, 3, 6 or 8, and 7 for 4 or 5. The default branch cannot be reached after
            // the prefix check.
            switch (tilinro[0])
            {
                case '1':
                case '2':
                case '3':
                case '6':
                case '8':
                    tunnuksen_pituus = 6;
                    break;
                case '4':
                case '5':
                    tunnuksen_pituus = 7;
                    break;
                default:
                    return false;
            }
            // Builds the 14-digit form: the leading part, then zeros, then the rest. For example,
            // 123456-785 becomes 123456 + 00000 + 785 = 12345600000785.
            String nollilla = "";
            for (int i = 0; i < tunnuksen_pituus; i++)
            {
                nollilla = nollilla + tilinro[i];
            }
            int poistettu = tilinro_pituus - tilinro.Length;
            for (int i = 0; i < poistettu; i++)
            {
                nollilla = nollilla + '0';
            }

            for (int i = tunnuksen_pituus; i < tilinro.Length; i++)
            {
                nollilla = nollilla + tilinro[i];
            }

            // Applies weights 2, 1, 2, 1 and so on to the first 13 digits; a two-digit product
            // adds its digit sum. For 12345600000785 the products are 2,2,6,4,10,6,0,0,0,0,0,7,16,
            // which add up to 2+2+6+4+1+6+7+7 = 35.
            int summa = 0;
            for (int i = 0; i < tilinro_pituus - 1; i++)
            {
                int num = Convert.ToInt32(nollilla.Substring(i, 1));

                int kerroin;
                if ((i % 2) != 0)
                {
                    kerroin = 1;
                }
                else
                {
                    kerroin = 2;
                }

                int lasku = num * kerroin;
                if (lasku >= 10)
                {
                    // Splits a product such as 16 into 6 and 10/10 = 1, i.e. its digit sum. A
                    // product never exceeds 18.
                    int poistettava_dek = lasku % 10;
                    summa = summa + poistettava_dek;
                    lasku = lasku - poistettava_dek;
                    summa = summa + lasku / 10;
                }
                else
                {
                    summa = summa + lasku;
                }
            }

            // The check digit is 10 minus the last digit of the sum, with 10 becoming 0. A sum of
            // 35 gives 5, which matches the last digit of 12345600000785, so 123456-785 is valid.
            int valinumero = 10 - (summa % 10);
            if (valinumero == 10)
            {
                valinumero = 0;
            }
            if (valinumero == Convert.ToInt32(nollilla.Substring(tilinro_pituus - 1, 1)))
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Overwrites Viitenumero with the absolute invoice number, the current second as two
        /// digits, the current millisecond as three digits, and one check digit. Repeated calls
        /// give different numbers as the clock moves.
        /// </summary>
        public void lisaaViitenumero()
        {
            Viitenumero = Math.Abs(Lasku_id).ToString();
            Viitenumero = Viitenumero + DateTime.Now.Second.ToString("d2");
            Viitenumero = Viitenumero + DateTime.Now.Millisecond.ToString("d3");
            int summa = 0;

            // Weights 7, 3, 1 repeat starting from the rightmost digit. For example, Lasku_id 12,
            // second 5 and millisecond 30 give 1205030; from the right,
            // 0*7+3*3+0*1+5*7+0*3+2*1+1*7 = 53.
            for (int i = 0; i < Viitenumero.Length; i++)
            {
                int lasku = Convert.ToInt32(Viitenumero.Substring(Viitenumero.Length - 1 - i, 1));
                int kerroin;
                if ((i % 3) != 0)
                {
                    if ((i % 3) != 1)
                    {
                        kerroin = 1;
                    }
                    else
                    {
                        kerroin = 3;
                    }
                }
                else
                {
                    kerroin = 7;
                }

                lasku = lasku * kerroin;
                summa = summa + lasku;
            }

            // The check digit is 10 minus the last digit of the sum, with 10 becoming 0. A sum of
            // 53 gives 7, so the result is 12050307.
            int valinumero = 10 - (summa % 10);
            if (valinumero == 10)
            {
                valinumero = 0;
            }
            Viitenumero = Viitenumero + valinumero.ToString();
        }

        /// <summary>
        /// Formats the reference in groups of five counted from the right, so 1205030712345 becomes
        /// 120 50307 12345. A length that is a multiple of five gets a leading space. Null is
        /// replaced by an empty string in the field itself.
        /// </summary>
        public string tulostaViitenumero()
        {
            if (Viitenumero == null)
            {
                Viitenumero = "";
            }
            String v = Viitenumero.Trim();
            String ryhmitelty = "";
            for (int i = 1; i <= v.Length; i++)
            {
                ryhmitelty = ryhmitelty.Insert(0, v.Substring(v.Length - i, 1));
                if ((i % 5) == 0)
                {
                    ryhmitelty = ryhmitelty.Insert(0, " ");
                }
            }
            return ryhmitelty;
        }

        /// <summary>
        /// Returns the x position of a named table column. When korvaus data is present, the middle
        /// columns move 60 units left and a korvaus column is added at 660; x_sarake_korvaus exists
        /// only in that layout. Any unknown name gives 0.
        /// </summary>
        private int sarakkeenX(String sarake)
        {
            if (LicenseForm.SalliKelaLaskutus && sisaltaaKorvausperusteita)
            {
                switch (sarake)
                {
                    case "x_sarake_paiva":
                        return 40;
                    case "x_sarake_palvelu":
                        return 140;
                    case "x_sarake_veroton":
                        return 330;
                    case "x_sarake_kpl":
                        return 405;
                    case "x_sarake_alennus":
                        return 440;
                    case "x_sarake_veroton_yht":
                        return 490;
                    case "x_sarake_alv":
                        return 560;
                    case "x_sarake_korvaus":
                        return 660;
                    case "x_sarake_yhteensa":
                        return 726;
                }
            }
            else // Laskulla ei korvausperusteita
            {
                switch (sarake)
                {
                    case "x_sarake_paiva":
                        return 40;
                    case "x_sarake_palvelu":
                        return 140;
                    case "x_sarake_veroton":
                        return 390;
                    case "x_sarake_kpl":
                        return 465;
                    case "x_sarake_alennus":
                        return 500;
                    case "x_sarake_veroton_yht":
                        return 550;
                    case "x_sarake_alv":
                        return 620;
                    case "x_sarake_yhteensa":
                        return 726;
                }
            }
            return 0;
        }

        /// <summary>
        /// Draws one page per PrintPage event. Only page one sets e.HasMorePages, and only when the
        /// items do not fit, so an invoice has at most two pages. Page two has no bottom limit and
        /// never draws the slip; the totals drawn on page one already cover all items. A null item
        /// or payment list is loaded from the data layer.
        /// </summary>
        public void tulostaLasku(PrintPageEventArgs e, Asiakas asiakas, Asiakas maksaja, List<Laskutapahtuma> laskutapahtumat, List<Maksusuoritus> suoritukset)
        {
            // After this swap, asiakas is the payer when one is given. varsinainenAsiakas keeps
            // the invoice's own customer for the c/o line.
            Asiakas varsinainenAsiakas = asiakas;
            if (maksaja != null)
            {
                asiakas = maksaja;
            }

            // Row spacing grows with the configured font size; font size 10 gives 20 units per
            // row.
            int vali = 10 + Settings.Laskun_tulostuksen_fonttikoko;
            // TulostusSivu counts pages across calls. It must start at 0 for the first page, and
            // luoXpsPdf resets it that way.
            int sivunumero = this.TulostusSivu + 1;
            this.TulostusSivu = sivunumero;
            // The default is that this is the last page. Only the page-one break branches set it
            // to true.
            e.HasMorePages = false;

            Graphics graphic = e.Graphics;
            AppUtilities.asetaTulostusyksikko(graphic);
            int pagewidth = e.PageBounds.Width;
            int half = pagewidth / 2;
            Pen blackpen = new Pen(Color.Black, 1);
            Font laskufontti = new Font("Arial", Settings.Laskun_tulostuksen_fonttikoko);
            Font addressfont = new Font("Arial", 10, FontStyle.Bold);
            Font normalfont = new Font("Arial", 12);
            Font largefont = new Font("Arial", 14, FontStyle.Bold);

            // Each extra text reduces the page-one item area by its length divided by five, but
            // never below 300. A 1000-character lisatiedot1 gives 580 - 200 = 380; two such texts
            // would give 180, which is raised to 300.
            PystyrajaEkallaSivulla = 580;
            if ((Tulosta_lisatiedot & 1) != 0)
            {
                PystyrajaEkallaSivulla -= Lisatiedot1.Length / 5;
            }
            if ((Tulosta_lisatiedot & 2) != 0)
            {
                PystyrajaEkallaSivulla -= Lisatiedot2.Length / 5;
            }
            if (PystyrajaEkallaSivulla < 300)
            {
                PystyrajaEkallaSivulla = 300;
            }

            // This invoice's items are split by Tyyppi: 0 for other lines, 1 for visits, 2 for
            // stock events, 3 for reservations and 6 for the single korvaus line. Any other type
            // value is ignored.
            List<Laskutapahtuma> kaynnit = new List<Laskutapahtuma>();
            List<Laskutapahtuma> varaukset = new List<Laskutapahtuma>();
            List<Laskutapahtuma> varastotapahtumat = new List<Laskutapahtuma>();
            List<Laskutapahtuma> muut = new List<Laskutapahtuma>();
            Laskutapahtuma kelakorvaus = null;

            KayntiLokaaliDAO kd = new KayntiLokaaliDAO();
            VarausLokaaliDAO vd = new VarausLokaaliDAO();
            VarastotapahtumaLokaaliDAO vtd = new VarastotapahtumaLokaaliDAO();
            PalveluService palveluService = new PalveluService();
            TuoteLokaaliDAO td = new TuoteLokaaliDAO();
            BillingTransactionService2 ltd = new BillingTransactionService2();
            CustomerDao adao = new CustomerDao();
            AdditionalServiceManager ldao = new AdditionalServiceManager();
            MaksusuoritusLokaaliDAO md = new MaksusuoritusLokaaliDAO();
            PalvelunToimenpideLokaaliDAO toimenpidedao = new PalvelunToimenpideLokaaliDAO();
            Laskutapahtuma lt;
            Kaynti kaynti;
            List<PalvelunToimenpide> toimenpiteet;
            Varastotapahtuma varastotapahtuma;
            Varaus varaus;

            // When the caller passes no list, every item is loaded; the loop below keeps only
            // those with this Lasku_id.
            if (laskutapahtumat == null)
            {
                laskutapahtumat = ltd.annaKaikki();
            }
            if (suoritukset == null)
            {
                suoritukset = md.haeLaskulla(Lasku_id);
            }
            List<Lisapalvelu> lisapalvelut = ldao.annaKaikki();

            // Reset here so a value left over from an earlier invoice or page cannot select the
            // wrong column layout.
            sisaltaaKorvausperusteita = false;
            foreach (Laskutapahtuma tapahtuma in laskutapahtumat)
            {
                if (tapahtuma.Lasku_id == Lasku_id)
                {
                    // A zero quantity becomes 1, because the row price divides the net price by
                    // this quantity.
                    if (tapahtuma.Tyyppi == 0)
                    {
                        if (tapahtuma.MaaraYht == 0.0)
                        {
                            tapahtuma.MaaraYht = 1.0;
                        }
                        muut.Add(tapahtuma);
                    }
                    else if (tapahtuma.Tyyppi == 1)
                    {
                        // Visits, stock events and reservations whose linked record is not found
                        // are left out of the printout and also out of the totals that page one
                        // draws.
                        kaynti = kd.annaKaynti(tapahtuma.Tapahtuma_id);
                        if (kaynti != null)
                        {
                            if (tapahtuma.MaaraYht == 0.0)
                            {
                                tapahtuma.MaaraYht = 1.0;
                            }
                            tapahtuma.liittyy = kaynti;
                            // Only the first PalvelunToimenpide of the visit is kept, and finding
                            // one turns on the korvaus column layout.
                            if (LicenseForm.SalliKelaLaskutus)
                            {
                                toimenpiteet = toimenpidedao.annaKaynninPalvelunToimenpiteet(kaynti.Kaynti_id);
                                if (toimenpiteet.Count == 0)
                                {
                                    tapahtuma.palvelunToimenpide = null;
                                }
                                else
                                {
                                    tapahtuma.palvelunToimenpide = toimenpiteet[0];
                                    sisaltaaKorvausperusteita = true;
                                }
                            }
                            kaynnit.Add(tapahtuma);
                        }
                    }
                    else if (tapahtuma.Tyyppi == 2)
                    {
                        varastotapahtuma = vtd.annaVarastotapa(tapahtuma.Tapahtuma_id);
                        if (varastotapahtuma != null)
                        {
                            if (tapahtuma.MaaraYht == 0.0)
                            {
                                // For a stock event, a zero quantity is taken from the absolute
                                // stock change, so -3 gives 3.
                                tapahtuma.MaaraYht = Math.Abs(varastotapahtuma.Muutos);
                            }
                            tapahtuma.liittyy = varastotapahtuma;
                            varastotapahtumat.Add(tapahtuma);
                        }
                    }
                    else if (tapahtuma.Tyyppi == 3)
                    {
                        varaus = vd.anna(tapahtuma.Tapahtuma_id);
                        if (varaus != null)
                        {
                            if (tapahtuma.MaaraYht == 0.0)
                            {
                                tapahtuma.MaaraYht = 1.0;
                            }
                            tapahtuma.liittyy = varaus;
                            varaukset.Add(tapahtuma);
                        }
                    }
                    else if (tapahtuma.Tyyppi == 6)
                    {
                        // If there are several type 6 lines, the last one seen is used.
                        kelakorvaus = tapahtuma;
                    }
                }
            }

            // Visits and stock events are sorted by date and reservations by start time. Every
            // call rebuilds and re-sorts the lists the same way, which lets TapahtumiaTulostettu
            // index into them on page two.
            kaynnit.Sort((l1, l2) => (l1.liittyy as Kaynti).Paivamaara.CompareTo((l2.liittyy as Kaynti).Paivamaara));
            varastotapahtumat.Sort((l1, l2) => (l1.liittyy as Varastotapahtuma).Paivamaara.CompareTo((l2.liittyy as Varastotapahtuma).Paivamaara));
            varaukset.Sort((l1, l2) => (l1.liittyy as Varaus).Aika_alkaa.CompareTo((l2.liittyy as Varaus).Aika_alkaa));
            AppUtilities.jarjestaLaskutapahtumat(muut);

            List<Palvelu> palvelut = palveluService.annaKaikki();
            List<Asiakas> asiakkaat = adao.GetAll();

            // The first of logo.gif, logo.png and logo.jpg found in the working directory is
            // drawn. With a logo, the company text moves from x 80 to 280.
            Image imgLogo = null;
            if (File.Exists("logo.gif"))
            {
                imgLogo = Image.FromFile("logo.gif");
            }
            else if (File.Exists("logo.png"))
            {
                imgLogo = Image.FromFile("logo.png");
            }
            else if (File.Exists("logo.jpg"))
            {
                imgLogo = Image.FromFile("logo.jpg");
            }

            int vasenLogo = 80;
            if (imgLogo != null)
            {
                graphic.DrawImage(imgLogo, 80, 40);
                vasenLogo = 280;
            }
            // Company lines sit 16 units apart. An empty setting is skipped and leaves a gap.
            if (Settings.CompanyName.Length > 0)
            {
                graphic.DrawString(Settings.CompanyName, laskufontti, Brushes.Black, vasenLogo, 40);
            }
            if (Settings.CompanyAddress.Length > 0)
            {
                graphic.DrawString(Settings.CompanyAddress, laskufontti, Brushes.Black, vasenLogo, 56);
            }
            if ((Settings.CompanyPostCode.Length > 0) || (Settings.CompanyPostPlace.Length > 0))
            {
                graphic.DrawString(Settings.CompanyPostCode + " " + Settings.CompanyPostPlace, laskufontti, Brushes.Black, vasenLogo, 72);
            }
            if (Settings.CompanyBusinessId.Length > 0)
            {
                graphic.DrawString(Translator.Translate("Lasku", "tulostus_ytunnus") + ": " + Settings.CompanyBusinessId, laskufontti, Brushes.Black, vasenLogo, 88);
            }

            // Oikean puoleinen otsikko
            if (maksuhuomautus != null)
            {
                graphic.DrawString(Translator.Translate("Lasku", "tulostus_huomautus_otsikko"), largefont, Brushes.Black, half + 85, 60);
            }
            else
            {
                graphic.DrawString(Translator.Translate("Lasku", "tulostus_otsikko"), largefont, Brushes.Black, half + 85, 60);
            }
            graphic.DrawString(Translator.Translate("Lasku", "tulostus_laskun_numero"), laskufontti, Brushes.Black, half + 85, 100);
            graphic.DrawString(Translator.Translate("Lasku", "tulostus_asiakasnumero"), laskufontti, Brushes.Black, half + 85, 116);
            graphic.DrawString(Translator.Translate("Lasku", "tulostus_erapaiva"), laskufontti, Brushes.Black, half + 85, 132);
            graphic.DrawString(Translator.Translate("Lasku", "tulostus_laskun_paiva"), laskufontti, Brushes.Black, half + 85, 148);
            // A reminder adds its date row at 164, so every later label moves down 16 units. The
            // value column below uses the same offsets.
            if (maksuhuomautus != null)
            {
                graphic.DrawString(Translator.Translate("Lasku", "tulostus_huomautus_paiva"), laskufontti, Brushes.Black, half + 85, 164);
                graphic.DrawString(Translator.Translate("Lasku", "tulostus_viitenro"), laskufontti, Brushes.Black, half + 85, 180);
                graphic.DrawString(Translator.Translate("Lasku", "tulostus_viivastyskorko"), laskufontti, Brushes.Black, half + 85, 196);
                if (Maksutapa_id > 0)
                {
                    graphic.DrawString(Translator.Translate("Lasku", "tulostus_maksutapa"), laskufontti, Brushes.Black, half + 85, 212);
                }
                // The header shows the page row only on page two. On page one,
                // tulostaLaskunSivunumero writes it when a page break happens.
                if (TulostusSivu == 2)
                {
                    graphic.DrawString(Translator.Translate("Lasku", "tulostus_sivu"), laskufontti, Brushes.Black, half + 85, 228);
                }
            }
            else
            {
                graphic.DrawString(Translator.Translate("Lasku", "tulostus_viitenro"), laskufontti, Brushes.Black, half + 85, 164);
                graphic.DrawString(Translator.Translate("Lasku", "tulostus_viivastyskorko"), laskufontti, Brushes.Black, half + 85, 180);
                if (Maksutapa_id > 0)
                {
                    graphic.DrawString(Translator.Translate("Lasku", "tulostus_maksutapa"), laskufontti, Brushes.Black, half + 85, 196);
                }
                if (TulostusSivu == 2)
                {
                    graphic.DrawString(Translator.Translate("Lasku", "tulostus_sivu"), laskufontti, Brushes.Black, half + 85, 212);
                }
            }

            // A negative invoice number prints as its absolute value plus 10000, so -7 prints as
            // 10007. The slip and the file name use the same rule.
            int lasku_id_kirjoitettava;
            if (Lasku_id >= 0)
            {
                lasku_id_kirjoitettava = Lasku_id;
            }
            else
            {
                lasku_id_kirjoitettava = (-Lasku_id) + 10000;
            }

            graphic.DrawString(lasku_id_kirjoitettava.ToString(), addressfont, Brushes.Black, half + 240, 100);
            // With AllowOnline, a negative customer id prints as its absolute value followed by a
            // translated label; otherwise only the absolute value is printed.
            if (LicenseForm.AllowOnline && (asiakas.Asiakas_id < 0))
            {
                graphic.DrawString(Math.Abs(asiakas.Asiakas_id) + " " + Translator.Translate("Lasku", "tulostus_offline_id"), addressfont, Brushes.Black, half + 240, 116);
            }
            else
            {
                graphic.DrawString(Math.Abs(asiakas.Asiakas_id).ToString(), addressfont, Brushes.Black, half + 240, 116);
            }
            if (maksuhuomautus != null)
            {
                // A reminder shows a fixed translated text instead of the due date, and its own
                // date on the extra row.
                graphic.DrawString(Translator.Translate("Lasku", "tulostus_huomautus_erapaiva_heti"), addressfont, Brushes.Black, half + 240, 132);
                graphic.DrawString(Paivamaara.ToString("dd.MM.yyyy"), addressfont, Brushes.Black, half + 240, 148);
                graphic.DrawString(maksuhuomautus.Paiva.ToString("dd.MM.yyyy"), addressfont, Brushes.Black, half + 240, 164);
                graphic.DrawString(tulostaViitenumero(), addressfont, Brushes.Black, half + 240, 180);
                graphic.DrawString(Settings.LatePaymentRate.ToString("f1") + " %", addressfont, Brushes.Black, half + 240, 196);
                if (Maksutapa_id > 0)
                {
                    graphic.DrawString(maksutapaTekstina(), addressfont, Brushes.Black, half + 240, 212);
                }
                if (TulostusSivu == 2)
                {
                    graphic.DrawString("2 / 2", addressfont, Brushes.Black, half + 240, 228);
                }
                // The 0 % VAT text goes on the row after the last value row, which is 16 units
                // lower for reminders.
                if (Settings.Nayta_laskulla_0alv)
                {
                    graphic.DrawString(Settings.Laskun_teksti_0alv, addressfont, Brushes.Black, half + 240, 244);
                }
            }
            else
            {
                graphic.DrawString(Erapaiva.ToString("dd.MM.yyyy"), addressfont, Brushes.Black, half + 240, 132);
                graphic.DrawString(Paivamaara.ToString("dd.MM.yyyy"), addressfont, Brushes.Black, half + 240, 148);
                graphic.DrawString(tulostaViitenumero(), addressfont, Brushes.Black, half + 240, 164);
                graphic.DrawString(Settings.LatePaymentRate.ToString("f1") + " %", addressfont, Brushes.Black, half + 240, 180);
                if (Maksutapa_id > 0)
                {
                    graphic.DrawString(maksutapaTekstina(), addressfont, Brushes.Black, half + 240, 196);
                }
                if (TulostusSivu == 2)
                {
                    graphic.DrawString("2 / 2", addressfont, Brushes.Black, half + 240, 212);
                }
                if (Settings.Nayta_laskulla_0alv)
                {
                    graphic.DrawString(Settings.Laskun_teksti_0alv, addressfont, Brushes.Black, half + 240, 228);
                }
            }

            // The address block starts at y 160 and moves down 20 units per line.
            int asiakasRivi = 160;
            int asiakasVali = 20;

            Boolean c_o = false;
            // When bit 2 is set and a payer is given, the invoice's own customer is printed first,
            // and the payer's name or Teksti6 gets a c/o prefix.
            if ((Tulosta_yht_henkilon_nimi & 2) != 0 && maksaja != null)
            {
                graphic.DrawString(varsinainenAsiakas.Etunimi + " " + varsinainenAsiakas.Sukunimi, normalfont, Brushes.Black, 80, asiakasRivi);
                asiakasRivi += asiakasVali;
                c_o = true;
            }
            if (!String.IsNullOrEmpty(asiakas.Teksti6))
            {
                String t6 = asiakas.Teksti6;
                if (c_o)
                {
                    t6 = "c/o " + t6;
                }
                // A long Teksti6 wraps at 300 units, with each piece on its own line.
                String[] rivit = AppUtilities.WrapText(t6, 300, graphic, normalfont);

                foreach (String rivi in rivit)
                {
                    graphic.DrawString(rivi, normalfont, Brushes.Black, 80, asiakasRivi);
                    asiakasRivi += asiakasVali;
                }
                if ((Tulosta_yht_henkilon_nimi & 1) != 0)
                {
                    graphic.DrawString(asiakas.Etunimi + " " + asiakas.Sukunimi, normalfont, Brushes.Black, 80, asiakasRivi);
                    asiakasRivi += asiakasVali;
                }
            }
            else
            {
                String nimi = asiakas.Etunimi + " " + asiakas.Sukunimi;
                if (c_o)
                {
                    nimi = "c/o " + nimi;
                }
                graphic.DrawString(nimi, normalfont, Brushes.Black, 80, asiakasRivi);
                asiakasRivi += asiakasVali;
            }
            // The street line and the postal line are both split out of the single Osoite field.
            graphic.DrawString(AppUtilities.GetStreetPart(asiakas.Osoite), normalfont, Brushes.Black, 80, asiakasRivi);
            asiakasRivi += asiakasVali;
            graphic.DrawString(AppUtilities.GetPostalAndCityPart(asiakas.Osoite), normalfont, Brushes.Black, 80, asiakasRivi);
            asiakasRivi += asiakasVali;
            // A placeholder customer (new Asiakas) has null texts, hence the null checks.
            if (asiakas.Teksti7 != null && asiakas.Teksti7.Length > 0)
            {
                graphic.DrawString(Translator.Translate("Lasku", "tulostus_ytunnus") + ": " + asiakas.Teksti7, normalfont, Brushes.Black, 80, asiakasRivi);
            }

            // Maksuhuomautuksessa teksti tulostetaan tapahtumien paikalle
            if (maksuhuomautus != null && TulostusSivu == 1)
            {
                // The reminder message wraps at 650 units and starts at y 260, above the item area
                // that begins at 320. Only page one shows it.
                String[] rivit = AppUtilities.WrapText(maksuhuomautus.Viesti, 650, graphic, laskufontti);
                int tekstiRivi = 260;
                foreach (String rivi in rivit)
                {
                    graphic.DrawString(rivi, laskufontti, Brushes.Black, sarakkeenX("x_sarake_paiva"), tekstiRivi);
                    tekstiRivi += 16;
                }
            }

            // The item area starts at y 320 on both pages.
            int rivi_y = 320;

            // Visits and reservations share one section and one heading. The section is drawn when
            // some of them are still unprinted and, on page one, when at least 80 units remain
            // above the limit; otherwise page one ends here and page two starts with this section.
            if (kaynnit.Count > 0 || varaukset.Count > 0)
            {
                if ((kaynnit.Count + varaukset.Count) > TapahtumiaTulostettu)
                {
                    if ((rivi_y + 80 < PystyrajaEkallaSivulla) || sivunumero > 1)
                    {
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_kaynnit_varaukset_otsikko"), addressfont, Brushes.Black,
                            sarakkeenX("x_sarake_paiva"), rivi_y);
                        rivi_y += vali;

                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_paiva"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_paiva"), rivi_y);
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_palvelu"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_palvelu"), rivi_y);
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_veroton"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_veroton"), rivi_y);
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_kpl"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_kpl"), rivi_y);
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_alennus"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_alennus"), rivi_y);
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_veroton_yht"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_veroton_yht"), rivi_y);
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_alv"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_alv"), rivi_y);
                        if (LicenseForm.SalliKelaLaskutus && sisaltaaKorvausperusteita)
                        {
                            graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_korvausperuste"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_korvaus"), rivi_y);
                        }
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_yhteensa"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_yhteensa"), rivi_y);
                        rivi_y += vali;
                        graphic.DrawLine(blackpen, 40, rivi_y, pagewidth - 40, rivi_y);
                        rivi_y += vali;

                        // Visits resume at the printed count. With 8 visits and 5 printed on page
                        // one, page two starts at index 5.
                        for (int i = TapahtumiaTulostettu; i < kaynnit.Count; i++)
                        {
                            // Page-one break: mark that another page follows, write the 1 / 2
                            // marker, and draw totals and slip for all items, including those left
                            // for page two.
                            if ((sivunumero == 1) && (rivi_y >= PystyrajaEkallaSivulla))
                            {
                                e.HasMorePages = true;
                                tulostaLaskunSivunumero(e);
                                tulostaLaskunAlaosa(e, asiakas, rivi_y, yhdistaListat(kaynnit, varaukset, varastotapahtumat, muut), suoritukset, kelakorvaus);
                                return;
                            }

                            lt = kaynnit[i];
                            kaynti = (Kaynti)lt.liittyy;

                            // The korvaus amount appears only for visits that got a
                            // PalvelunToimenpide. In that case sisaltaaKorvausperusteita is true,
                            // so the korvaus column exists.
                            if (LicenseForm.SalliKelaLaskutus && lt.palvelunToimenpide != null)
                            {
                                graphic.DrawString(lt.palvelunToimenpide.Korvaus.ToString("f2"), laskufontti, Brushes.Black,
                                    sarakkeenX("x_sarake_korvaus"), rivi_y);
                            }

                            graphic.DrawString(kaynti.Paivamaara.ToString("dd.MM.yyyy"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_paiva"), rivi_y);

                            // Service names are shortened to fit 180 units. If no matching service
                            // is found, the name cell stays blank.
                            foreach (Palvelu p in palvelut)
                            {
                                if (p.Palvelu_id == kaynti.Palvelu_id)
                                {
                                    graphic.DrawString(AppUtilities.lyhennaTeksti(graphic, laskufontti, p.Nimi, 180), laskufontti, Brushes.Black,
                                        sarakkeenX("x_sarake_palvelu"), rivi_y);
                                    break;
                                }
                            }

                            // Hinta is the row's gross price for the whole quantity before
                            // discount. With Hinta 124, Alv 24, MaaraYht 2 and Ale 10: net 100,
                            // unit price 50.00, net after discount 90.00, gross 111.60 and VAT
                            // 21.60.
                            Double netto = lt.Hinta / (1 + (lt.Alv / 100.0));
                            Double ykkosyksikkohinta = netto / lt.MaaraYht;
                            Double rivillaVerotonJaAle = netto * (1 - (lt.Ale_prosentti / 100.0));
                            Double rivillaHintaAjaYksikkomaaralla = rivillaVerotonJaAle * (1 + (lt.Alv / 100.0));
                            Double rivillaVeroosaYhteensa = rivillaHintaAjaYksikkomaaralla - rivillaVerotonJaAle;

                            graphic.DrawString(ykkosyksikkohinta.ToString("f2"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_veroton"), rivi_y);
                            graphic.DrawString(lt.MaaraYht.ToString("f1"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_kpl"), rivi_y);
                            graphic.DrawString(lt.Ale_prosentti.ToString() + " %", laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_alennus"), rivi_y);
                            graphic.DrawString(rivillaVerotonJaAle.ToString("f2"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_veroton_yht"), rivi_y);
                            graphic.DrawString(rivillaVeroosaYhteensa.ToString("f2") + " (" + lt.Alv + " %)", laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_alv"), rivi_y);
                            graphic.DrawString(rivillaHintaAjaYksikkomaaralla.ToString("f2"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_yhteensa"), rivi_y);
                            rivi_y += vali;

                            // Palvelun lisäpalvelut tulostetaan palvelun alle
                            foreach (Lisapalvelu lp in lisapalvelut)
                            {
                                // Non-deleted extra services linked to this visit
                                // (Tapahtuma_tyyppi 1) are listed under it by name only, one per
                                // row, with no price.
                                if (lp.Poistettu == 0 && lp.Tapahtuma_tyyppi == 1 && lp.Tapahtuma_id == kaynti.Kaynti_id)
                                {
                                    foreach (Palvelu p in palvelut)
                                    {
                                        if (p.Palvelu_id == lp.Palvelu_id)
                                        {
                                            graphic.DrawString(p.Nimi, laskufontti, Brushes.Black, sarakkeenX("x_sarake_palvelu"), rivi_y);
                                            rivi_y += vali;
                                            break;
                                        }
                                    }
                                }
                            }

                            // Tulostetaan käynnistä mahdollinen ylimääräinen asiakastieto
                            String asiakasTeksti = "";
                            // When the visit belongs to a customer other than the one addressed,
                            // that customer is named. A non-empty trimmed Selite follows after a
                            // comma on the same row.
                            if (asiakas.Asiakas_id != kaynti.Asiakas_id)
                            {
                                foreach (Asiakas a in asiakkaat)
                                {
                                    if (a.Asiakas_id == kaynti.Asiakas_id)
                                    {
                                        asiakasTeksti += Translator.Translate("Lasku", "tulostus_asiakas") + ": " + a.ToString();
                                        break;
                                    }
                                }
                            }
                            if (lt.Selite.Trim().Length > 0)
                            {
                                if (asiakasTeksti.Length > 0)
                                {
                                    asiakasTeksti += ", ";
                                }
                                asiakasTeksti += lt.Selite.Trim();
                            }
                            if (asiakasTeksti.Length > 0)
                            {
                                graphic.DrawString(asiakasTeksti, laskufontti, Brushes.Black, sarakkeenX("x_sarake_palvelu"), rivi_y);
                                rivi_y += vali;
                            }
                            // The count goes up only after the row is fully drawn, so a break
                            // before this point leaves the item for page two.
                            TapahtumiaTulostettu++;
                        }

                        // The reservation index is the printed count minus the number of visits.
                        // With 8 visits and 10 printed, reservations resume at index 2; when the
                        // visit loop has just finished, the index starts at 0.
                        for (int i = TapahtumiaTulostettu - kaynnit.Count; i < varaukset.Count; i++)
                        {
                            if ((sivunumero == 1) && (rivi_y >= PystyrajaEkallaSivulla))
                            {
                                e.HasMorePages = true;
                                tulostaLaskunSivunumero(e);
                                tulostaLaskunAlaosa(e, asiakas, rivi_y, yhdistaListat(kaynnit, varaukset, varastotapahtumat, muut), suoritukset, kelakorvaus);
                                return;
                            }

                            lt = varaukset[i];
                            varaus = (Varaus)lt.liittyy;
                            // Reservation rows show only the date part of the start time.
                            graphic.DrawString(varaus.Aika_alkaa.Date.ToString("dd.MM.yyyy"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_paiva"), rivi_y);

                            foreach (Palvelu p in palvelut)
                            {
                                if (p.Palvelu_id == varaus.Palvelu_id)
                                {
                                    graphic.DrawString(AppUtilities.lyhennaTeksti(graphic, laskufontti, p.Nimi, 180), laskufontti, Brushes.Black,
                                        sarakkeenX("x_sarake_palvelu"), rivi_y);
                                    break;
                                }
                            }

                            Double netto = lt.Hinta / (1 + (lt.Alv / 100.0));
                            Double ykkosyksikkohinta = netto / lt.MaaraYht;
                            Double rivillaVerotonJaAle = netto * (1 - (lt.Ale_prosentti / 100.0));
                            Double rivillaHintaAjaYksikkomaaralla = rivillaVerotonJaAle * (1 + (lt.Alv / 100.0));
                            Double rivillaVeroosaYhteensa = rivillaHintaAjaYksikkomaaralla - rivillaVerotonJaAle;

                            graphic.DrawString(ykkosyksikkohinta.ToString("f2"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_veroton"), rivi_y);
                            graphic.DrawString(lt.MaaraYht.ToString("f1"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_kpl"), rivi_y);
                            graphic.DrawString(lt.Ale_prosentti.ToString() + " %", laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_alennus"), rivi_y);
                            graphic.DrawString(rivillaVerotonJaAle.ToString("f2"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_veroton_yht"), rivi_y);
                            graphic.DrawString(rivillaVeroosaYhteensa.ToString("f2") + " (" + lt.Alv + " %)", laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_alv"), rivi_y);
                            graphic.DrawString(rivillaHintaAjaYksikkomaaralla.ToString("f2"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_yhteensa"), rivi_y);
                            rivi_y += vali;

                            // Tulostetaan varauksesta mahdollinen ylimääräinen asiakastieto
                            String asiakasTeksti = "";
                            if (asiakas.Asiakas_id != varaus.Asiakas_id)
                            {
                                foreach (Asiakas a in asiakkaat)
                                {
                                    if (a.Asiakas_id == varaus.Asiakas_id)
                                    {
                                        asiakasTeksti += Translator.Translate("Lasku", "tulostus_asiakas") + ": " + a.ToString();
                                        break;
                                    }
                                }
                            }
                            if (lt.Selite.Trim().Length > 0)
                            {
                                if (asiakasTeksti.Length > 0)
                                {
                                    asiakasTeksti += ", ";
                                }
                                asiakasTeksti += lt.Selite.Trim();
                            }
                            if (asiakasTeksti.Length > 0)
                            {
                                graphic.DrawString(asiakasTeksti, laskufontti, Brushes.Black, sarakkeenX("x_sarake_palvelu"), rivi_y);
                                rivi_y += vali;
                            }
                            TapahtumiaTulostettu++;
                        }

                        // One blank row separates this section from the next.
                        rivi_y += vali;
                    }
                    else if (sivunumero == 1)
                    {
                        e.HasMorePages = true;
                        tulostaLaskunSivunumero(e);
                        tulostaLaskunAlaosa(e, asiakas, rivi_y, yhdistaListat(kaynnit, varaukset, varastotapahtumat, muut), suoritukset, kelakorvaus);
                        return;
                    }
                }
            }

            // The stock section follows the same rules as the visit section, with its index offset
            // by visits and reservations.
            if (varastotapahtumat.Count > 0)
            {
                if ((kaynnit.Count + varaukset.Count + varastotapahtumat.Count) > TapahtumiaTulostettu)
                {
                    if ((rivi_y + 80 < PystyrajaEkallaSivulla) || sivunumero > 1)
                    {
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_tuotteet_otsikko"), addressfont, Brushes.Black,
                            sarakkeenX("x_sarake_paiva"), rivi_y);
                        rivi_y += vali;

                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_paiva"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_paiva"), rivi_y);
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_tuote"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_palvelu"), rivi_y);
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_veroton"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_veroton"), rivi_y);
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_kpl"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_kpl"), rivi_y);
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_alennus"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_alennus"), rivi_y);
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_veroton_yht"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_veroton_yht"), rivi_y);
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_alv"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_alv"), rivi_y);
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_yhteensa"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_yhteensa"), rivi_y);
                        rivi_y += vali;
                        graphic.DrawLine(blackpen, 40, rivi_y, pagewidth - 40, rivi_y);
                        rivi_y += vali;

                        for (int i = TapahtumiaTulostettu - kaynnit.Count - varaukset.Count; i < varastotapahtumat.Count; i++)
                        {
                            if ((sivunumero == 1) && (rivi_y >= PystyrajaEkallaSivulla))
                            {
                                e.HasMorePages = true;
                                tulostaLaskunSivunumero(e);
                                tulostaLaskunAlaosa(e, asiakas, rivi_y, yhdistaListat(kaynnit, varaukset, varastotapahtumat, muut), suoritukset, kelakorvaus);
                                return;
                            }

                            lt = varastotapahtumat[i];
                            varastotapahtuma = (Varastotapahtuma)lt.liittyy;
                            graphic.DrawString(varastotapahtuma.Paivamaara.ToString("dd.MM.yyyy"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_paiva"), rivi_y);

                            // The product is looked up for each row. If it is not found, the name
                            // cell stays blank.
                            Tuote tuote = td.annaTuote(varastotapahtuma.Tuote_id);
                            if (tuote != null)
                            {
                                graphic.DrawString(AppUtilities.lyhennaTeksti(graphic, laskufontti, tuote.Nimi, 180), laskufontti, Brushes.Black,
                                    sarakkeenX("x_sarake_palvelu"), rivi_y);
                            }

                            Double netto = lt.Hinta / (1 + (lt.Alv / 100.0));
                            Double ykkosyksikkohinta = netto / lt.MaaraYht;
                            Double rivillaVerotonJaAle = netto * (1 - (lt.Ale_prosentti / 100.0));
                            Double rivillaHintaAjaYksikkomaaralla = rivillaVerotonJaAle * (1 + (lt.Alv / 100.0));
                            Double rivillaVeroosaYhteensa = rivillaHintaAjaYksikkomaaralla - rivillaVerotonJaAle;

                            graphic.DrawString(ykkosyksikkohinta.ToString("f2"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_veroton"), rivi_y);
                            graphic.DrawString(lt.MaaraYht.ToString("f1"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_kpl"), rivi_y);
                            graphic.DrawString(lt.Ale_prosentti.ToString() + " %", laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_alennus"), rivi_y);
                            graphic.DrawString(rivillaVerotonJaAle.ToString("f2"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_veroton_yht"), rivi_y);
                            graphic.DrawString(rivillaVeroosaYhteensa.ToString("f2") + " (" + lt.Alv + " %)", laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_alv"), rivi_y);
                            graphic.DrawString(rivillaHintaAjaYksikkomaaralla.ToString("f2"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_yhteensa"), rivi_y);
                            rivi_y += vali;

                            // Tulostetaan varastotapahtumasta mahdollinen ylimääräinen asiakastieto
                            String asiakasTeksti = "";
                            if (asiakas.Asiakas_id != varastotapahtuma.Asiakas_id)
                            {
                                foreach (Asiakas a in asiakkaat)
                                {
                                    if (a.Asiakas_id == varastotapahtuma.Asiakas_id)
                                    {
                                        asiakasTeksti += Translator.Translate("Lasku", "tulostus_asiakas") + ": " + a.ToString();
                                        break;
                                    }
                                }
                            }
                            if (lt.Selite.Trim().Length > 0)
                            {
                                if (asiakasTeksti.Length > 0)
                                {
                                    asiakasTeksti += ", ";
                                }
                                asiakasTeksti += lt.Selite.Trim();
                            }
                            if (asiakasTeksti.Length > 0)
                            {
                                graphic.DrawString(asiakasTeksti, laskufontti, Brushes.Black, sarakkeenX("x_sarake_palvelu"), rivi_y);
                                rivi_y += vali;
                            }
                            TapahtumiaTulostettu++;
                        }
                        rivi_y += vali;
                    }
                    else if (sivunumero == 1)
                    {
                        e.HasMorePages = true;
                        tulostaLaskunSivunumero(e);
                        tulostaLaskunAlaosa(e, asiakas, rivi_y, yhdistaListat(kaynnit, varaukset, varastotapahtumat, muut), suoritukset, kelakorvaus);
                        return;
                    }
                }
            }

            // Other lines need only 60 units of room and have no date or name column. Their
            // heading shares a row with the column titles, and the description wraps from the
            // figures' row at the date column.
            if (muut.Count > 0)
            {
                if ((kaynnit.Count + varaukset.Count + varastotapahtumat.Count + muut.Count) > TapahtumiaTulostettu)
                {
                    if ((rivi_y + 60 < PystyrajaEkallaSivulla) || sivunumero > 1)
                    {
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_otsikko_muut_tapahtumat"), addressfont, Brushes.Black,
                             sarakkeenX("x_sarake_paiva"), rivi_y);

                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_veroton"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_veroton"), rivi_y);
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_kpl"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_kpl"), rivi_y);
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_alennus"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_alennus"), rivi_y);
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_veroton_yht"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_veroton_yht"), rivi_y);
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_alv"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_alv"), rivi_y);
                        graphic.DrawString(Translator.Translate("Lasku", "tulostus_sarake_yhteensa"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_yhteensa"), rivi_y);
                        rivi_y += vali;
                        graphic.DrawLine(blackpen, 40, rivi_y, pagewidth - 40, rivi_y);
                        rivi_y += vali;

                        for (int i = TapahtumiaTulostettu - kaynnit.Count - varaukset.Count - varastotapahtumat.Count; i < muut.Count; i++)
                        {
                            if ((sivunumero == 1) && (rivi_y >= PystyrajaEkallaSivulla))
                            {
                                e.HasMorePages = true;
                                tulostaLaskunSivunumero(e);
                                tulostaLaskunAlaosa(e, asiakas, rivi_y, yhdistaListat(kaynnit, varaukset, varastotapahtumat, muut), suoritukset, kelakorvaus);
                                return;
                            }

                            lt = muut[i];
                            Double netto = lt.Hinta / (1 + (lt.Alv / 100.0));
                            Double ykkosyksikkohinta = netto / lt.MaaraYht;
                            Double rivillaVerotonJaAle = netto * (1 - (lt.Ale_prosentti / 100.0));
                            Double rivillaHintaAjaYksikkomaaralla = rivillaVerotonJaAle * (1 + (lt.Alv / 100.0));
                            Double rivillaVeroosaYhteensa = rivillaHintaAjaYksikkomaaralla - rivillaVerotonJaAle;

                            graphic.DrawString(ykkosyksikkohinta.ToString("f2"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_veroton"), rivi_y);
                            graphic.DrawString(lt.MaaraYht.ToString("f1"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_kpl"), rivi_y);
                            graphic.DrawString(lt.Ale_prosentti.ToString() + " %", laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_alennus"), rivi_y);
                            graphic.DrawString(rivillaVerotonJaAle.ToString("f2"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_veroton_yht"), rivi_y);
                            graphic.DrawString(rivillaVeroosaYhteensa.ToString("f2") + " (" + lt.Alv + " %)", laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_alv"), rivi_y);
                            graphic.DrawString(rivillaHintaAjaYksikkomaaralla.ToString("f2"), laskufontti, Brushes.Black,
                                sarakkeenX("x_sarake_yhteensa"), rivi_y);

                            // The wrap width is 350 units, or 290 in the korvaus layout, where the
                            // figure columns start 60 units further left.
                            int pituus = 350;
                            if (LicenseForm.SalliKelaLaskutus && sisaltaaKorvausperusteita)
                            {
                                pituus = 290;
                            }

                            // The row position moves only with the wrapped description lines, so
                            // the next row depends on WrapText returning at least one line.
                            String[] rivit = AppUtilities.WrapText(lt.Selite, pituus, graphic, laskufontti);
                            foreach (String rivi in rivit)
                            {
                                graphic.DrawString(rivi, laskufontti, Brushes.Black, sarakkeenX("x_sarake_paiva"), rivi_y);
                                rivi_y += vali;
                            }

                            TapahtumiaTulostettu++;
                        }
                        rivi_y += vali;
                    }
                    else if (sivunumero == 1)
                    {
                        e.HasMorePages = true;
                        tulostaLaskunSivunumero(e);
                        tulostaLaskunAlaosa(e, asiakas, rivi_y, yhdistaListat(kaynnit, varaukset, varastotapahtumat, muut), suoritukset, kelakorvaus);
                        return;
                    }
                }
            }

            // Reached when every item fitted on page one, which then draws totals and slip under
            // the last row. On page two nothing more is drawn.
            if (sivunumero == 1)
            {
                tulostaLaskunAlaosa(e, asiakas, rivi_y, yhdistaListat(kaynnit, varaukset, varastotapahtumat, muut), suoritukset, kelakorvaus);
            }
        }

        /// <summary>
        /// Writes the page label and 1 / 2 at a fixed y of 212 in the header. It is called only on
        /// page-one breaks, because the header shows its own page row only on page two.
        /// </summary>
        private void tulostaLaskunSivunumero(PrintPageEventArgs e)
        {
            Graphics graphic = e.Graphics;
            int pagewidth = e.PageBounds.Width;
            int half = pagewidth / 2;
            Font smallfont = new Font("Arial", 10);
            Font addressfont = new Font("Arial", 10, FontStyle.Bold);

            graphic.DrawString(Translator.Translate("Lasku", "tulostus_sivu"), smallfont, Brushes.Black, half + 85, 212);
            graphic.DrawString("1 / 2", addressfont, Brushes.Black, half + 240, 212);

        }

        /// <summary>
        /// Draws the totals under the items at rivi_y and the payment slip at fixed offsets from
        /// the page bottom. tulostetutTapahtumat should hold every item of the invoice, because its
        /// sums fill both the total and the slip amount.
        /// </summary>
        private void tulostaLaskunAlaosa(PrintPageEventArgs e, Asiakas asiakas, int rivi_y, List<Laskutapahtuma> tulostetutTapahtumat, List<Maksusuoritus> suoritukset, Laskutapahtuma korvaustapahtuma)
        {
            Graphics graphic = e.Graphics;
            int pageheigth = e.PageBounds.Height;
            int pagewidth = e.PageBounds.Width;
            int half = pagewidth / 2;
            Pen blackpen = new Pen(Color.Black, 1);
            Pen graypen = new Pen(Color.Black, 0.3f);
            Font smallfont = new Font("Arial", 8);
            Font mediumfont = new Font("Arial", 9);
            Font mediumfontb = new Font("Arial", 9, FontStyle.Bold);
            Font laskufontti = new Font("Arial", 10);
            Font laskufonttiBold = new Font("Arial", 10, FontStyle.Bold);
            Font normalfont = new Font("Arial", 12);
            Font largefont = new Font("Arial", 14, FontStyle.Bold);

            // After a page-one break HasMorePages is already true, so a note that the list
            // continues on the next page comes first.
            if(e.HasMorePages)
            {
                graphic.DrawString(Translator.Translate("Lasku", "tulostus_jatkuu_seuraavalla"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_paiva"), rivi_y);
                rivi_y += 20;
            }
            // The korvaus line is printed on its own row and then appended to the list, so the
            // totals below include its Hinta. The passed list is modified; tulostaLasku always
            // passes a fresh one from yhdistaListat.
            if (LicenseForm.SalliKelaLaskutus && korvaustapahtuma != null)
            {
                graphic.DrawString(Translator.Translate("Lasku", "tulostus_kelakorvaus"), laskufontti, Brushes.Black,
                    sarakkeenX("x_sarake_paiva"), rivi_y);
                graphic.DrawString(korvaustapahtuma.Hinta.ToString("f2"), laskufontti, Brushes.Black,
                    sarakkeenX("x_sarake_yhteensa"), rivi_y);
                tulostetutTapahtumat.Add(korvaustapahtuma);
            }
            rivi_y += 20;
            graphic.DrawString(Translator.Translate("Lasku", "tulostus_loppusumma"), laskufonttiBold, Brushes.Black, sarakkeenX("x_sarake_paiva"), rivi_y);
            // valisummat holds the gross total in [0], the net total in [1] and the VAT in [2],
            // over all listed items.
            double[] valisummat = laskunLoppusumma(tulostetutTapahtumat, false);
            graphic.DrawString(valisummat[1].ToString("f2"), laskufontti, Brushes.Black,
                sarakkeenX("x_sarake_veroton_yht"), rivi_y);
            graphic.DrawString(valisummat[2].ToString("f2"), laskufontti, Brushes.Black,
                sarakkeenX("x_sarake_alv"), rivi_y);
            graphic.DrawString(valisummat[0].ToString("f2"), laskufonttiBold, Brushes.Black,
                sarakkeenX("x_sarake_yhteensa"), rivi_y);
            rivi_y += 20;
            // The paid and unpaid rows appear only when the payment list is not empty. Paid counts
            // only non-deleted payments for this invoice, so a total of 111.60 with 50.00 paid
            // leaves 61.60.
            if (suoritukset.Count > 0)
            {
                graphic.DrawString(Translator.Translate("Lasku", "tulostus_maksettu"), laskufontti, Brushes.Black, sarakkeenX("x_sarake_paiva"), rivi_y);
                graphic.DrawString(suoritustenSumma(suoritukset).ToString("f2"), laskufontti, Brushes.Black,
                    sarakkeenX("x_sarake_yhteensa"), rivi_y);
                rivi_y += 20;
                graphic.DrawString(Translator.Translate("Lasku", "tulostus_maksamatta"), laskufonttiBold, Brushes.Black, sarakkeenX("x_sarake_paiva"), rivi_y);
                graphic.DrawString((valisummat[0] - suoritustenSumma(suoritukset)).ToString("f2"), laskufonttiBold, Brushes.Black,
                    sarakkeenX("x_sarake_yhteensa"), rivi_y);
                rivi_y += 20;
            }

            // Each extra text starts after a blank row and wraps at 770 units, 20 units per row.
            // Page one reserved room for it through PystyrajaEkallaSivulla.
            if ((Tulosta_lisatiedot & 1) != 0)
            {
                rivi_y += 20;
                String[] rivit = AppUtilities.WrapText(Lisatiedot1, 770, graphic, laskufontti);
                foreach (String rivi in rivit)
                {
                    graphic.DrawString(rivi, laskufontti, Brushes.Black, sarakkeenX("x_sarake_paiva"), rivi_y);
                    rivi_y += 20;
                }
            }

            if ((Tulosta_lisatiedot & 2) != 0)
            {
                rivi_y += 20;
                String[] rivit = AppUtilities.WrapText(Lisatiedot2, 770, graphic, laskufontti);
                foreach (String rivi in rivit)
                {
                    graphic.DrawString(rivi, laskufontti, Brushes.Black, sarakkeenX("x_sarake_paiva"), rivi_y);
                    rivi_y += 20;
                }
            }

            // Joins the non-empty company settings into one line and adds ', ' only after existing
            // text. An empty name followed by a phone number gives Puh and the number with no
            // leading comma.
            String yhdistetty = Settings.CompanyName;
            if (Settings.CompanyBusinessId.Length > 0)
            {
                if (yhdistetty.Length > 0)
                    yhdistetty = yhdistetty + ", ";
                yhdistetty = yhdistetty + Translator.Translate("Lasku", "tulostus_ytunnus") + " " + Settings.CompanyBusinessId;
            }
            if (Settings.CompanyAddress.Length > 0)
            {
                if (yhdistetty.Length > 0)
                    yhdistetty = yhdistetty + ", ";
                yhdistetty = yhdistetty + Settings.CompanyAddress;
            }
            if ((Settings.CompanyPostCode.Length > 0) || (Settings.CompanyPostPlace.Length > 0))
            {
                if (yhdistetty.Length > 0)
                    yhdistetty = yhdistetty + ", ";
                yhdistetty = yhdistetty + Settings.CompanyPostCode + " " + Settings.CompanyPostPlace;
            }
            if (Settings.CompanyPhone.Length > 0)
            {
                if (yhdistetty.Length > 0)
                    yhdistetty = yhdistetty + ", ";
                yhdistetty = yhdistetty + "Puh " + Settings.CompanyPhone;
            }
            if (Settings.CompanyFax.Length > 0)
            {
                if (yhdistetty.Length > 0)
                    yhdistetty = yhdistetty + ", ";
                yhdistetty = yhdistetty + "Fax " + Settings.CompanyFax;
            }
            if (Settings.CompanyEmail.Length > 0)
            {
                if (yhdistetty.Length > 0)
                    yhdistetty = yhdistetty + ", ";
                yhdistetty = yhdistetty + Settings.CompanyEmail;
            }
            if (Settings.CompanyWeb.Length > 0)
            {
                if (yhdistetty.Length > 0)
                    yhdistetty = yhdistetty + ", ";
                yhdistetty = yhdistetty + Settings.CompanyWeb;
            }
            // The company line sits 16 units above the slip's top rule at page height minus 400.
            graphic.DrawString(yhdistetty, smallfont, Brushes.Black, 10, pageheigth - 416);

            // Slip frame: vertical and horizontal rules at fixed offsets from the page bottom,
            // with the left and right halves split at half + 40.
            graphic.DrawLine(blackpen, half + 40, pageheigth - 400, half + 40, pageheigth - 80);
            graphic.DrawLine(blackpen, half + 100, pageheigth - 80, half + 100, pageheigth - 140);
            graphic.DrawLine(blackpen, half + 230, pageheigth - 80, half + 230, pageheigth - 110);
            graphic.DrawLine(blackpen, 100, pageheigth - 80, 100, pageheigth - 110);
            graphic.DrawLine(blackpen, 100, pageheigth - 260, 100, pageheigth - 400);

            graphic.DrawLine(blackpen, 10, pageheigth - 400, pagewidth - 10, pageheigth - 400);
            graphic.DrawLine(blackpen, half + 40, pageheigth - 140, pagewidth - 10, pageheigth - 140);
            graphic.DrawLine(blackpen, 10, pageheigth - 110, pagewidth - 10, pageheigth - 110);
            graphic.DrawLine(blackpen, 10, pageheigth - 80, pagewidth - 10, pageheigth - 80);
            graphic.DrawLine(blackpen, 10, pageheigth - 330, half + 40, pageheigth - 330);
            graphic.DrawLine(blackpen, 10, pageheigth - 260, half + 40, pageheigth - 260);

            graphic.DrawLine(blackpen, 225, pageheigth - 90, 235, pageheigth - 90);

            graphic.DrawLine(graypen, 100, pageheigth - 124, half + 40, pageheigth - 124);
            // Fifteen short ticks, 20 units apart, from x 120 to 400 along the slip's bottom row.
            int vali = 120;
            for (int i = 0; i < 15; i++)
            {
                graphic.DrawLine(graypen, vali, pageheigth - 80, vali, pageheigth - 95);
                vali += 20;
            }

            graphic.DrawString(Translator.Translate("Lasku", "tulostus_alaosa_saajan"), smallfont, Brushes.Black, 58, pageheigth - 395);
            graphic.DrawString(Translator.Translate("Lasku", "tulostus_alaosa_tilinumero"), smallfont, Brushes.Black, 45, pageheigth - 385);

            graphic.DrawString(Translator.Translate("Lasku", "tulostus_alaosa_saaja"), smallfont, Brushes.Black, 64, pageheigth - 325);

            graphic.DrawString(Translator.Translate("Lasku", "tulostus_alaosa_maksaja"), smallfont, Brushes.Black, 52, pageheigth - 255);

            graphic.DrawString(Translator.Translate("Lasku", "tulostus_alaosa_allekirjoitus"), smallfont, Brushes.Black, 36, pageheigth - 140);
            graphic.DrawString(Translator.Translate("Lasku", "tulostus_alaosa_tililta_nro"), smallfont, Brushes.Black, 46, pageheigth - 105);

            graphic.DrawString(Translator.Translate("Lasku", "tulostus_alaosa_viitenro"), smallfont, Brushes.Black, half + 45, pageheigth - 135);
            graphic.DrawString(Translator.Translate("Lasku", "tulostus_alaosa_erapaiva"), smallfont, Brushes.Black, half + 45, pageheigth - 105);

            graphic.DrawString(Translator.Translate("Lasku", "tulostus_alaosa_euro"), smallfont, Brushes.Black, half + 235, pageheigth - 105);

            graphic.DrawString(Translator.Translate("Lasku", "tulostus_alaosa_laskun_nro"), smallfont, Brushes.Black, half + 45, pageheigth - 200);
            graphic.DrawString(Translator.Translate("Lasku", "tulostus_alaosa_laskun_pvm"), smallfont, Brushes.Black, half + 45, pageheigth - 180);

            if (maksuhuomautus != null)
            {
                graphic.DrawString(Translator.Translate("Lasku", "tulostus_huomautus_paiva"), smallfont, Brushes.Black, half + 45, pageheigth - 160);
            }

            // The slip title goes on the right half, level with the account labels on the left.
            graphic.DrawString(Translator.Translate("Lasku", "tulostus_alaosa_otsikko"), largefont, Brushes.Black, half + 45, pageheigth - 395);

            // Up to four configured accounts are listed 13 units apart, each with its BIC and bank
            // when set. The account equal to this invoice's Tilinumero is printed in bold.
            int tilirivi = pageheigth - 395;
            if (Settings.Account1Number.Length > 0)
            {
                Font kirjasin = mediumfont;
                if (Settings.Account1Number == Tilinumero)
                {
                    kirjasin = mediumfontb;
                }
                String sanomaTili1 = Settings.Account1Number;
                if (Settings.Tili1_bic.Length > 0)
                {
                    sanomaTili1 = sanomaTili1 + ", BIC " + Settings.Tili1_bic;
                }
                if (Settings.Account1Bank.Length > 0)
                {
                    sanomaTili1 = sanomaTili1 + ", " + Settings.Account1Bank;
                }
                graphic.DrawString(sanomaTili1, kirjasin, Brushes.Black, 110, tilirivi);
                tilirivi += 13;
            }
            if (Settings.Account2Number.Length > 0)
            {
                Font kirjasin = mediumfont;
                if (Settings.Account2Number == Tilinumero)
                {
                    kirjasin = mediumfontb;
                }
                String sanomaTili2 = Settings.Account2Number;
                if (Settings.Tili2_bic.Length > 0)
                {
                    sanomaTili2 = sanomaTili2 + ", BIC " + Settings.Tili2_bic;
                }
                if (Settings.Account2Bank.Length > 0)
                {
                    sanomaTili2 = sanomaTili2 + ", " + Settings.Account2Bank;
                }
                graphic.DrawString(sanomaTili2, kirjasin, Brushes.Black, 110, tilirivi);
                tilirivi += 13;
            }
            if (Settings.Account3Number.Length > 0)
            {
                Font kirjasin = mediumfont;
                if (Settings.Account3Number == Tilinumero)
                {
                    kirjasin = mediumfontb;
                }
                String sanomaTili3 = Settings.Account3Number;
                if (Settings.Tili3_bic.Length > 0)
                {
                    sanomaTili3 = sanomaTili3 + ", BIC " + Settings.Tili3_bic;
                }
                if (Settings.Account3Bank.Length > 0)
                {
                    sanomaTili3 = sanomaTili3 + ", " + Settings.Account3Bank;
                }
                graphic.DrawString(sanomaTili3, kirjasin, Brushes.Black, 110, tilirivi);
                tilirivi += 13;
            }
            if (Settings.Tili4_numero.Length > 0)
            {
                Font kirjasin = mediumfont;
                if (Settings.Tili4_numero == Tilinumero)
                {
                    kirjasin = mediumfontb;
                }
                String sanomaTili4 = Settings.Tili4_numero;
                if (Settings.Tili4_bic.Length > 0)
                {
                    sanomaTili4 = sanomaTili4 + ", BIC " + Settings.Tili4_bic;
                }
                if (Settings.Tili4_pankki.Length > 0)
                {
                    sanomaTili4 = sanomaTili4 + ", " + Settings.Tili4_pankki;
                }
                graphic.DrawString(sanomaTili4, kirjasin, Brushes.Black, 110, tilirivi);
                tilirivi += 13;
            }

            // The recipient name comes from the invoice's Saaja, not from the current settings.
            graphic.DrawString(Saaja, normalfont, Brushes.Black, 110, pageheigth - 325);
            // The payer block follows the header's Teksti6 and bit 1 rules, but has no c/o line
            // and no wrapping.
            if (!String.IsNullOrEmpty(asiakas.Teksti6))
            {
                graphic.DrawString(asiakas.Teksti6, normalfont, Brushes.Black, 110, pageheigth - 255);
                if ((Tulosta_yht_henkilon_nimi & 1) != 0)
                {
                    graphic.DrawString(asiakas.Etunimi + " " + asiakas.Sukunimi, normalfont, Brushes.Black, 110, pageheigth - 235);
                }
            }
            else
            {
                graphic.DrawString(asiakas.Etunimi + " " + asiakas.Sukunimi, normalfont, Brushes.Black, 110, pageheigth - 255);
            }
            graphic.DrawString(AppUtilities.GetStreetPart(asiakas.Osoite), normalfont, Brushes.Black, 110, pageheigth - 200);
            graphic.DrawString(AppUtilities.GetPostalAndCityPart(asiakas.Osoite), normalfont, Brushes.Black, 110, pageheigth - 180);
            // The reference number, the due date or reminder text, and the amount fill the slip's
            // right half.
            graphic.DrawString(tulostaViitenumero(), normalfont, Brushes.Black, half + 110, pageheigth - 135);

            if (maksuhuomautus != null)
            {
                graphic.DrawString(Translator.Translate("Lasku", "tulostus_huomautus_erapaiva_heti"), normalfont, Brushes.Black, half + 110, pageheigth - 105);
            }
            else
            {
                graphic.DrawString(Erapaiva.ToString("dd.MM.yyyy"), normalfont, Brushes.Black, half + 110, pageheigth - 105);
            }

            // The unpaid amount is the total minus payments, from the same sums as the totals
            // block. When maksettuKokonaan holds, the translated paid text replaces the amount.
            if (!maksettuKokonaan(suoritukset, tulostetutTapahtumat))
            {
                    graphic.DrawString((valisummat[0] - suoritustenSumma(suoritukset)).ToString("f2"), normalfont, Brushes.Black, half + 280, pageheigth - 105);
            }
            else
            {
                graphic.DrawString(Translator.Translate("Lasku", "tulostus_maksettu"), normalfont, Brushes.Black, half + 280, pageheigth - 105);
            }

            // Uses the same negative-number rule as the header.
            int lasku_id_kirjoitettava;
            if (Lasku_id >= 0)
            {
                lasku_id_kirjoitettava = Lasku_id;
            }
            else
            {
                lasku_id_kirjoitettava = (-Lasku_id) + 10000;
            }
                
            graphic.DrawString(lasku_id_kirjoitettava.ToString(), normalfont, Brushes.Black, half + 160, pageheigth - 200);
            graphic.DrawString(Paivamaara.ToString("dd.MM.yyyy"), normalfont, Brushes.Black, half + 160, pageheigth - 180);
            if (maksuhuomautus != null)
            {
                graphic.DrawString(maksuhuomautus.Paiva.ToString("dd.MM.yyyy"), normalfont, Brushes.Black, half + 160, pageheigth - 160);
            }
        }

        /// <summary>
        /// Concatenates the four lists in order into a new list, leaving the inputs unchanged, so
        /// tulostaLaskunAlaosa can append to the result.
        /// </summary>
        private List<Laskutapahtuma> yhdistaListat(List<Laskutapahtuma> l1, List<Laskutapahtuma> l2, List<Laskutapahtuma> l3, List<Laskutapahtuma> l4)
        {
            List<Laskutapahtuma> lista = new List<Laskutapahtuma>();
            foreach (Laskutapahtuma l in l1)
            {
                lista.Add(l);
            }
            foreach (Laskutapahtuma l in l2)
            {
                lista.Add(l);
            }
            foreach (Laskutapahtuma l in l3)
            {
                lista.Add(l);
            }
            foreach (Laskutapahtuma l in l4)
            {
                lista.Add(l);
            }
            return lista;
        }

        /// <summary>
        /// Sums every listed item, or only items with a PalvelunToimenpide when the flag is true,
        /// into [0] gross after discount, [1] net after discount and [2] VAT. Items are not
        /// filtered by Lasku_id or Poistettu. Hinta 124, Alv 24 and Ale 10 add 111.60, 90.00 and
        /// 21.60.
        /// </summary>
        public double[] laskunLoppusumma(List<Laskutapahtuma> tapahtumat, Boolean vainPalvelunToimenpiteelliset)
        {
            double[] valisummat = new double[3];
            foreach (Laskutapahtuma lasku in tapahtumat)
            {
                if (!vainPalvelunToimenpiteelliset || lasku.palvelunToimenpide != null)
                {
                    double netto = lasku.Hinta / (1 + (lasku.Alv / 100.0));
                    // Gross after discount equals Hinta * (1 - Ale/100), because the VAT division
                    // and multiplication cancel out.
                    double rivillaHintaAjaYksikkomaaralla = netto * (1 - (lasku.Ale_prosentti / 100.0)) * (1 + (lasku.Alv / 100.0));
                    double rivillaVerotonJaAle = netto * (1 - (lasku.Ale_prosentti / 100.0));
                    double rivillaVeroosaYhteensa = rivillaHintaAjaYksikkomaaralla - rivillaVerotonJaAle;

                    valisummat[0] += rivillaHintaAjaYksikkomaaralla;
                    valisummat[1] += rivillaVerotonJaAle;
                    valisummat[2] += rivillaVeroosaYhteensa;
                }
            }
            return valisummat;
        }

        /// <summary>
        /// Gross total after discounts for this invoice's non-deleted items. Per item this is the
        /// same value laskunLoppusumma adds to [0]; Hinta 124 with Ale 10 adds 111.60.
        /// </summary>
        public double kokonaisSumma(List<Laskutapahtuma> tapahtumat)
        {
            double summa = 0.0;

            foreach (Laskutapahtuma laskutapahtuma in tapahtumat)
            {
                if (laskutapahtuma.Poistettu == 0
                    && laskutapahtuma.Lasku_id == Lasku_id)
                {
                    summa = summa + laskutapahtuma.Hinta *
                        ((100 - laskutapahtuma.Ale_prosentti) / 100.0);
                }
            }

            return summa;
        }

        /// <summary>
        /// With a positive Maksettu, the paid amount is MaksettuSumma, or the full total when that
        /// is 0.0. Otherwise it is the sum of non-deleted payments for this invoice.
        /// </summary>
        public double maksettuYhteensa(List<Laskutapahtuma> tapahtumat, List<Maksusuoritus> suoritukset)
        {
            double summa = 0.0;

            if (Maksettu > 0)
            {
                if (MaksettuSumma != 0.0)
                {
                    return MaksettuSumma;
                }
                else
                {
                    return kokonaisSumma(tapahtumat);
                }
            }

            foreach (Maksusuoritus suoritus in suoritukset)
            {
                if (suoritus.Poistettu == 0
                    && suoritus.Lasku_id == Lasku_id)
                {
                    summa = summa + suoritus.Summa;
                }
            }

            return summa;
        }

        /// <summary>
        /// Sums only non-deleted payments for this invoice and ignores Maksettu. The printed paid
        /// and unpaid figures use this value.
        /// </summary>
        private double suoritustenSumma(List<Maksusuoritus> suoritukset)
        {
            double summa = 0.0;

            foreach (Maksusuoritus suoritus in suoritukset)
            {
                if (suoritus.Poistettu == 0
                    && suoritus.Lasku_id == Lasku_id)
                {
                    summa = summa + suoritus.Summa;
                }
            }

            return summa;
        }

        /// <summary>
        /// Both sides are rounded to cents before comparing, so tiny floating-point differences do
        /// not leave an invoice unpaid. Overpayment also counts as paid.
        /// </summary>
        public bool maksettuKokonaan(List<Maksusuoritus> suoritukset, List<Laskutapahtuma> tapahtumat)
        {
            return (Math.Round(maksettuYhteensa(tapahtumat, suoritukset), 2) >= Math.Round(kokonaisSumma(tapahtumat), 2));
        }

        /// <summary>
        /// Maps ids 1 to 6 to fixed Finnish method names. Any other value, including 0, gives the
        /// not-paid text.
        /// </summary>
        private String maksutapaTekstina()
        {
            switch (Maksutapa_id)
            {
                case 1:
                    return "Tilisiirto";
                case 2:
                    return "Käteinen";
                case 3:
                    return "Luottokortti";
                case 4:
                    return "Pankkikortti";
                case 5:
                    return "Verkkopankki";
                case 6:
                    return "Paypal";
            }
            return "Ei maksettu";
        }

        public override DataTable annaTaulu()
        {
            return tableTyyppi();
        }

        public override int annaId()
        {
            return Lasku_id;
        }

        public override void asetaId(int uusiId)
        {
            Lasku_id = uusiId;
        }

        public override DateTime annaAikatunniste()
        {
            return Aikatunniste;
        }

        public override void asetaAikatunniste(DateTime uusiAikatunniste)
        {
            Aikatunniste = uusiAikatunniste;
        }

        /// <summary>
        /// Replaces a foreign key equal to lokaaliId with nettiId. For Asiakas, both Asiakas_id and
        /// Maksaja_id are checked, since one customer can be both; other types change nothing.
        /// </summary>
        public override void paivitaRiippuvuus(Type tyyppi, int lokaaliId, int nettiId)
        {
            if (tyyppi == typeof(Asiakas))
            {
                if (Asiakas_id == lokaaliId)
                {
                    Asiakas_id = nettiId;
                }
                if (Maksaja_id == lokaaliId)
                {
                    Maksaja_id = nettiId;
                }
            }
            else if (tyyppi == typeof(Tyontekija))
            {
                if (Tyontekija_id == lokaaliId)
                {
                    Tyontekija_id = nettiId;
                }
            }
        }

        /// <summary>
        /// Lists the two types whose ids paivitaRiippuvuus can remap.
        /// </summary>
        public override List<Type> annaRiippuvuudet()
        {
            List<Type> lista = new List<Type>();
            lista.Add(typeof(Asiakas));
            lista.Add(typeof(Tyontekija));
            return lista;
        }

        /// <summary>
        /// Ids of -1, 0 or higher pass. Any of the three ids at -2 or lower blocks the invoice.
        /// </summary>
        public override Boolean onkoSynkronoitavissa()
        {
            return (Asiakas_id > (-2))
                && (Tyontekija_id > (-2))
                && (Maksaja_id > (-2));
        }

        /// <summary>
        /// The address comes from the payer when Maksaja_id is not 0 and the payer is found, and
        /// from the customer otherwise. If neither is found the result is an empty string. A
        /// Maksaja_id of -1 is still looked up here.
        /// </summary>
        public String annaLaskunSahkoposti()
        {
            CustomerDao asiakasdao = new CustomerDao();

            Asiakas sahkopostinSaaja = null;
            if (Maksaja_id != 0)
            {
                sahkopostinSaaja = asiakasdao.annaAsiakas(Maksaja_id);
            }
            if (sahkopostinSaaja == null)
            {
                sahkopostinSaaja = asiakasdao.annaAsiakas(Asiakas_id);
            }
            if (sahkopostinSaaja == null)
            {
                return "";
            }
            return sahkopostinSaaja.Sahkoposti;
        }

        /// <summary>
        /// The file name has the form Lasku_&lt;number&gt;_&lt;name&gt;_&lt;yyyyMMdd&gt;. Spaces
        /// and characters not allowed in file names become underscores.
        /// </summary>
        public String annaLaskunTiedostonimi()
        {
            int lasku_id_kirjoitettava;
            if (Lasku_id >= 0)
            {
                lasku_id_kirjoitettava = Lasku_id;
            }
            else
            {
                lasku_id_kirjoitettava = (-Lasku_id) + 10000;
            }
            
            // Chooses the name source in the same payer-then-customer order as
            // annaLaskunSahkoposti.
            CustomerDao asiakasdao = new CustomerDao();

            String nimi;
            int numero = lasku_id_kirjoitettava;

            Asiakas sahkopostinSaaja = null;
            if (Maksaja_id != 0)
            {
                sahkopostinSaaja = asiakasdao.annaAsiakas(Maksaja_id);
            }
            if (sahkopostinSaaja == null)
            {
                sahkopostinSaaja = asiakasdao.annaAsiakas(Asiakas_id);
            }

            if (sahkopostinSaaja == null)
            {
                // Without a customer, the name part is left out.
                nimi = "Lasku_" + numero + "_" + Paivamaara.ToString("yyyyMMdd");
            }
            else
            {
                String asiakasNimi;
                // Teksti6 takes precedence over Sukunimi_Etunimi.
                if (!String.IsNullOrEmpty(sahkopostinSaaja.Teksti6))
                {
                    asiakasNimi = sahkopostinSaaja.Teksti6;
                }
                else
                {
                    asiakasNimi = sahkopostinSaaja.Sukunimi + "_" + sahkopostinSaaja.Etunimi;
                }
                // Invalid characters are replaced only in the customer part; spaces anywhere
                // become underscores at the end. Lasku_id -7 with Teksti6 A B/C gives
                // Lasku_10007_A_B_C_ followed by the date digits.
                foreach (char c in Path.GetInvalidFileNameChars())
                {
                    asiakasNimi = asiakasNimi.Replace(c, '_');
                }

                nimi = "Lasku_" +
                    numero + "_" +
                    asiakasNimi + "_" +
                    Paivamaara.ToString("yyyyMMdd");
            }
            return nimi.Replace(' ', '_');
        }

        /// <summary>
        /// PrintPage handler for batch output. The invoice comes from the static list at index
        /// tulostettava, and customers are looked up again for every page. A Maksaja_id of 0 or -1
        /// means no payer.
        /// </summary>
        private static void tulostaLaskuTiedostoon(object sender, PrintPageEventArgs e)
        {
            Lasku lasku = tulostettavat[tulostettava];
            CustomerDao asdao = new CustomerDao();

            Asiakas maksaja = null;

            if (lasku.Maksaja_id != 0 && lasku.Maksaja_id != (-1))
            {
                maksaja = asdao.annaAsiakas(lasku.Maksaja_id);
            }
            Asiakas asiakas = asdao.annaAsiakas(lasku.Asiakas_id);
            if (asiakas == null)
            {
                // A missing customer is replaced by a new Asiakas with a fixed not-found name, so
                // the page still prints.
                asiakas = new Asiakas();
                asiakas.Etunimi = "EI LÖYDY";
                asiakas.Sukunimi = "ASIAKASTA";
            }
            lasku.tulostaLasku(e, asiakas, maksaja, tulostettavat_tapahtumat, tulostettavat_suoritukset);
        }

        /// <summary>
        /// Writes each invoice to an XPS file through printing, converts them all to PDF, and
        /// returns one row per invoice: the email address in column 0 and the PDF path in column 1.
        /// Returns null for an empty list, a cancelled folder choice, a missing A4 size or any
        /// print or conversion error; files made before the error remain. postita uses the temp
        /// folder and skips the folder dialog and final message.
        /// </summary>
        public static String[,] luoXpsPdf(List<Lasku> lista, List<Laskutapahtuma> tapahtumat, List<Maksusuoritus> suoritukset, Boolean postita)
        {
            // Stored before anything else, because the static handler reads these fields while
            // Print runs.
            tulostettavat = lista;
            tulostettavat_tapahtumat = tapahtumat;
            tulostettavat_suoritukset = suoritukset;
            if (tulostettavat.Count == 0)
            {
                return null;
            }
            
            String hakemisto;
            if (postita)
            {
                hakemisto = Path.GetTempPath();
                // Removes the trailing directory separator that GetTempPath returns.
                hakemisto = hakemisto.Substring(0, hakemisto.Length - 1);
            }
            else
            {
                FolderBrowserDialog hakemistoDialog = new FolderBrowserDialog();
                hakemistoDialog.SelectedPath = Settings.Mail_hakemisto;
                hakemistoDialog.Description = Translator.Translate("Laskuhakulomake", "xpspdf_valitse_kansio");
                if (hakemistoDialog.ShowDialog() == DialogResult.OK)
                {
                    hakemisto = hakemistoDialog.SelectedPath;
                    // A changed folder is saved to settings and becomes the starting folder next
                    // time.
                    if (hakemisto != Settings.Mail_hakemisto)
                    {
                        Settings.Mail_hakemisto = hakemisto;
                        Settings.Save();
                    }
                }
                else
                {
                    return null;
                }
            }

            tulostettava = 0;
            while (tulostettava < tulostettavat.Count)
            {
                try
                {
                    // Reset so tulostaLasku starts at page 1 with no items printed.
                    tulostettavat[tulostettava].TulostusSivu = 0;
                    tulostettavat[tulostettava].TapahtumiaTulostettu = 0;
                    PrintDocument tulostettava_dokumentti = new PrintDocument();
                    tulostettava_dokumentti.PrintPage +=
                        new PrintPageEventHandler(tulostaLaskuTiedostoon);
                    tulostettava_dokumentti.PrinterSettings.PrintToFile = true;
                    // Prints to a file through the named XPS printer. Any exception in this block,
                    // including one from Print, ends the whole batch with the no-XPS-printer
                    // message.
                    tulostettava_dokumentti.PrinterSettings.PrinterName = "Microsoft XPS Document Writer";
                    tulostettava_dokumentti.PrinterSettings.PrintFileName = Path.Combine(hakemisto,
                        tulostettavat[tulostettava].annaLaskunTiedostonimi() + ".xps");

                    PaperSize a4paper = null;
                    // Only an A4 paper size is accepted; without one, the batch stops.
                    foreach (PaperSize paperSize in tulostettava_dokumentti.PrinterSettings.PaperSizes)
                    {
                        if (paperSize.Kind == System.Drawing.Printing.PaperKind.A4)
                        {
                            a4paper = paperSize; break;
                        }
                    }
                    if (a4paper == null)
                    {
                        log.Error("XPS/PDF tulostus: ei A4 paperia");
                        MessageBoxEx msgBE01 = ServiceFactory.CreateMessageBox();
                        msgBE01.Caption = Translator.Translate("Laskuhakulomake", "xpspdf_ei_a4_otsikko");
                        msgBE01.Text = Translator.Translate("Laskuhakulomake", "xpspdf_ei_a4");
                        msgBE01.Show();
                        return null;
                    }
                    tulostettava_dokumentti.DefaultPageSettings.PaperSize = a4paper;
                    // Print keeps raising PrintPage while HasMorePages is true, so each invoice
                    // produces one file of one or two pages.
                    tulostettava_dokumentti.Print();
                }
                catch (Exception)
                {
                    log.Error("XPS/PDF tulostus: ei XPS tulostinta");
                    MessageBoxEx msgBE02 = ServiceFactory.CreateMessageBox();
                    msgBE02.Caption = Translator.Translate("Laskuhakulomake", "xpspdf_ei_ole_otsikko");
                    msgBE02.Text = Translator.Translate("Laskuhakulomake", "xpspdf_ei_ole");
                    msgBE02.Show();
                    return null;
                }
                tulostettava++;
            }


            // This second pass starts only after every XPS file has been printed. The file names
            // are rebuilt with annaLaskunTiedostonimi, which queries customers again.
            String[,] sahkopostit = new String[tulostettavat.Count, 2];
            tulostettava = 0;
            while (tulostettava < tulostettavat.Count)
            {
                Lasku lasku = tulostettavat[tulostettava];
                String xps = Path.Combine(hakemisto, lasku.annaLaskunTiedostonimi() + ".xps");
                String pdf = Path.Combine(hakemisto, lasku.annaLaskunTiedostonimi() + ".pdf");

                try
                {
                    // A conversion failure stops the batch; PDFs already written remain.
                    AppUtilities.XPStoPDF(xps, pdf);
                }
                catch (Exception e2)
                {
                    log.Error(e2.ToString());
                    MessageBoxEx msgBE03 = ServiceFactory.CreateMessageBox();
                    msgBE03.Caption = Translator.Translate("Laskuhakulomake", "xpspdf_muunnosvirhe_otsikko");
                    msgBE03.Text = Translator.Translate("Laskuhakulomake", "xpspdf_muunnosvirhe");
                    msgBE03.Show();
                    return null;
                }

                sahkopostit[tulostettava, 0] = lasku.annaLaskunSahkoposti();
                sahkopostit[tulostettava, 1] = pdf;

                tulostettava++;
            }

            // Interactive runs end with a message naming the folder; mail runs return without one.
            if (!postita)
            {
                MessageBoxEx msgBE04 = ServiceFactory.CreateMessageBox();
                msgBE04.Caption = Translator.Translate("Laskuhakulomake", "xpspdf_valmis_otsikko");
                msgBE04.Text = Translator.Translate("Laskuhakulomake", "xpspdf_valmis") + hakemisto;
                msgBE04.Show();
            }
            return sahkopostit;
        }

        /// <summary>
        /// Plain properties over the fields. No setter validates or converts, so a negative
        /// Lasku_id or an unexpected flag value is stored as given.
        /// </summary>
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

        public int Tyontekija_id
        {
            get { return tyontekija_id; }
            set { tyontekija_id = value; }
        }

        public double Summa
        {
            get { return summa; }
            set { summa = value; }
        }

        public String Saaja
        {
            get { return saaja; }
            set { saaja = value; }
        }

        public String Tilinumero
        {
            get { return tilinumero; }
            set { tilinumero = value; }
        }

        public String Viitenumero
        {
            get { return viitenumero; }
            set { viitenumero = value; }
        }

        public DateTime Paivamaara
        {
            get { return paivamaara; }
            set { paivamaara = value; }
        }

        public DateTime Erapaiva
        {
            get { return erapaiva; }
            set { erapaiva = value; }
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

        public int Maksettu
        {
            get { return maksettu; }
            set { maksettu = value; }
        }

        public int Lahetetty
        {
            get { return lahetetty; }
            set { lahetetty = value; }
        }

        public double MaksettuSumma
        {
            get { return maksettu_summa; }
            set { maksettu_summa = value; }
        }

        public int Maksaja_id
        {
            get { return maksaja_id; }
            set { maksaja_id = value; }
        }

        public int Maksutapa_id
        {
            get { return maksutapa_id; }
            set { maksutapa_id = value; }
        }

        public String Pankin_nimi
        {
            get { return pankin_nimi; }
            set { pankin_nimi = value; }
        }

        public String Bic
        {
            get { return bic; }
            set { bic = value; }
        }

        public String Lisatiedot1
        {
            get { return lisatiedot1; }
            set { lisatiedot1 = value; }
        }

        public String Lisatiedot2
        {
            get { return lisatiedot2; }
            set { lisatiedot2 = value; }
        }

        /// <summary>
        /// Read as bit flags by the print code; only bits 1 and 2 have an effect.
        /// </summary>
        public int Tulosta_lisatiedot
        {
            get { return tulosta_lisatiedot; }
            set { tulosta_lisatiedot = value; }
        }

        /// <summary>
        /// Read as bit flags by the address blocks; only bits 1 and 2 have an effect.
        /// </summary>
        public int Tulosta_yht_henkilon_nimi
        {
            get { return tulosta_yht_henkilon_nimi; }
            set { tulosta_yht_henkilon_nimi = value; }
        }

        public int Perinnassa
        {
            get { return perinnassa; }
            set { perinnassa = value; }
        }

    }
}
