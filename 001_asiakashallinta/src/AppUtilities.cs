/*
 * Shared static helpers for the customer-management forms. The object-to-DataTable converters take
 * the schema from the entity type, either from the first element's instance method or from a
 * static method, and let each element build its own row. The reverse converters pass every DataRow
 * to the entity's DataRow constructor. Other helpers parse times and addresses, wrap and shorten
 * text for drawing, describe fonts, resize form controls, and sort domain lists in place. The memo
 * grid builder combines sorted columns, rows and cells into one DataTable. Some methods read
 * connection and ordering values from the static Settings class, and two of them reach outside the
 * process: one through an external converter executable and one through SMTP.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Text;
using System.Windows.Forms;
using System.Data;
using log4net;
using System.Drawing;
using Utils.MessageBoxExLib;
using System.IO;
using asiakashallinta;
using System.Diagnostics;

public static class AppUtilities
{
    //Scrollbar tyylin pituutta varten
    private const int WS_HSCROLL      = 0x00100000;
    /// <summary>
    /// Window style bits from user32: WS_VSCROLL is set in a window's style while its vertical
    /// scrollbar is shown, and WS_HSCROLL does the same for the horizontal one.
    /// </summary>
    private const int WS_VSCROLL      = 0x00200000;
    /// <summary>
    /// Index passed to GetWindowLong to read the window's style value rather than another window
    /// long.
    /// </summary>
    private const int GWL_STYLE       = (-16);

    /// <summary>
    /// Used only by XPStoPDF, which logs a failed conversion before rethrowing it.
    /// </summary>
    private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(AppUtilities));

    /// <summary>
    /// Reads one 32-bit value of a native window, here always the style word selected by GWL_STYLE.
    /// </summary>
    [DllImport("user32.dll")]
    public static extern int GetWindowLong(IntPtr hWnd, int nIndex);

    /// <summary>
        /// Returns true if the vertical scrollbar for the Control is visible.
        /// </summary>
        /// <param name="ctrl">A control, such as a form, button or other control.</param>
        /// <returns></returns>
        public static bool IsVerticalScrollBarVisible(Control ctrl)
        {
            // Reading ctrl.Handle would create the native window as a side effect, so a control
            // without one is reported as having no scrollbar instead.
            if (!ctrl.IsHandleCreated)
                return false;

            return (GetWindowLong(ctrl.Handle, GWL_STYLE) & WS_VSCROLL) != 0;
        }

        /// <summary>
        /// Returns true if the horizontal scrollbar for the Control is visible.
        /// </summary>
        /// <param name="ctrl">A control, such as a form, button or other control.</param>
        /// <returns></returns>
        public static bool IsHorizontalScrollBarVisible(Control ctrl)
        {
            // Same guard as the vertical check: Handle is not touched until the window already
            // exists.
            if (!ctrl.IsHandleCreated)
                return false;

            return (GetWindowLong(ctrl.Handle, GWL_STYLE) & WS_HSCROLL) != 0;
        }

    public static string NullText()
    {
        // Always returns null.
        return null;
    }

    public static DataTable ToDataTable(List<Asiakas> lista)
    {
        // A null list and an empty list both give null rather than an empty table, so callers must
        // handle a null DataTable.
        if (lista == null)
        {
            return null;
        }
        if (lista.Count == 0)
        {
            return null;
        }
        // The schema is taken from the first element's instance method, which is why the empty
        // case must return before this line.
        DataTable taulu = lista[0].annaDataTableTyyppi();
        foreach (Asiakas asiakas in lista)
        {
            // The element builds its row against the shared table's columns; the row is only
            // attached by Rows.Add on the next line.
            System.Data.DataRow rivi = asiakas.annaDataRow(taulu);
            taulu.Rows.Add(rivi);
        }
        return taulu;
    }

    public static DataTable ToDataTable(List<Kaynti> lista)
    {
        if (lista == null)
        {
            return null;
        }
        if (lista.Count == 0)
        {
            return null;
        }
        DataTable taulu = lista[0].annaDataTableTyyppi();
        foreach (Kaynti kaynti in lista)
        {
            System.Data.DataRow rivi = kaynti.annaDataRow(taulu);
            taulu.Rows.Add(rivi);
        }
        return taulu;
    }

    public static DataTable ToDataTable(List<Tyontekija> lista)
    {
        if (lista == null)
        {
            return null;
        }
        if (lista.Count == 0)
        {
            return null;
        }
        // Unlike the Asiakas and Kaynti overloads, the schema here comes from a static method, so
        // it does not depend on the first element.
        DataTable taulu = Tyontekija.tableTyyppi();
        foreach (Tyontekija tyontekija in lista)
        {
            System.Data.DataRow rivi = tyontekija.annaDataRow(taulu);
            taulu.Rows.Add(rivi);
        }
        return taulu;
    }

    public static DataTable ToDataTable(List<Palvelu> lista)
    {
        if (lista == null)
        {
            return null;
        }
        if (lista.Count == 0)
        {
            return null;
        }
        DataTable taulu = lista[0].annaDataTableTyyppi();
        foreach (Palvelu palvelu in lista)
        {
            System.Data.DataRow rivi = palvelu.annaDataRow(taulu);
            taulu.Rows.Add(rivi);
        }
        return taulu;
    }

    public static DataTable ToDataTable(List<Varaus> lista)
    {
        if (lista == null)
        {
            return null;
        }
        if (lista.Count == 0)
        {
            return null;
        }
        // Static schema, as for Tyontekija; each Varaus only fills its own row.
        DataTable taulu = Varaus.tableTyyppi();
        foreach (Varaus varaus in lista)
        {
            System.Data.DataRow rivi = varaus.annaDataRow(taulu);
            taulu.Rows.Add(rivi);
        }
        return taulu;
    }

    //poissaolot
    public static DataTable ToDataTable(List<Poissaolo> lista)
    {
        if (lista == null)
        {
            return null;
        }
        if (lista.Count == 0)
        {
            return null;
        }
        // Static schema; the null and empty checks above still return null before the table is
        // built.
        var taulu = Poissaolo.tableTyyppi();
        foreach (Poissaolo poissaolo in lista)
        {
            var rivi = poissaolo.annaDataRow(taulu);
            taulu.Rows.Add(rivi);
        }
        return taulu;
    }

    public static DataTable ToDataTable(List<Toimipiste> lista)
    {
        if (lista == null)
        {
            return null;
        }
        if (lista.Count == 0)
        {
            return null;
        }
        DataTable taulu = Toimipiste.tableTyyppi();
        foreach (Toimipiste toimipiste in lista)
        {
            DataRow rivi = toimipiste.annaDataRow(taulu);
            taulu.Rows.Add(rivi);
        }
        return taulu;
    }

    //aukiolot
    public static DataTable ToDataTable(List<Aukiolo> lista)
    {
        // Null and empty input are checked together here but behave the same as in the other
        // overloads: the result is null.
        if (lista == null || lista.Count == 0) //eka on aukioloista ainoa pakollinen
        {
            return null;
        }
        var taulu = Aukiolo.tableTyyppi();
        foreach (Aukiolo aukiolo in lista)
        {
            var rivi = aukiolo.annaDataRow(taulu);
            taulu.Rows.Add(rivi);
        }
        return taulu;
    }

    public static List<Kaynti> DataTableToKayntiList(DataTable taulu)
    {
        // The list is created first, so null input gives an empty list, never null; this is the
        // opposite of ToDataTable, which gives null for empty input.
        List<Kaynti> palautus = new List<Kaynti>();
        if (taulu == null)
        {
            return palautus;
        }
        foreach (System.Data.DataRow rivi in taulu.Rows)
        {
            // All column reading is left to the Kaynti constructor; rows keep their table order.
            Kaynti kaynti = new Kaynti(rivi);
            palautus.Add(kaynti);
        }
        return palautus;
    }

    public static List<Lasku> dataTableLaskulistaksi(DataTable taulu)
    {
        List<Lasku> palautus = new List<Lasku>();
        if (taulu == null)
        {
            return palautus;
        }
        foreach (System.Data.DataRow rivi in taulu.Rows)
        {
            // Each row becomes one Lasku in table order.
            Lasku lasku = new Lasku(rivi);
            palautus.Add(lasku);
        }
        return palautus;
    }

    public static List<Laskutapahtuma> DataTableToLaskutapahtumaList(DataTable taulu)
    {
        List<Laskutapahtuma> palautus = new List<Laskutapahtuma>();
        if (taulu == null)
        {
            return palautus;
        }
        foreach (System.Data.DataRow rivi in taulu.Rows)
        {
            // Each row becomes one Laskutapahtuma; jarjestaLaskutapahtumat can sort the result
            // afterwards.
            Laskutapahtuma laskutapahtuma = new Laskutapahtuma(rivi);
            palautus.Add(laskutapahtuma);
        }
        return palautus;
    }
    public static List<Maksusuoritus> dataTableMaksusuorituslistaksi(DataTable taulu)
    {
        List<Maksusuoritus> palautus = new List<Maksusuoritus>();
        if (taulu == null)
        {
            return palautus;
        }
        foreach (System.Data.DataRow rivi in taulu.Rows)
        {
            // Each row becomes one Maksusuoritus in table order.
            Maksusuoritus maksusuoritus = new Maksusuoritus(rivi);
            palautus.Add(maksusuoritus);
        }
        return palautus;
    }

    public static List<SuorakorvausRivi> dataTableSuorakorvausRivilistaksi(DataTable taulu)
    {
        List<SuorakorvausRivi> palautus = new List<SuorakorvausRivi>();
        if (taulu == null)
        {
            return palautus;
        }
        foreach (System.Data.DataRow rivi in taulu.Rows)
        {
            // Each row becomes one SuorakorvausRivi in table order.
            SuorakorvausRivi suorakorvausRivi = new SuorakorvausRivi(rivi);
            palautus.Add(suorakorvausRivi);
        }
        return palautus;
    }

    public static List<Asiakas> DataTableToAsiakasList(DataTable taulu)
    {
        List<Asiakas> palautus = new List<Asiakas>();
        if (taulu == null)
        {
            return palautus;
        }
        foreach (System.Data.DataRow rivi in taulu.Rows)
        {
            // Each row becomes one Asiakas; SortAsiakasList can order the list by name afterwards.
            Asiakas asiakas = new Asiakas(rivi);
            palautus.Add(asiakas);
        }
        return palautus;
    }

    public static List<Tyontekija> DataTableToTyontekijaList(DataTable taulu)
    {
        List<Tyontekija> palautus = new List<Tyontekija>();
        if (taulu == null)
        {
            return palautus;
        }
        foreach (System.Data.DataRow rivi in taulu.Rows)
        {
            // Each row becomes one Tyontekija; SortTyontekijaList applies the configured staff
            // order.
            Tyontekija tyontekija = new Tyontekija(rivi);
            palautus.Add(tyontekija);
        }
        return palautus;
    }

    public static List<Palvelu> DataTableToPalveluList(DataTable taulu)
    {
        List<Palvelu> palautus = new List<Palvelu>();
        if (taulu == null)
        {
            return palautus;
        }
        foreach (System.Data.DataRow rivi in taulu.Rows)
        {
            // Each row becomes one Palvelu; SortPalveluList can reorder the result.
            Palvelu palvelu = new Palvelu(rivi);
            palautus.Add(palvelu);
        }
        return palautus;
    }
    public static List<PalvelunToimenpide> dataTablePalvelunTomenpidelistaksi(DataTable taulu)
    {
        List<PalvelunToimenpide> palautus = new List<PalvelunToimenpide>();
        if (taulu == null)
        {
            return palautus;
        }
        foreach (System.Data.DataRow rivi in taulu.Rows)
        {
            // Each row becomes one PalvelunToimenpide in table order.
            PalvelunToimenpide palvelu = new PalvelunToimenpide(rivi);
            palautus.Add(palvelu);
        }
        return palautus;
    }

    public static List<Lisapalvelu> DataTableToLisapalveluList(DataTable taulu)
    {
        List<Lisapalvelu> palautus = new List<Lisapalvelu>();
        if (taulu == null)
        {
            return palautus;
        }
        foreach (System.Data.DataRow rivi in taulu.Rows)
        {
            // Each row becomes one Lisapalvelu in table order.
            Lisapalvelu lisapalvelu = new Lisapalvelu(rivi);
            palautus.Add(lisapalvelu);
        }
        return palautus;
    }

    public static List<Varaus> DataTableToVarausList(DataTable taulu)
    {
        List<Varaus> palautus = new List<Varaus>();
        if (taulu == null)
        {
            return palautus;
        }
        foreach (System.Data.DataRow rivi in taulu.Rows)
        {
            // Each row becomes one Varaus in table order.
            Varaus varaus = new Varaus(rivi);
            palautus.Add(varaus);
        }
        return palautus;
    }

    //toimipisteet
    public static List<Toimipiste> DataTableToToimipisteList(DataTable taulu)
    {
        List<Toimipiste> palautus = new List<Toimipiste>();
        if (taulu == null)
        {
            return palautus;
        }
        foreach (System.Data.DataRow rivi in taulu.Rows)
        {
            // Each row becomes one Toimipiste in table order.
            var toimipiste = new Toimipiste(rivi);
            palautus.Add(toimipiste);
        }
        return palautus;
    }

    //aukiolot
    public static List<Aukiolo> DataTableToAukioloList(DataTable taulu)
    {
        List<Aukiolo> palautus = new List<Aukiolo>();
        if (taulu == null)
        {
            return palautus;
        }
        foreach (System.Data.DataRow rivi in taulu.Rows)
        {
            // Each row becomes one Aukiolo in table order.
            var aukiolo = new Aukiolo(rivi);
            palautus.Add(aukiolo);
        }
        return palautus;
    }

    //poissaolot
    public static List<Poissaolo> DataTableToPoissaoloList(DataTable taulu)
    {
        List<Poissaolo> palautus = new List<Poissaolo>();
        if (taulu == null)
        {
            return palautus;
        }
        foreach (System.Data.DataRow rivi in taulu.Rows)
        {
            // Each row becomes one Poissaolo in table order.
            var poissaolo = new Poissaolo(rivi);
            palautus.Add(poissaolo);
        }
        return palautus;
    }

    public static DataColumn CreateColumn(string sarakkeen_nimi, string tietotyyppi, DataTable table, int pituus)
    {
        DataColumn dc = new DataColumn();
        // Type.GetType needs a namespace-qualified name such as "System.String"; a short name like
        // "string" does not resolve.
        dc.DataType = System.Type.GetType(tietotyyppi);
        dc.ColumnName = sarakkeen_nimi;
        // A pituus of zero or less leaves MaxLength at its default, so the column length is not
        // limited.
        if (pituus > 0)
        {
            dc.MaxLength = pituus;
        }
        // With a null table the column is only created and returned, and the caller adds it to a
        // table itself.
        if (table != null)
        {
            table.Columns.Add(dc);
        }
        return dc;
    }

    public static DateTime ParseTime(string muutettava)
    {
        // Fixed positions: characters 0-1 are hours and 3-4 are minutes, and the separator at
        // index 2 is never checked. For example "08:30" gives 8 and 30. Input shorter than five
        // characters or with non-digits throws.
        int tunnit = Convert.ToInt32(muutettava.Substring(0, 2));
        int minuutit = Convert.ToInt32(muutettava.Substring(3, 2));
        // Only the time of day matters, so the date is a fixed placeholder; callers comparing
        // these values must build both sides with this method or ParseEndTime.
        return new DateTime(1990, 1, 1, tunnit, minuutit, 0);
    }

    /// <summary>
    /// Muuntaa merkkijonon vuorokauden nimiavaruuden dateksi, ottaen huomioon vuorokauden muodostuvan
    /// edellisen päivän 23:59:59 ja päivän nimiavaruuden viimeisen minuutin välillä
    /// </summary>
    /// <param name="muutettava"></param>
    /// <returns></returns>
    public static DateTime ParseEndTime(string muutettava)
    {
        // DateTime cannot hold hour 24, so "24:00" becomes the last second of the same placeholder
        // day. Any other value, including "00:00", goes through ParseTime.
        if (muutettava == "24:00")
        {
            return new DateTime(1990, 1, 1, 23, 59, 59);
        }
        return ParseTime(muutettava);
    }

    public static void HighlightSpecialCells(DataGridView solukko)
    {
        foreach (DataGridViewRow rivi in solukko.Rows)
        {
            // The cast unboxes only an Int32. A grid without a "poistettu" column, or a DBNull or
            // other type in the cell, throws, and the empty catch leaves that row's colour
            // unchanged.
            try
            {
                if ((Int32)rivi.Cells["poistettu"].Value == 1)
                {
                    rivi.DefaultCellStyle.ForeColor = Color.Red;
                }
            }
            catch (Exception)
            {
            }
            DataGridViewCellCollection solut = rivi.Cells;
            for (int i = 0; i < solut.Count; ++i)
            {
                // Only cells whose value type is string are checked; a cell whose text starts with
                // "(" is coloured red, even when the row is not marked deleted.
                if (solut[i].ValueType == System.Type.GetType("System.String"))
                {
                    // Convert.ToString turns a null value into an empty string, so the length
                    // check below also covers empty cells.
                    string arvo = Convert.ToString(solut[i].Value);
                    if (arvo.Length >= 1 && arvo.Substring(0, 1).Equals("("))
                    {
                        solut[i].Style.ForeColor = Color.Red;
                    }
                }
            }
        }
    }

    public static String GetStreetPart(String osoite)
    {
        //posti on muodossa ".....nn nnnn...."
        int placeHolder = 0;
        try
        {
            // The scan looks for the first run of five consecutive digits, which is taken as the
            // postal code; a non-digit resets the counter.
            for (int i = 0; i < osoite.Length; ++i)
            {
                if (Char.IsDigit(osoite[i]))
                {
                    placeHolder++;
                }
                else
                {
                    placeHolder = 0;
                }
                // The fifth digit of the run is at i, so the run starts at i-4, i-5 is the
                // character before it, and i-6 is the one before that. Example: "Katu 1, 00100
                // Helsinki" reaches 5 at i=12, index 6 is ',', and the result is "Katu 1". Without
                // the comma, "Katu 1 00100 Helsinki" reaches 5 at i=11 and cuts at index 6, again
                // giving "Katu 1".
                if (placeHolder == 5)
                {
                    // pilkku merkin mukaan otetaan pois tai ei oteta pois
                    //palauttaa ".....nn"
                    if (osoite[i - 6] == ',')
                    {
                        return osoite.Substring(0, i - 6);
                    }
                    else
                    {
                        return osoite.Substring(0, i - 5);
                    }
                }
            }
        }
        catch (Exception)
        {
        }
        // Reached when there is no five-digit run, or when the run starts so early that i-6 is
        // negative; the resulting exception is swallowed and the whole address is returned. With a
        // null address the null is returned.
        return osoite;
    }

    public static String GetPostalAndCityPart(String osoite)
    {
        //posti on muodossa ".....nn nnnn...."
        int placeHolder = 0;
        try
        {
            for (int i = 0; i < osoite.Length; ++i)
            {
                if (Char.IsDigit(osoite[i]))
                {
                    placeHolder++;
                }
                else
                {
                    placeHolder = 0;
                }
                // Uses the same five-digit detection as GetStreetPart, so the two methods split an
                // address at the same place.
                if (placeHolder == 5)
                {
                    //palauttaa "nnnn...."
                    return osoite.Substring(i - 4);
                }
            }
        }
        catch (Exception)
        {
        }
        // No postal code found, or a null address, gives an empty string rather than null.
        return "";
    }

    public static int Min(int a, int b)
    {
        // On equal values b is returned, which is the same number.
        if (a < b)
        {
            return a;
        }
        return b;
    }

    public static int Max(int a, int b)
    {
        // On equal values b is returned, which is the same number.
        if (a > b)
        {
            return a;
        }
        return b;
    }

    public static decimal yritaMuuttaaStringDecimaliksiTaiNaytaVirhe(string input)
    {
        try
        {
            // Convert.ToDecimal uses the current culture, so whether ',' or '.' is accepted as the
            // decimal separator depends on the machine's settings.
            return Convert.ToDecimal(input);
        }
        catch
        {
            MessageBoxEx msg = ServiceFactory.CreateMessageBox();
            msg.Text = Translator.Translate("Vakiotekstit", "stringDecimaliksi_vaara_muoto");
            msg.Caption = Translator.Translate("Vakiotekstit", "stringDecimaliksi_vaara_muoto_caption");
            msg.Show();
            // All three 32-bit parts set with the sign bit and scale 0 make decimal.MinValue.
            // Callers can compare against that value to see that parsing failed after the user has
            // already seen the message.
            return new decimal(-1, -1, -1, true, 0);
        }
    }

    public static string[] WrapText(string teksti, int rivinPituus)
    {
        // Text with CRLF line breaks is split only at those breaks. Line length is ignored on this
        // path, and empty lines are dropped.
        if (teksti.Contains("\r\n"))
        {
            return teksti.Split(new string[] { "\r\n" }, StringSplitOptions.RemoveEmptyEntries);
        }
        // Fixed buffer: text needing more than 100 lines throws IndexOutOfRangeException.
        string[] palautus = new string[100];
        int inc = 0;
        //Splitataan rivin merkki mukaan esim. lomakkeella olevaa osasuorituksen teksti
        char[] delimiter = new char[] { ' ' };
        string[] words = teksti.Split(delimiter);
        string rivi = "";
        foreach (string word in words)
        {
            // The separating space is counted even for the first word, and the comparison is
            // strict. Example with rivinPituus 10 and "aa bbb cccc": "aa" (3<10), then "aa bbb"
            // (6<10), then cccc would need 11, so it starts a new line, giving ["aa bbb", "cccc"].
            if (rivi.Length + 1 + word.Length < rivinPituus)
            {
                if (rivi.Length > 0)
                {
                    rivi = rivi + " ";

                }
                rivi = rivi + word;
            }
            else
            {
                // If the very first word is already too long, the still-empty line is stored as an
                // empty first element before the word starts the next line.
                palautus[inc++] = rivi;
                rivi = word;
            }
        }
        // The last line being built is always added, so the result has at least one element even
        // for empty text.
        palautus[inc++] = rivi;
        // Copies only the used slots, so the returned array has exactly as many elements as there
        // are lines.
        string[] lopputulos = new string[inc];
        for (int i = 0; i < inc; ++i)
        {
            lopputulos[i] = palautus[i];
        }
        return lopputulos;
    }

    /// <summary>
    /// Pilkkoo stringin taukojen mukaan riveiksi annetun rivin pituuden mukaan
    /// </summary>
    /// <param name="teksti"></param>
    /// <param name="rivinPituus"></param>
    /// <param name="piirto">lomakeen grafiikka, jota hyodynntetään rivin pituuden mittaamisessa</param>
    /// <param name="fontti">fontti jota käytetän rivin pituuden mittaamisessa</param>
    /// <returns></returns>
    public static string[] WrapText(string teksti, int rivinPituus, Graphics piirto, Font fontti)
    {
        // The same CRLF shortcut as the character-count overload; measured width does not affect
        // this path.
        if (teksti.Contains("\r\n"))
        {
            return teksti.Split(new string[] { "\r\n" }, StringSplitOptions.RemoveEmptyEntries);
        }
        // The same 100-line buffer limit as the character-count overload.
        string[] palautus = new string[100];
        int inc = 0;
        //Splitataan rivin merkki mukaan esim. lomakkeella olevaa osasuorituksen teksti
        char[] delimiter = new char[] { ' ' };
        string[] words = teksti.Split(delimiter);
        string rivi = "";
        foreach (string word in words)
        {
            // The width of the candidate line is measured in the units of the given Graphics,
            // including a leading space when the line is still empty, and is compared strictly
            // against rivinPituus.
            SizeF koko = piirto.MeasureString(rivi + " " + word, fontti);
            Single riviKoko = koko.Width;
            if (riviKoko < rivinPituus)
            {
                if (rivi.Length > 0)
                {
                    rivi = rivi + " ";

                }
                rivi = rivi + word;
            }
            else
            {
                // As in the other overload, a first word wider than the limit produces an empty
                // first line.
                palautus[inc++] = rivi;
                rivi = word;
            }
        }
        palautus[inc++] = rivi;
        string[] lopputulos = new string[inc];
        for (int i = 0; i < inc; ++i)
        {
            lopputulos[i] = palautus[i];
        }
        return lopputulos;
    }

    /// <summary>
    /// Muodostaa fontista tietosisällön stringiksi.
    /// </summary>
    /// <param name="font">Font, jonka tietosisältö halutaan</param>
    /// <returns></returns>
    public static String DescribeFont(Font font)
    {
        // Example: a 10-point family gives "Name, 10". font.Size is formatted with the current
        // culture, so 10.5 may appear as "10,5".
        string lomakkeen_tieto = font.FontFamily.GetName(0) + ", " + font.Size;
        //Vain silloin prortsuketta jos ollaan lisäämässä jotain muotoilua
        if (font.Bold || font.Italic || font.Underline)
        {
            // The separator is added once, only when some style word follows, so a plain font ends
            // without a trailing comma.
            lomakkeen_tieto += ", ";
        }
        if (font.Bold)
        {
            // Each style word is translated and followed by a space, so a styled description ends
            // with a trailing space.
            lomakkeen_tieto += Translator.Translate("Lausuntolomake", "lihavoitu");
            lomakkeen_tieto += " ";
        }
        if (font.Italic)
        {
            lomakkeen_tieto += Translator.Translate("Lausuntolomake", "kursivoitu");
            lomakkeen_tieto += " ";

        }
        if (font.Underline)
        {
            lomakkeen_tieto += Translator.Translate("Lausuntolomake", "alleviivattu");
            lomakkeen_tieto += " ";
        }
        return lomakkeen_tieto;
    }

    public static bool IsBetween(TimeSpan min, TimeSpan val, TimeSpan max)
    {
        // Both bounds are inclusive; if min is later than max, no value passes.
        if (val.CompareTo(min) >= 0 && val.CompareTo(max) <= 0)
        {
            return true;
        }
        return false;
    }

    /// <summary>
    /// Skaalataan listassa olevat lomakkeen kontrollit, jotta ne ovat suhteessa paikoillaan.
    /// </summary>
    /// <param name="lomake">Lomake jossa on kontrollit</param>
    /// <param name="skaalattavat">Kontrollit jotka halutaan skaalattavaksi</param>
    /// <param name="edellinen_korkeus">Edellinen korkeus, mikäli sitä ei ole vielä määritelty</param>
    public static void ResizeControlsVertically(Form lomake, List<Control> skaalattavat, int edellinen_korkeus)
    {
        // Positive when the form has grown since edellinen_korkeus and negative when it has
        // shrunk; this whole difference is shared among the controls.
        int muutos = lomake.Size.Height - edellinen_korkeus;
        // The list must be non-empty and ordered from top to bottom, because the first and last
        // elements define the span.
        int alku = skaalattavat[0].Location.Y;
        int loppu = skaalattavat[skaalattavat.Count - 1].Location.Y + skaalattavat[skaalattavat.Count - 1].Size.Height;
        int korkeaRivi= alku;
        int rivienArvo = 0;
        // Adds up the gaps between consecutive controls. The first gap is always 0 because
        // korkeaRivi starts at alku.
        foreach (Control kontrolli in skaalattavat)
        {
            rivienArvo += kontrolli.Location.Y - korkeaRivi;
            korkeaRivi = kontrolli.Location.Y + kontrolli.Size.Height;
        }
        // Span minus gaps is the total height of the controls themselves, used as the divisor for
        // each control's share. It must not be zero.
        int pituus = loppu - alku - rivienArvo;
        int rivi = alku;
        int inc = alku;
        // Each control keeps its original gap, is placed below the previous, already resized
        // control, and grows by height*muutos/pituus. Example: A at y=10 with height 100 and B at
        // y=120 with height 50 give pituus 150; a growth of 30 makes A 120 high at y=10, and B 60
        // high at y=140.
        foreach (Control kontrolli in skaalattavat)
        {
            int leveaa_edeltava_rivi = kontrolli.Location.Y - rivi;
            rivi = kontrolli.Location.Y + kontrolli.Size.Height;
            kontrolli.Location = new Point(kontrolli.Location.X, inc + leveaa_edeltava_rivi);
            // Integer division truncates, so the controls together can grow or shrink by slightly
            // less than muutos.
            kontrolli.Size = new Size(kontrolli.Size.Width, kontrolli.Size.Height + (kontrolli.Size.Height * muutos / pituus));
            inc = kontrolli.Location.Y + kontrolli.Size.Height;
        }
    }

    /// <summary>
    /// Järjestetään lista asiakkaiden järjestyksen mukaan
    /// </summary>
    /// <param name="lista">Lista jota järestetään</param>
    public static void SortAsiakasList(List<Asiakas> lista)
    {
        lista.Sort(delegate(Asiakas a1, Asiakas a2)
        {
            // Orders by surname, then first name, using culture-sensitive string comparison.
            int tulos = a1.Sukunimi.CompareTo(a2.Sukunimi);
            if (tulos == 0)
            {
                return a1.Etunimi.CompareTo(a2.Etunimi);
            }
            else
            {
                return tulos;
            }
        });
    }

    /// <summary>
    /// Järjestetään lista palveluiden järjestyksen mukaan
    /// </summary>
    /// <param name="lista">Lista jota järestetään</param>
    public static void SortPalveluList(List<Palvelu> lista)
    {
        lista.Sort(delegate(Palvelu p1, Palvelu p2)
        {
            int tulos;
            // Arguments are swapped, so a larger Jarjestys_id comes first; ties are broken by Nimi
            // in ascending order.
            tulos = p2.Jarjestys_id.CompareTo(p1.Jarjestys_id);
            if (tulos == 0)
            {
                return p1.Nimi.CompareTo(p2.Nimi);
            }
            else
            {
                return tulos;
            }
        });
    }

    /// <summary>
    /// Järjestetään lista Palvelutyypeistä järjestyksen mukaan
    /// </summary>
    /// <param name="lista">Lista jota järestetään</param>
    public static void SortPalvelutyyppiList(List<Palvelutyyppi> lista)
    {
        lista.Sort(delegate(Palvelutyyppi p1, Palvelutyyppi p2)
        {
            int tulos;
            // The same rule as SortPalveluList: Jarjestys_id descending, then Nimi ascending.
            tulos = p2.Jarjestys_id.CompareTo(p1.Jarjestys_id);
            if (tulos == 0)
            {
                return p1.Nimi.CompareTo(p2.Nimi);
            }
            else
            {
                return tulos;
            }
        });
    }
    /// <summary>
    /// Järjestetään lista työntekijöistä järjestyksen mukaan
    /// </summary>
    /// <param name="lista">Lista jota järestetään</param>
    public static void SortTyontekijaList(List<Tyontekija> lista)
    {
        lista.Sort(delegate(Tyontekija t1, Tyontekija t2)
        {
            // The setting is read again on every comparison: 0 sorts by first name, 1 by surname,
            // and any other value by work group.
            int asetus = Settings.StaffOrder;
            switch (asetus)
            {
                case 0:
                    return  t1.Etunimi.CompareTo(t2.Etunimi);
                case 1:
                    return  t1.Sukunimi.CompareTo(t2.Sukunimi);
                default:
                    try
                    {
                        // For group order both employees' groups are looked up on every
                        // comparison, using a new DAO each time.
                        TyoryhmaLokaaliDAO indeksi = new TyoryhmaLokaaliDAO();
                        Tyoryhma t1ryhma = indeksi.annaTyoryhma(t1.Tyovuororyhma_id);
                        Tyoryhma t2ryhma = indeksi.annaTyoryhma(t2.Tyovuororyhma_id);
                        if (t1ryhma != null && t2ryhma != null)
                        {
                            // Group number first, then group name, as in JarjestaTyoryhmat.
                            int tulos = t1ryhma.Ryhma_numero.CompareTo(t2ryhma.Ryhma_numero);
                            if(tulos == 0)
                                return t1ryhma.Ryhma_nimi.CompareTo(t2ryhma.Ryhma_nimi);
                            return tulos;
                        }
                    }
                    catch(Exception){}
                    // Used when either group is not found or a lookup throws: the comparison falls
                    // back to the raw group id.
                    return t1.Tyovuororyhma_id.CompareTo(t2.Tyovuororyhma_id);

            }
        });
    }

    /// <summary>
    /// Järjestetään lista työryhmistä järjestyksen mukaan
    /// </summary>
    /// <param name="lista">Lista jota järestetään</param>
    public static void JarjestaTyoryhmat(List<Tyoryhma> lista)
    {
        lista.Sort(delegate(Tyoryhma tr1, Tyoryhma tr2)
        {
            // Group number ascending, then group name ascending.
            int vertailu = tr1.Ryhma_numero.CompareTo(tr2.Ryhma_numero);
            if (vertailu == 0)
            {
                return tr1.Ryhma_nimi.CompareTo(tr2.Ryhma_nimi);
            }
            return vertailu;
        });
    }

    public static List<Tyovuorovaihtoehto> JarjestaTyovuorovaihtoehdot(List<Tyovuorovaihtoehto> vehdot, List<Tyovuorolista> tyolistat, Tyoryhma tyoryhmaLoytyi, DateTime nykyinenPaiva)
    {
        // The method fills a new list by moving options out of vehdot, so the caller's list is
        // always empty on return. Each option appears exactly once in the result, in the first
        // pass that accepts it.
        List<Tyovuorovaihtoehto> jarjestyksessaOlevat = new List<Tyovuorovaihtoehto>();

        //1. oletukset ensin
        if (tyoryhmaLoytyi != null)
        {
            // The index advances only when nothing was removed, because RemoveAt shifts the next
            // element into position i.
            for (int i = 0; i < vehdot.Count; ) //listaa käydään läpi paatyvuorovaihtoehtojen ominaisuuksia mukaillen
            {
                // First come the options whose default group is the found group.
                if (vehdot[i].Oletus_ryhma_id == tyoryhmaLoytyi.Ryhma_id)
                {
                    jarjestyksessaOlevat.Add(vehdot[i]);
                    vehdot.RemoveAt(i);
                }
                else
                {
                    i++;
                }
            }
        }
        // Next come all remaining options that have any default group, meaning any non-zero
        // Oletus_ryhma_id, even when no group was found.
        for (int i = 0; i < vehdot.Count; )
        {
            if (vehdot[i].Oletus_ryhma_id != 0)
            {
                jarjestyksessaOlevat.Add(vehdot[i]);
                vehdot.RemoveAt(i);
            }
            else
            {
                i++;
            }
        }

        //2. Tyoryhmän paavuorolistat ja Voimaaolon alku ja loppu saman vaihtoehon
        if (tyoryhmaLoytyi != null)
        {
            foreach (Tyovuorolista tyolista in tyolistat)
            {
                if (tyolista.Ryhma_id == tyoryhmaLoytyi.Ryhma_id)
                {
                    for (int i = 0; i < vehdot.Count; )
                    {
                        if (tyolista.Vaihtoehto_id == vehdot[i].Vaihtoehto_id)
                            if (tyolista.Voimassaolo_alkaa.Date <= nykyinenPaiva.Date)
                                if (tyolista.Voimassaolo_paattyy.Date >= nykyinenPaiva.Date)
                                {
                                    jarjestyksessaOlevat.Add(vehdot[i]);
                                    vehdot.RemoveAt(i);
                                    // Skips the i++ below because the removal already moved the
                                    // next option into index i.
                                    continue;
                                }
                        i++;
                    }
                }
            }
        }
        // Next come options used by any of the group's shift lists, whatever their validity dates.
        if (tyoryhmaLoytyi != null)
        {
            foreach (Tyovuorolista tyolista in tyolistat)
            {
                if (tyolista.Ryhma_id == tyoryhmaLoytyi.Ryhma_id)
                {
                    for (int i = 0; i < vehdot.Count; )
                    {
                        if (tyolista.Vaihtoehto_id == vehdot[i].Vaihtoehto_id)
                        {
                            jarjestyksessaOlevat.Add(vehdot[i]);
                            vehdot.RemoveAt(i);
                        }
                        else
                        {
                            i++;
                        }
                    }
                }
            }
        }

        //3. Voimaaolon alku ja loppu saman vaihtoehon
        foreach (Tyovuorolista tyolista in tyolistat)
        {
            for (int i = 0; i < vehdot.Count; )
            {
                if (tyolista.Vaihtoehto_id == vehdot[i].Vaihtoehto_id)
                {
                    jarjestyksessaOlevat.Add(vehdot[i]);
                    vehdot.RemoveAt(i);
                }
                else
                {
                    i++;
                }
            }
        }

        //Lopuksi kaikki lisattavat paatyvuorovaihtoehdot
        for (int i = 0; i < vehdot.Count; )
        {
            jarjestyksessaOlevat.Add(vehdot[i]);
            vehdot.RemoveAt(i);
        }

        return jarjestyksessaOlevat;
    }

    public static void jarjestaLaskutapahtumat(List<Laskutapahtuma> lista)
    {
        lista.Sort(
            delegate(Laskutapahtuma l1, Laskutapahtuma l2)
            {
                // Groups by Tyyppi, and within a type orders by the absolute id, so for example 3
                // comes before -5.
                if (l1.Tyyppi.CompareTo(l2.Tyyppi) == 0)
                {
                    return Math.Abs(l1.Laskutapahtuma_id).CompareTo(Math.Abs(l2.Laskutapahtuma_id));
                }
                else
                {
                    return l1.Tyyppi.CompareTo(l2.Tyyppi);
                }
            }
        );
    }

    /// <summary>
    /// Lyhennetään tekstiä niin että se mahtuu kuvan keskelle annettuun pituuteen.
    /// </summary>
    /// <param name="piirto">Graphics objekti, jota käytetään lauseen pituuden mittaamisessa</param>
    /// <param name="fontti">Fontti tieto jota käytetään lauseen pituuden mittaamisessa</param>
    /// <param name="txt">Teksti joka lyhennetään</param>
    /// <param name="pituus">Pixeli pituus jonka halutaan tekstin olevan</param>
    /// <returns></returns>
    public static String lyhennaTeksti(Graphics piirto, Font fontti, string txt, int pituus)
    {
        // Removes one character at a time from the end until the measured width fits, so long
        // texts need many MeasureString calls. No ellipsis is added.
        while (piirto.MeasureString(txt, fontti).Width > pituus)
        {
            txt = txt.Substring(0, txt.Length - 1);
        }
        return txt;
    }

    /// <summary>
    /// Krypataan salasana samalla algoritmillä joksi se on jo alunperin
    /// pakattu datatietokannassa..
    /// </summary>
    /// <param name="text"></param>
    /// <returns></returns>
    public static string kryptaaSalasana(string text)
    {
        // ASCIIEncoding turns every non-ASCII character into '?' before hashing.
        System.Text.ASCIIEncoding encoding = new System.Text.ASCIIEncoding();
        byte[] arvo = encoding.GetBytes(text);
        SHA1CryptoServiceProvider algo = new SHA1CryptoServiceProvider();
        // BitConverter writes the 20-byte SHA-1 digest as uppercase hex pairs separated by dashes,
        // for example "AB-01-...". Removing the dashes and lowercasing gives a 40-character
        // lowercase hex string that can be compared with the stored value.
        string tulos = BitConverter.ToString(algo.ComputeHash(arvo)).Replace("-", "");
        return tulos.ToLower();
    }

    /// <summary>
    /// luo uuden omat tiedot 2 muisti näkymän DataTable olion käytettäväksi, käyttää DataTable:n Lisäksi
    /// omaa luokkaa MuistionSolu jonka tietoa solukkoon ei lisätä.
    /// </summary>
    /// <param name="sarakkeet">sarakkeet taulukkoon</param>
    /// <param name="rivit">"Palveluita" datagridviween</param>
    /// <param name="solut">Solullisia omia rivejä DataTable:n käyttöön</param>
    /// <returns>palauttaa uuden datatablen johon on lisätty omat rivit ja sarakkeet. annetaan lomakkeen DataTable Oletuksena</returns>
    /// 
    public static DataTable luoMuistionDataTable(List<MuistionSarake> sarakkeet, List<MuistionRivi> rivit, List<MuistionSolu> solut)
    {
        DataTable table = new DataTable();
        // Both lists are sorted in place, so the caller sees the new order. This order sets the
        // order of the table's rows and data columns.
        jarjestaMuistionRivit(rivit);
        jarjestaMuistionSarakkeet(sarakkeet);
        //omien tietojen lisäys tauluun.
        //Sarakkeet , ensimmäinen sarake taulussa on muistion sarakkeiden ID
        DataColumn dc = new DataColumn("sarake_rivi_id");
        dc.DataType = typeof(int);
        // Every column carries an "id" extended property, which the cell-placing loop below reads;
        // the two fixed columns use 0.
        dc.ExtendedProperties.Add("id", 0);
        table.Columns.Add(dc);

        //Sarake Valinta
        dc = new DataColumn("sarake_valinta");
        dc.DataType = typeof(bool);
        dc.ExtendedProperties.Add("id", 0);
        table.Columns.Add(dc);

        //Sarakkeet
        foreach (var sarake in sarakkeet)
        {
            // A value of 1 in Poistettu marks a deleted column; any other value counts as present.
            // Two present columns with the same Nimi make Columns.Add throw.
            if (sarake.Poistettu != 1)
            {
                dc = new DataColumn(sarake.Nimi);
                dc.DataType = typeof(MuistionSolu);
                dc.ExtendedProperties.Add("id", sarake.Id);
                table.Columns.Add(dc);
            }
        }
        //rivit
        foreach (var rivi in rivit)
        {
            if (rivi.Poistettu != 1)
            {
                var row = table.NewRow();
                //Muistion rivin id tulee dataColumn taulun ensimmäiseen sarakkeeseen
                row[0] = rivi.Id;
                //valintatauluun valintataulun valintarivi indeksissä 1
                row[1] = false;
                // Every data cell first gets a default MuistionSolu for its column id and row id,
                // so a cell without a stored MuistionSolu still holds an object.
                for (int i = 2; i < table.Columns.Count; ++i)
                {
                    // muut rivit annetaan omista tiedoista, rivin palevelu Id ja viimeinen indeksi on sarakkeen lisäyksen kohdalla lisätty sarake id edellisen sarakkeen perusteella
                    // käytännössä table.colums["sarake"].id ==  muistion.sarake.id jos sarake on isomman idn omaava kuin edellinen niin se lisätään viimeisäksi..
                    row[i] = new MuistionSolu((int)table.Columns[i].ExtendedProperties["id"], rivi.Id);
                }
                table.Rows.Add(row);
            }
        }
        //Et tiedä rivin indeksia johon lisätään koska käy sarakkeen idt päinvastoin läpi
        foreach (var solu in solut)
        {
            // Stored cells replace the defaults: the column is found by its "id" property and the
            // row by its id in column 0. A cell whose column or row is missing or deleted is
            // skipped.
            if (solu.Poistettu != 1)
            {
                foreach (DataColumn dcolumn in table.Columns)
                {
                    if (((int)dcolumn.ExtendedProperties["id"]) == solu.Sarake_id)
                    {
                        foreach (DataRow row in table.Rows)
                        {
                            // rivi suhteessa sarakkeen kohtaan
                            if ((int)row[0] == solu.Rivi_id)
                            {
                                row[dcolumn.Ordinal] = solu;
                                // Only the first row with a matching id gets the cell.
                                break;
                            }
                        }
                        break;
                    }
                }
            }
        }
        return table;
    }

    /// <summary>
    /// Järjestetään lista muistion rivejä järjestyksen mukaan
    /// </summary>
    /// <param name="lista">Lista jota järestetään</param>
    public static void jarjestaMuistionRivit(List<MuistionRivi> rivit)
    {
        rivit.Sort(delegate(MuistionRivi m1, MuistionRivi m2)
        {
            int tulos;
            // Ascending Jarjestys, with ties broken by Id, so the order is the same on every call.
            tulos = m1.Jarjestys.CompareTo(m2.Jarjestys);
            if (tulos == 0)
            {
                return m1.Id.CompareTo(m2.Id);
            }
            else
            {
                return tulos;
            }
        });
    }

    /// <summary>
    /// Järjestetään lista muistion sarakkeita järjestyksen mukaan
    /// </summary>
    /// <param name="lista">Lista jota järestetään</param>
    public static void jarjestaMuistionSarakkeet(List<MuistionSarake> sarakkeet)
    {
        sarakkeet.Sort(delegate(MuistionSarake m1, MuistionSarake m2)
        {
            int tulos;
            // Ascending Jarjestys, then Id; this decides the left-to-right order of the memo
            // columns.
            tulos = m1.Jarjestys.CompareTo(m2.Jarjestys);
            if (tulos == 0)
            {
                return m1.Id.CompareTo(m2.Id);
            }
            else
            {
                return tulos;
            }
        });
    }

    /// <summary>
    /// Muunnetaan annettu tiedosto XPS muodosta PDF muotoon
    /// </summary>
    /// <param name="lahde">Tiedoston lähde joka muunnetaan</param>
    public static void XPStoPDF(string lahde, string kohde)
    {
        //Ajetaan ghostscriptin gxpd.exe
        string filename = "gxps.exe";
        // Both paths are put in double quotes so that paths containing spaces stay single
        // arguments.
        string arguments = "-sDEVICE=pdfwrite -sOutputFile=\"" +
            kohde + "\" -dNOPAUSE \"" + lahde + "\"";
        try
        {
            Process proc = new Process();
            proc.StartInfo.FileName = filename;
            proc.StartInfo.Arguments = arguments;
            // Shell execution is turned off so that both output streams can be redirected.
            proc.StartInfo.UseShellExecute = false;
            proc.StartInfo.RedirectStandardOutput = true;
            proc.StartInfo.RedirectStandardError = true;
            proc.Start();
            // Standard output is read and thrown away; only the error stream decides the result.
            proc.StandardOutput.ReadToEnd();
            string error = proc.StandardError.ReadToEnd();
            proc.WaitForExit();

            //Varmennetaan tulos
            if (error.Length > 0)
            {
                throw new IOException("Virhe suoritettaessa XPS - PDF muunnosta: " + error);
            }
        }
        catch (Exception e)
        {
            // Failures, including a missing executable, are logged here and then passed on to the
            // caller.
            log.Error(e.ToString());
            throw e;
        }
    }

    /// <summary>
    /// Lähetetään sposti annettuihin asetuksiin liittäen litetiedostot
    /// </summary>
    /// <param name="vastaanottaja">sposti osoite saajalle</param>
    /// <param name="otsikko">Viestin otsikko</param>
    /// <param name="viesti">Viestiteksti</param>
    /// <param name="liitetiedostot">Liitetiedostot viestiin</param>
    public static void lahetaSahkoposti(string vastaanottaja, string otsikko, string viesti, String[] liitetiedostot)
    {
        try
        {
            System.Net.Mail.SmtpClient smtp = new System.Net.Mail.SmtpClient(Settings.Mail_palvelin, Settings.Mail_portti);
            // The server, port, user, password and sender all come from Settings, and the
            // connection always uses SSL.
            smtp.EnableSsl = true;
            smtp.Credentials = new System.Net.NetworkCredential(Settings.Mail_kayttaja, Settings.Mail_salasana);
            System.Net.Mail.MailMessage viestiObjekti = new System.Net.Mail.MailMessage(Settings.Mail_lahettaja, vastaanottaja, otsikko, viesti);

            //Liitteet jos sellaisia on
            if (liitetiedostot != null)
            {
                foreach (string tiedosto in liitetiedostot)
                {
                    System.Net.Mail.Attachment liite = new System.Net.Mail.Attachment(tiedosto);
                    // Every attachment gets the same display name whatever file it comes from, so
                    // with several files all of them show the same name.
                    liite.Name = "Lasku.pdf";
                    viestiObjekti.Attachments.Add(liite);
                }
            }
            smtp.Send(viestiObjekti);

            //Tuhotaan oliot
            foreach (System.Net.Mail.Attachment tmpLiite in viestiObjekti.Attachments)
            {
                tmpLiite.Dispose();
            }
        }
        catch (Exception e)
        {
            throw e;
        }
    }

    /// <summary>
    /// Tulostussivun mitat ovat sadasosatuumia. Monon tulostin sijoittaa tekstin pisteinä mutta
    /// muuntaa viivat ja rajaukset sivun yksikköön, joten kaikki piirretään pisteinä kertoimella 0,72.
    /// </summary>
    public static void asetaTulostusyksikko(Graphics g)
    {
        // A point is 1/72 inch. With the 0.72 scale below, one drawing unit is 0.72 points, or
        // 1/100 inch, so a coordinate of 100 lands one inch in. This matches the hundredths of an
        // inch used for print page sizes.
        g.PageUnit = GraphicsUnit.Point;
        // This replaces any transform already set on g, so this call must come before any
        // translation or other transform the caller adds.
        g.Transform = new System.Drawing.Drawing2D.Matrix(0.72f, 0, 0, 0.72f, 0, 0);
    }
}
