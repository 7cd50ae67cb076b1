/*
 * Builds the reservation grid for one branch and forwards user actions to the application context.
 * Refresh is the main path: it saves the grid's scroll position and selected cells, asks
 * BuildReservationTable for one column per time slot, then adds one row per employee (day view) or
 * one row per weekday for the selected employee (week view). In portrait mode both tables are then
 * transposed. The tables are handed to the form, and the saved selection and scroll position are
 * put back. BuildReservationTable also stores the slot length that Refresh uses to place
 * reservations, so it must run before any rows are filled.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Data;
using log4net;
using log4net.Config;
using asiakashallinta;


public class ReservationViewController
{
    /// <summary>
    /// The shared logger records entry, progress and exit of Refresh, and the exceptions caught
    /// when a reservation is saved.
    /// </summary>
    private static readonly ILog log = LogManager.GetLogger(typeof(ReservationViewController));

    /// <summary>
    /// The form whose grids this controller fills; the parameterless constructor leaves it null,
    /// which CurrentEmployee checks for.
    /// </summary>
    private ReservationView lomake;
    /// <summary>
    /// The application context that receives RefreshMain and ChangeDate calls; the constructor
    /// registers this controller with it.
    /// </summary>
    private AppContext paakontrolleri;
    /// <summary>
    /// The branch whose opening hours, employees and reservations are shown; it is passed to
    /// BuildReservationTable and used to filter employees.
    /// </summary>
    private int toimipiste_id;
    // Ruudukon vierityskohta, joka palautetaan päivityksen jälkeen
    private Int32 indeksi;
    // Varauksen pituus
    private TimeSpan varausyksikko;
    // Onko käytössä vaakatasottelu
    private Boolean vaakataso = false;

    public ReservationView Form
    {
        get { return lomake; }
    }

    public ReservationViewController(ReservationView kontrolloitava, AppContext vllk, int id)
    {
        lomake = kontrolloitava;
        paakontrolleri = vllk;
        toimipiste_id = id;

        // Starting from the current setting means the first Refresh calls RefreshView only if the
        // orientation changes later.
        vaakataso = Settings.LandscapeView;

        // Registration comes last so that the context sees a fully set up controller.
        paakontrolleri.RegisterReservationView(this);
    }

    public ReservationViewController()
    {
    }

    /**
     * Päivittää varausnäkymän näyttämään valitun päivän tai viikon varaukset
     * varaukset: Lista toimipisteen varauksista.
     * poissaolot: Lista poissaoloista halutulta ajalta.
     * laskutetut: Lista laskutetuista varauksista.
     * kayntivaraukset: Lista käyntivarauksista halutulta ajalta ja halutussa toimipisteessä.
    */
    public void Refresh(List<Varaus> varaukset, List<Poissaolo> poissaolot, 
        List<LaskutettuVaraus> laskutetut, List<LaskutettuVaraus> kayntivaraukset)
    {
        // The orientation is checked before the tables are rebuilt, because it decides whether the
        // saved position is a column or a row index.
        log.Info("Debug: EnterFunc VarausnakymaKontrolleri.paivita");

        if (Settings.LandscapeView)
        {
            indeksi = lomake.ReservationGrid.FirstDisplayedScrollingColumnIndex;
        }
        else
        {
            indeksi = lomake.ReservationGrid.FirstDisplayedScrollingRowIndex;
        }

        // Billed and visit reservations are given to the form before the grid is rebuilt.
        lomake.asetaLaskutetutVaraukset(laskutetut, kayntivaraukset);
        
        // Selected cells are stored as parallel row and column lists, so index i in both describes
        // one cell; they are reapplied after the new data is loaded.
        List<int> rivit = new List<int>();
        List<int> sarakkeet = new List<int>();
        foreach (DataGridViewCell c in lomake.ReservationGrid.SelectedCells)
        {
            rivit.Add(c.RowIndex);
            sarakkeet.Add(c.ColumnIndex);
        }
                   
        DataTable varaustaulu;
        DateTime varauspaiva = GetSelectedDate();

        // Besides building the columns, this sets varausyksikko, which onkoValilla needs below. A
        // null result means no opening hours, so the grid is cleared and nothing else runs.
        varaustaulu = BuildReservationTable(varauspaiva, toimipiste_id);
        
        if (varaustaulu == null)
        {
            lomake.ClearReservations();
            return;
        }

        DataTable tyontekijataulu = BuildEmployeeTable();

        if (!Settings.WeekView)
        {
            List<Tyontekija> halutut = new List<Tyontekija>();
            // A permission level of 2 shows every employee and 1 shows only the logged-in one. Any
            // other level leaves the list empty, so the day view gets columns but no rows.
            if (Kayttooikeudet.AjanvarauksenTarkastelu(0) == 2)
            {
                halutut = ServiceFactory.GetEmployees();
            }
            else if (Kayttooikeudet.AjanvarauksenTarkastelu(0) == 1
                && ServiceFactory.KirjautunutTyontekija != null)
            {
                halutut.Add(ServiceFactory.KirjautunutTyontekija);
            }

            // listan henkilöiden kanssa
            foreach (Tyontekija T in halutut)
            {
                // Lisää kerrallaan yhden työntekijän tiedot
                // Tarkista vielä toimipiste.
                if (T.Toimipiste_id == toimipiste_id 
                    && T.Poistettu == 0)
                {
                    // The row is created before the filters run. Rows that are skipped with
                    // continue are never added to the table.
                    DataRow r = tyontekijataulu.NewRow();
                    r["nimi"] = T;
                    r["poissaolo"] = false;

                    Boolean loydetty = false;

                    // Tarkistaa onko työntekijällä poissaoloja
                    foreach (Poissaolo o in poissaolot)
                    {
                        // The loop does not break, so several absences for the same employee
                        // simply set the same flag again.
                        if (o.Tyontekija_id == T.Tyontekija_id)
                        {
                            r["poissaolo"] = true;
                            loydetty = true;
                        }
                    }

                    // Ohittaa poissaolevat ja ne työntekijät, joilla ei ole työaikoja.
                    if (!Settings.ShowAbsencesInDayView)
                    {
                        if (loydetty)
                        {
                            continue;
                        }

                        List<Tyovuorovaihtoehto> työajat = ReservationView.annaTyontekijanTyoajat(T, varauspaiva);

                        Boolean kelpaa = false;

                        // Jos työntekijä ei kuulu työvuororyhmään, tarkistetaan
                        // sallitaanko varaus ilman ryhmää
                        if (T.Tyovuororyhma_id == 0 || T.Tyovuororyhma_id == -1)
                        {
                            if (Settings.AllowUngroupedBooking)
                            {
                                kelpaa = true;
                            }
                        }
                        // Työntekijä kuuluu vuoroihin, tarkistetaan työvuorot
                        else
                        {
                            foreach (Tyovuorovaihtoehto vaihtoehto in työajat)
                            {
                                DateTime lopus = vaihtoehto.LoppuAika(varauspaiva);
                                // A shift counts as working only if it ends at a time other than
                                // midnight. For example, a shift ending at 16:00 qualifies, while
                                // one ending at 00:00 is treated as a day off.
                                if (lopus.Hour != 0 || lopus.Minute != 0)
                                {
                                    kelpaa = true;
                                    break;
                                }
                            }
                        }

                        // Jos työntekijä on vapaana, hylätään.
                        if (!kelpaa)
                        {
                            continue;
                        }
                    }

                    // Lisätään työntekijä tauluun
                    tyontekijataulu.Rows.Add(r);

                    // Tyhjä rivi
                    DataRow r2 = varaustaulu.NewRow();

                    // Merkitsee kaikki varaukset
                    foreach (DataColumn dc in varaustaulu.Columns)
                    {
                        foreach (Varaus v in varaukset)
                        {
                            if (!Settings.Varausnakyma_poistetut && v.Poistettu == 1)
                            {
                                continue;
                            }
                            // The reservation currently cut for moving is left out, so its old
                            // slot shows as free.
                            if(ReservationView.CutReservation != null && 
                                ReservationView.CutReservation.Varaus_id == v.Varaus_id)
                            {
                                continue;
                            }

                            // The column name is the slot's "HH:mm" start text from
                            // BuildReservationTable, combined with the date and slot length to
                            // test overlap.
                            if (v.Tyontekija_id == T.Tyontekija_id
                                && v.onkoValilla(varauspaiva, dc.ColumnName,
                                    varausyksikko))
                            {
                                r2[dc.Ordinal] = v;
                            }
                        }
                    }

                    varaustaulu.Rows.Add(r2);
                }
            }
        }
        else
        {
            // Week view rows start on the week's first day as returned by GetWeekStart, and index
            // 0 of the weekday names matches that first day.
            DateTime var_apu = ReservationView.GetWeekStart(varauspaiva);
            
            string[] viikonpaivat = new string[] 
            {
                Translator.Translate("Yleiset","maanantai"),
                Translator.Translate("Yleiset","tiistai"),
                Translator.Translate("Yleiset","keskiviikko"),
                Translator.Translate("Yleiset","torstai"),
                Translator.Translate("Yleiset","perjantai"),
                Translator.Translate("Yleiset","lauantai"),
                Translator.Translate("Yleiset","sunnuntai")
            };

            // Week view shows only one employee; with no employee selected the id stays 0, so only
            // reservations and absences with employee id 0 match.
            int id = 0;
            if (lomake.SelectedEmployee != null)
            {
                id = lomake.SelectedEmployee.Tyontekija_id;
            }

            log.Info("Debug: Lisää työntekijät");
            for (int i = 0; i < 7; i++)
            {
                TimeSpan ts = new TimeSpan(i, 0, 0, 0);
                DateTime var_apu2 = var_apu.Add(ts);

                // A placeholder employee with id 0 carries the row label, for example the weekday
                // name followed by "05.03", in the surname field.
                Tyontekija T = new Tyontekija();
                T.Tyontekija_id = 0;
                T.Sukunimi = viikonpaivat[i] + " " + var_apu2.ToString("dd.MM");

                DataRow r = tyontekijataulu.NewRow();
                r["nimi"] = T;
                r["poissaolo"] = false;

                foreach (Poissaolo p in poissaolot)
                {
                    DateTime p_aika = p.Alkaa;
                    // Only the absence's start date is compared, so an absence spanning several
                    // days marks only its first day.
                    if (p_aika.Date == var_apu2.Date
                        && id == p.Tyontekija_id)
                    {
                        r["poissaolo"] = true;
                        break;
                    }
                }
                tyontekijataulu.Rows.Add(r);
            }
            log.Info("Debug: Lisää varaukset");
            // Lisää varaukset viikonpäiville
            for (int i = 0; i < 7; i++)
            {
                TimeSpan ts = new TimeSpan(i, 0, 0, 0);
                DateTime var_apu2 = var_apu.Add(ts);

                DataRow r2 = varaustaulu.NewRow();

                // Merkitsee kaikki varaukset
                foreach (DataColumn dc in varaustaulu.Columns)
                {
                    foreach (Varaus v in varaukset)
                    {
                        if (!Settings.Varausnakyma_poistetut && v.Poistettu == 1)
                        {
                            continue;
                        }

                        DateTime aika = v.Aika_alkaa;
                        // A reservation lands on a day when that day falls between its start and
                        // end dates inclusive; onkoValilla then picks the slot columns within that
                        // day.
                        if (aika.Date <= var_apu2.Date)
                        {
                            if (v.Aika_paattyy.Date >= var_apu2.Date
                                && v.Tyontekija_id == id)
                            {
                                if (ReservationView.CutReservation == null
                                    || ReservationView.CutReservation.Varaus_id != v.Varaus_id)
                                {
                                    if (v.onkoValilla(var_apu2, dc.ColumnName, varausyksikko))
                                    {
                                        r2[dc.Ordinal] = v;
                                    }
                                }
                            }
                        }
                    }
                }
                varaustaulu.Rows.Add(r2);
            }
            // Viikkonäkymä käsiteltynä
        }

        log.Info("Debug: Varaukset käsitelty");

        // Kääntää taulun, jos ei olla vaakatasossa
        if (!Settings.LandscapeView)
        {
            log.Info("Debug: Käännetään taulut");

            varaustaulu = KaannaVarausTaulu(varaustaulu);
            tyontekijataulu = KaannaTyontekijaTaulu(tyontekijataulu);
        }

        // When the orientation setting has changed since the last refresh, the form rebuilds its
        // layout before the new data is loaded.
        if (Settings.LandscapeView != vaakataso)
        {
            vaakataso = Settings.LandscapeView;
            lomake.RefreshView();
        }

        // Asetetaan data!
        lomake.LoadReservationsGrid(varaustaulu);

        lomake.SetWorkersGrid(tyontekijataulu);

        try
        {
            // The first cell is deselected before the saved selection is restored. Any exception,
            // such as a saved index beyond the new grid, is caught and stops the remaining
            // restores.
            lomake.ReservationGrid.Rows[0].Cells[0].Selected = false;
            for (int i = 0; i < rivit.Count; i++)
            {
                lomake.ReservationGrid.Rows[rivit[i]].Cells[sarakkeet[i]].Selected = true;
            }
        }
        catch (Exception) { }

        try
        {
            // The scroll index saved at the start is put back on the same axis. An index that no
            // longer exists throws, and the exception is ignored.
            if (Settings.LandscapeView)
            {
                lomake.ReservationGrid.FirstDisplayedScrollingColumnIndex = indeksi;
            }
            else
            {
                lomake.ReservationGrid.FirstDisplayedScrollingRowIndex = indeksi;
            }
        }
        catch (Exception) { }
        log.Info("Debug: ExitFunc VarausnakymaKontrolleri.paivita");
    }
    
    public void RefreshMain()
    {
        paakontrolleri.Refresh();
    }

    public DateTime GetSelectedDate()
    {
        return lomake.GetSelectedDate();
    }

    public void ChangeDate(DateTime paiva)
    {
        paakontrolleri.ChangeDate(paiva);
    }

    public void SetCurrentTime()
    {
        if (lomake.IsAutoScrollChecked)
        {
            lomake.ScrollToTime(DateTime.Now);
        }
    }

    public void NotifyReservationSaved(Varaus varaus)
    {
        // These notifications go to the static AppContext.Instance rather than the context given
        // to the constructor, and nothing happens when no instance exists.
        if (AppContext.Instance != null)
        {
            AppContext.Instance.NotifyReservationSaved(varaus);
        }
    }

    public void NotifyReservationRemoved(Varaus varaus)
    {
        if (AppContext.Instance != null)
        {
            AppContext.Instance.NotifyReservationRemoved(varaus);
        }
    }

    public void ShowDate(DateTime paiva)
    {
        lomake.SetDate(paiva);
    }

    public int BranchId
    {
        get { return toimipiste_id; }
    }

    /**
     * Laskee toimipisteen aukioloajan alun ja lopun, ja luo varaustaulun, jonka sarakkeet
     * ovat varauskohtien alkamisajat aukiolon alusta loppuun varauksen pituuden välein.
     * Mikäli aukioloaikoja ei löytynyt, palautetaan null.
     */
    public DataTable BuildReservationTable(DateTime paiva, int toimipiste_id)
    {
        // Aloitusarvo 23:59, josta haetaan aikaisin alkamisaika
        // Loppuarvo 00:00, josta haetaan myöhäisin loppumisaika
        TimeSpan minimi = new TimeSpan(23, 59, 0);
        TimeSpan maksimi = new TimeSpan(0, 0, 0);
        DateTime apu;
        // Day view uses that day's opening and closing times. An opening time on
        // AppConstants.FarFutureStartDate's date means the branch has no hours, so null is
        // returned.
        if (!Settings.WeekView)
        {
            apu = BranchHours.GetOpeningTime(paiva, toimipiste_id);
            if (apu.Date == AppConstants.FarFutureStartDate)
            {
                return null;
            }

            minimi = apu.TimeOfDay;
            apu = BranchHours.GetClosingTime(paiva, toimipiste_id);
            maksimi = apu.TimeOfDay;
        }
        else
        {
            // Week view takes the earliest opening and latest closing over the seven days,
            // skipping closed days. If every day is closed, null is returned.
            paiva = ReservationView.GetWeekStart(paiva);
            Boolean merkitty = false;
            for (int i = 0; i < 7; i++)
            {
                apu = BranchHours.GetOpeningTime(paiva, toimipiste_id);
                if (apu.Date != AppConstants.FarFutureStartDate)
                {
                    if (apu.TimeOfDay < minimi)
                    {
                        minimi = apu.TimeOfDay;
                    }
                    apu = BranchHours.GetClosingTime(paiva, toimipiste_id);
                    if (apu.TimeOfDay > maksimi)
                    {
                        maksimi = apu.TimeOfDay;
                    }
                    merkitty = true;
                }

                paiva = paiva.AddDays(1);
            }
            if (!merkitty)
            {
                return null;
            }
        }

        // Varauksen timespan
        TimeSpan varaari = BranchHours.GetSlotLength();

        // Taulu ja työpäivän minimi ja maksimi.
        varausyksikko = varaari;
        DataTable varaustaulu = new DataTable("varaustaulu");

        // 23:59:59 on yleensä annettu maksimiaika, jonka muutamme
        // 24 tunniksi.
        if (maksimi.Hours == 23
            && maksimi.Minutes == 59
            && maksimi.Seconds == 59)
        {
            maksimi = new TimeSpan(1, 0, 0, 0);
        }

        // Lisää yhden varauksen kerrallaan tauluun
        while (minimi.CompareTo(maksimi) <= 0)
        {
            // A TimeSpan's ticks used as a DateTime give 1 January of year 1 at that time, so
            // "HH:mm" prints the time of day. One full day would print "00:00", which is why it is
            // replaced with "24:00".
            DateTime apu_aika = new DateTime(minimi.Ticks);
            string aika_teksti = apu_aika.ToString("HH:mm");
            if (minimi.Days == 1)
            {
                aika_teksti = "24:00";
            }

            DataColumn sarake =
                new DataColumn(aika_teksti, typeof(Varaus));
            varaustaulu.Columns.Add(sarake);

            minimi = minimi.Add(varaari);
        }

        return varaustaulu;
    }
    
    // Luo työntekijätaulun, jossa on työntekijä ja tieto hänen poissaolostaan.
    public DataTable BuildEmployeeTable()
    {
        DataTable tyontekijataulu = new DataTable("tyontekijat");

        DataColumn tyonimi = new DataColumn("nimi", typeof(Tyontekija));
        DataColumn poissaolo = new DataColumn("poissaolo", typeof(bool));
        tyontekijataulu.Columns.Add(tyonimi);
        tyontekijataulu.Columns.Add(poissaolo);

        return tyontekijataulu;
    }

    public void SelectSlot(DateTime aika_alkaa, int tyontekija_id)
    {
        // In week view the rows belong to one employee, so that employee is selected before
        // scrolling to the time.
        if (Settings.WeekView)
        {
            lomake.SelectEmployee(tyontekija_id);
        }

        lomake.ScrollToTime(aika_alkaa);
    }

    public List<Asiakas> SearchCustomers(String etunimi, String sukunimi, 
        int poistettu, List<int> tyontekija_idt)
    {
        // Each name is matched anywhere within the field. A null name is returned unchanged by
        // EscapeSqlText, and C# concatenation turns it into an empty string, giving '%%', which
        // matches any value.
        String haku_ehto = "etunimi like '%" + EscapeSqlText(etunimi) + "%'"
            + " AND sukunimi like '%" + EscapeSqlText(sukunimi) + "%'"
            + " AND poistettu=" + poistettu;

        if (tyontekija_idt != null &&
            tyontekija_idt.Count > 0)
        {
            // The employee ids are joined with or inside brackets. For example, ids 3 and 7 give "
            // and ( tyontekija_id = 3 or tyontekija_id = 7 ) ". A null or empty list adds no
            // employee condition.
            haku_ehto += " and ( ";
            for (int i = 0; i < tyontekija_idt.Count; i++)
            {
                haku_ehto = haku_ehto + "tyontekija_id = " + tyontekija_idt[i];

                if (i < tyontekija_idt.Count - 1)
                {
                    haku_ehto = haku_ehto + " or ";
                }
            }
            haku_ehto = haku_ehto + " ) ";
        }

        // Results are limited to 50 customers.
        haku_ehto += " LIMIT 50";

        TableGateway taul = new TableGateway("asiakkaat");

        DataTable dt = taul.FindWhere(haku_ehto);
        // A null table from the gateway becomes a null list rather than an empty one.
        if (dt == null)
        {
            return null;
        }
        List<Asiakas> l = AppUtilities.DataTableToAsiakasList(dt);
        return l;
    }

    // Muuttaa tekstin merkkijonoliteraaliin sopivaksi: kenoviivat ja heittomerkit kahdennetaan.
    private static String EscapeSqlText(String teksti)
    {
        // Null passes through unchanged, so a missing name does not throw here.
        if (teksti == null)
        {
            return teksti;
        }
        return teksti.Replace("\\", "\\\\").Replace("'", "''");
    }

    public void HidePanel()
    {
        lomake.HidePanel();
    }

    public void ResetView()
    {
        lomake.RefreshStaffList();
    }

    /**
     * <p>Kääntää varaustaulun: rivit muuttuvat sarakkeiksi ja
     * ajat riveiksi, joiden aika on sarakkeessa "aika".
     */
    private DataTable KaannaVarausTaulu(DataTable kohde)
    {
        // Each original row (employee or weekday) becomes a column named by its index, "0", "1"
        // and so on. A final "aika" column holds the time text.
        DataTable taul = new DataTable("varaustaulu");
        int i = 0;
        foreach (DataRow r in kohde.Rows)
        {
            DataColumn sk = new DataColumn(i.ToString(), typeof(Varaus));

            taul.Columns.Add(sk);
            i++;
        }
        DataColumn sk2 = new DataColumn("aika", typeof(String));
        taul.Columns.Add(sk2);

        int j = 0;

        // j follows the ordinal of each original time column. For example, 3 employees and 17
        // slots give 17 rows of 3 reservation cells plus the time.
        foreach (DataColumn sk in kohde.Columns)
        {
            DataRow r = taul.NewRow();
            r["aika"] = sk.ColumnName;
            for (int x = 0; x < kohde.Rows.Count; x++)
            {
                r[x] = kohde.Rows[x][j];
            }
            taul.Rows.Add(r);
            j++;
        }

        return taul;
    }

    // Kääntää työntekijätaulun rivit sarakkeiksi.
    private DataTable KaannaTyontekijaTaulu(DataTable kohde)
    {
        DataTable taul = new DataTable("tyontekijat");

        // The result always has two rows: names from "nimi" in the first, absence flags from
        // "poissaolo" in the second, with one column per original row.
        for (int j = 0; j < kohde.Rows.Count; j++)
        {
            DataColumn sar = new DataColumn(j.ToString(), typeof(Object));
            taul.Columns.Add(sar);
        }

        DataRow rr = taul.NewRow();
        for (int j = 0; j < kohde.Rows.Count; j++)
        {
            rr[j] = kohde.Rows[j]["nimi"];
        }
        taul.Rows.Add(rr);

        rr = taul.NewRow();
        for (int j = 0; j < kohde.Rows.Count; j++)
        {
            rr[j] = kohde.Rows[j]["poissaolo"];
        }
        taul.Rows.Add(rr);

        return taul;
    }

    public Tyontekija CurrentEmployee
    {
        get
        {
            if (lomake == null)
            {
                return null;
            }
            return lomake.SelectedEmployee;
        }
    }

    public void vapaastiValittava(int numero, Varaus varaus)
    {
        try
        {
            ReservationRepository io = ServiceFactory.GetReservationRepository();
            // Flips the reservation's numbered free-choice flag to the opposite of its current
            // value, then saves the whole reservation.
            varaus.AsetaVapaaValintainen(numero, !varaus.VapaaValintainen(numero));
            io.paivita(varaus);
        }
        catch (Exception e)
        {
            log.Error(e.ToString());
            Huomiolomake huomio = new Huomiolomake(e);
            huomio.ShowDialog();
        }

        if (AppContext.Instance != null)
        {
            AppContext.Instance.Refresh();
        }
    }

    public void tallennaLisatiedot(string lisatiedot, Varaus varaus)
    {
        try
        {
            ReservationRepository io = ServiceFactory.GetReservationRepository();
            // The additional information is stored in Teksti2 before the reservation is saved. On
            // failure the object keeps the new text even though it was not saved.
            varaus.Teksti2 = lisatiedot;
            io.paivita(varaus);
        }
        catch (Exception e)
        {
            log.Error(e.ToString());
            Huomiolomake huomio = new Huomiolomake(e);
            huomio.ShowDialog();
        }

        if (AppContext.Instance != null)
        {
            AppContext.Instance.Refresh();
        }
    }
}
