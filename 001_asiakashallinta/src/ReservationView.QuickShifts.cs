/*
 * Turns a selection of cells in the booking grid into a quick work shift, either for one employee
 * (asetaPikavuoroTekijalle) or for one work group (asetaPikavuoroRyhmalle). Both methods follow
 * the same path. The selected cells give a day and a time range. Soft-deleted rows are dropped
 * from the loaded lists. A shift list whose validity covers that day is picked or created. Its
 * shift option then gets that weekday's start and end times, or a new option is made from them.
 * The employee variant first finds or creates a group that holds only that employee.
 * voidaankoAsettaaTyovuorot reports whether the selection lies in a single row or column. Both
 * shift methods read SelectedCells[0] without a count check, so they need a non-empty selection.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using asiakashallinta;

public partial class ReservationView : UserControl
{
    /// <summary>
    /// Sets a quick shift for one employee. tvehto may be null, in which case an option is built
    /// from the selected times. It may be unsaved (id 0 or -1), in which case it is renamed and
    /// stored. It may also be an already stored option, which is linked as is. naytaLomake forces
    /// the list picker dialog even when only one matching shift list exists. Without it, the dialog
    /// appears only when two or more lists match.
    /// </summary>
    private void asetaPikavuoroTekijalle(Tyovuorovaihtoehto tvehto, bool naytaLomake)
    {
        Tyontekija tekija = null;
        DateTime dt;
        DateTime pvm = dateTimePicker1.Value;
        // The defaults are 00:00 and a full 24 hours. The scan below overwrites both as soon as
        // one selected cell is visited.
        TimeSpan alku = new TimeSpan(0, 0, 0);
        TimeSpan loppu = new TimeSpan(1, 0, 0, 0);
        // Set only when a locked option had to be copied; it triggers the information box at the
        // end of the existing-list branch.
        bool ananEiTallentua = false;

        // In week view the employee comes from the combo box. The day is the week start plus the
        // offset of the first selected cell: its row index in landscape layout, its column index
        // otherwise. Example: if GetWeekStart gives a Monday and the first selected cell is in row
        // 2 (landscape), pvm becomes that Wednesday.
        if (Settings.WeekView)
        {
            tekija = comboBox_Asiakaspalvelija.SelectedItem as Tyontekija;

            pvm = GetWeekStart(pvm);

            if (Settings.LandscapeView)
            {
                pvm = pvm.AddDays(dataGridView_Varaukset.SelectedCells[0].RowIndex);
            }
            else
            {
                pvm = pvm.AddDays(dataGridView_Varaukset.SelectedCells[0].ColumnIndex);
            }
        }
        else
        {
            // In day view pvm stays the picker date. The employee is read from
            // dataGridView_Tekijat at the position matching the first selected cell: the same row
            // in landscape layout, or the same column of row 0 otherwise.
            if (Settings.LandscapeView)
            {
                tekija = dataGridView_Tekijat.Rows[dataGridView_Varaukset.SelectedCells[0].RowIndex].Cells[0].Value as Tyontekija;
            }
            else
            {
                tekija = dataGridView_Tekijat.Rows[0].Cells[dataGridView_Varaukset.SelectedCells[0].ColumnIndex].Value as Tyontekija;
            }
        }

        // No employee can be resolved, for example when the combo box has no selection or the cell
        // value is not a Tyontekija. Nothing is read or shown, and the final refresh is skipped as
        // well.
        if (tekija == null) {
            return;
        }              

        // The sentinels are larger and smaller than any real index, so the first cell sets both
        // bounds. The earliest and latest selected slot are tracked, and each slot's header text
        // is parsed into a time. Example: selected columns headed 08:00, 08:30 and 09:00 give alku
        // 08:00 and loppu 09:00.
        int minRuutu = 100000;
        int maxRuutu = -100;
        foreach (DataGridViewCell c in dataGridView_Varaukset.SelectedCells)
        {
            if (Settings.LandscapeView)
            {
                if (c.ColumnIndex < minRuutu)
                {
                    minRuutu = c.ColumnIndex;
                    dt = AppUtilities.ParseTime(dataGridView_Varaukset.Columns[minRuutu].HeaderText);
                    alku = new TimeSpan(dt.Hour, dt.Minute, 0);
                }
                if (c.ColumnIndex > maxRuutu)
                {
                    maxRuutu = c.ColumnIndex;
                    dt = AppUtilities.ParseTime(dataGridView_Varaukset.Columns[maxRuutu].HeaderText);
                    loppu = new TimeSpan(dt.Hour, dt.Minute, 0);
                }
            }
            else
            {
                if (c.RowIndex < minRuutu)
                {
                    minRuutu = c.RowIndex;
                    dt = AppUtilities.ParseTime(dataGridView_Varaukset.Rows[minRuutu].HeaderCell.Value.ToString());
                    alku = new TimeSpan(dt.Hour, dt.Minute, 0);
                }
                if (c.RowIndex > maxRuutu)
                {
                    maxRuutu = c.RowIndex;
                    dt = AppUtilities.ParseTime(dataGridView_Varaukset.Rows[maxRuutu].HeaderCell.Value.ToString());
                    loppu = new TimeSpan(dt.Hour, dt.Minute, 0);
                }
            }
        }
        // Headers mark the start of a slot, so one booking unit in minutes is added to cover the
        // last slot. Example: loppu 09:00 with a 30-minute unit becomes 09:30.
        loppu = loppu.Add(new TimeSpan(0, Settings.BookingUnit, 0));

        // All data access runs inside this try. Any exception is logged and shown in Huomiolomake,
        // and the refresh after the block still runs. A return inside the try, such as a cancelled
        // dialog, leaves the method before that refresh.
        try
        {
            ITyoryhmaDAO tryhma_dao = ServiceFactory.GetTyoryhmaDAO();
            ITyovuorolistaDAO tvuorolista_dao = ServiceFactory.GetTyovuorolistaDAO();
            ITyovuorovaihtoehtoDAO tvehto_dao = ServiceFactory.GetTyovuorovaihtoehtoDAO();
            EmployeeRepository tekija_dao = ServiceFactory.GetEmployeeRepository();

            // Every row of the four tables is loaded, and the loops below filter out the rows
            // marked Poistettu == 1 in place.
            List<Tyoryhma> lista_ryhmat = tryhma_dao.annaKaikki();
            List<Tyovuorolista> lista_vuorolistat = tvuorolista_dao.annaKaikki();
            List<Tyovuorovaihtoehto> lista_vehdot = tvehto_dao.annaKaikki();
            List<Tyontekija> lista_tekijat = tekija_dao.annaKaikki();

            // The index advances only when nothing was removed. After RemoveAt the next element
            // shifts into position i, and incrementing there would skip it. The same pattern
            // repeats for the other three lists.
            for (int i = 0; i < lista_ryhmat.Count;)
            {
                if (lista_ryhmat[i].Poistettu == 1)
                {
                    lista_ryhmat.RemoveAt(i);
                }
                else
                {
                    ++i;
                }
            }
            for (int i = 0; i < lista_vuorolistat.Count;)
            {
                if (lista_vuorolistat[i].Poistettu == 1)
                {
                    lista_vuorolistat.RemoveAt(i);
                }
                else
                {
                    ++i;
                }
            }
            for (int i = 0; i < lista_vehdot.Count;)
            {
                if (lista_vehdot[i].Poistettu == 1)
                {
                    lista_vehdot.RemoveAt(i);
                }
                else
                {
                    ++i;
                }
            }
            for (int i = 0; i < lista_tekijat.Count;)
            {
                if (lista_tekijat[i].Poistettu == 1)
                {
                    lista_tekijat.RemoveAt(i);
                }
                else
                {
                    ++i;
                }
            }

            
            Tyoryhma valitseRyhma = null;
            Tyovuorolista valitseVuorolista = null;
            // Stays 0 in this method. It is only passed to ryhmanTyonumero when a new list is
            // named.
            int ryhmanTyoIndeksi = 0;

            // Both 0 and -1 mean the employee has no group. A group is reused only when it is
            // among the non-deleted groups and no other non-deleted employee belongs to it.
            // Otherwise valitseRyhma ends up null and a new personal group is created.
            if (tekija.Tyovuororyhma_id != 0 && tekija.Tyovuororyhma_id != -1)
            {
                foreach (Tyoryhma r in lista_ryhmat)
                {
                    if (r.Ryhma_id == tekija.Tyovuororyhma_id)
                    {
                        valitseRyhma = r;
                        break;
                    }
                }
                if (valitseRyhma != null)
                {
                    foreach (Tyontekija t in lista_tekijat)
                    {
                        if (t.Tyontekija_id != tekija.Tyontekija_id && t.Tyovuororyhma_id == valitseRyhma.Ryhma_id)
                        {
                            valitseRyhma = null;    // Ryhmassa on muita tyontekijoita, ei voi valita
                            break;
                        }
                    }
                }
            }

            // No usable group exists. After confirmation, the code creates or stores the option,
            // creates a group named after the employee, creates a list for the shift period, and
            // links the employee to the group. The list reads valitseRyhma.Ryhma_id and
            // tvehto.Vaihtoehto_id only after their tallenna calls, so this order has to stay.
            if (valitseRyhma == null)
            {
                Utils.MessageBoxExLib.MessageBoxEx msgbox6 = ServiceFactory.CreateConfirmMessageBox();
                msgbox6.Caption = Translator.Translate("Varausnakyma", "uusi_tyoryhma_otsikko");
                msgbox6.Text =
                    Translator.Translate("Varausnakyma", "uusi_tyoryhma")
                    + tyovuoronAlkuPaiva(pvm).ToString("dd.MM.yyyy")
                    + " - " + tyovuoronLoppuPaiva(pvm).ToString("dd.MM.yyyy")
                    + ", " + tulostaViikonNumero(tyovuoronAlkuPaiva(pvm), tyovuoronLoppuPaiva(pvm)) + ".";
                // Show returns the answer as a string. The answer "ei" abandons the action before
                // anything is written.
                if (msgbox6.Show() == "ei")
                {
                    return;
                }

                string tekija_nimi = tekija.ToString();
                // With no option given, a new one is built from pvm, alku and loppu and named
                // after the employee. An unsaved option gets the employee name as a prefix and is
                // stored. An option that is already stored is used without changes.
                if (tvehto == null)
                {
                    tvehto = luoTyovuoroVaihtoehto(pvm, alku, loppu, tekija_nimi);
                    tvehto_dao.tallenna(tvehto);
                }
                else if (tvehto.Vaihtoehto_id == 0 || tvehto.Vaihtoehto_id == -1)
                {
                    tvehto.Nimi = tekija_nimi + ", " + tvehto.Nimi;
                    tvehto_dao.tallenna(tvehto);
                }

                valitseRyhma = new Tyoryhma();
                valitseRyhma.Ryhma_nimi = tekija_nimi;
                tryhma_dao.tallenna(valitseRyhma);

                valitseVuorolista = new Tyovuorolista();
                valitseVuorolista.Ryhma_id = valitseRyhma.Ryhma_id;
                valitseVuorolista.Vaihtoehto_id = tvehto.Vaihtoehto_id;
                valitseVuorolista.Voimassaolo_alkaa = tyovuoronAlkuPaiva(pvm);
                valitseVuorolista.Voimassaolo_paattyy = tyovuoronLoppuPaiva(pvm);
                // The list name is the translated word for week followed by FormatWeekRange of the
                // validity period.
                valitseVuorolista.Nimi = Translator.Translate("Yleiset", "viikko") + " " + FormatWeekRange(valitseVuorolista.Voimassaolo_alkaa, valitseVuorolista.Voimassaolo_paattyy);
                tvuorolista_dao.tallenna(valitseVuorolista);

                // Storing the group id on the employee lets the next call reach the reuse path
                // above instead of creating another group.
                tekija.Tyovuororyhma_id = valitseRyhma.Ryhma_id;
                tekija_dao.paivita(tekija);
            }
            else
            {
                // A candidate list belongs to the group and has a validity range that includes
                // pvm. Only the date parts are compared, so times of day on the bounds do not
                // matter.
                List<Tyovuorolista> mahd_vrlist = new List<Tyovuorolista>();

                foreach (Tyovuorolista vl in lista_vuorolistat)
                {
                    if (vl.Ryhma_id == valitseRyhma.Ryhma_id)
                    {
                        if (vl.Voimassaolo_alkaa.Date <= pvm.Date)
                        {
                            if (vl.Voimassaolo_paattyy.Date >= pvm.Date)
                            {
                                mahd_vrlist.Add(vl);
                            }
                        }
                    }
                }

                // The dialog appears when naytaLomake is set and at least one candidate exists, or
                // when two or more exist. Example: one candidate and naytaLomake false means
                // mahd_vrlist[0] is taken without asking. With zero candidates valitseVuorolista
                // stays null.
                if ((naytaLomake && mahd_vrlist.Count >= 1) || mahd_vrlist.Count >= 2)
                {
                    ShiftListPickerDialog tvlv_lomake = new ShiftListPickerDialog(mahd_vrlist
                        , tyovuoronAlkuPaiva(pvm), tyovuoronLoppuPaiva(pvm));
                    DialogResult msgres3 = tvlv_lomake.ShowDialog();
                    // The choice is read before Dispose. Cancel aborts, No adopts the picked list,
                    // and any other result leaves valitseVuorolista null so a new list is created
                    // below.
                    Tyovuorolista v = tvlv_lomake.valittu();
                    tvlv_lomake.Dispose();

                    if (msgres3 == DialogResult.Cancel)
                    {
                        return;
                    }
                    else if (msgres3 == DialogResult.No)
                    {
                        valitseVuorolista = v;
                    }
                }
                else if (mahd_vrlist.Count >= 1)
                {
                    valitseVuorolista = mahd_vrlist[0];
                }

                // No existing list was chosen. After confirmation a new list for the shift period
                // is created for the existing group, and its name gets the ryhmanTyonumero suffix.
                if (valitseVuorolista == null)
                {
                    Utils.MessageBoxExLib.MessageBoxEx msgbox6 = ServiceFactory.CreateConfirmMessageBox();
                    msgbox6.Caption = Translator.Translate("Varausnakyma", "uusi_tyovuorolista_otsikko");
                    msgbox6.Text =
                        Translator.Translate("Varausnakyma", "uusi_tyovuorolista") 
                        + tyovuoronAlkuPaiva(pvm).ToString("dd.MM.yyyy")
                        + " - " + tyovuoronLoppuPaiva(pvm).ToString("dd.MM.yyyy") 
                        + ", " + tulostaViikonNumero(tyovuoronAlkuPaiva(pvm), tyovuoronLoppuPaiva(pvm)) + ".";
                    if (msgbox6.Show() == "ei")
                    {
                        return;
                    }

                    // The same option handling as in the new-group branch, but unsaved or new
                    // options are named after the group rather than the employee.
                    if (tvehto == null)
                    {
                        tvehto = luoTyovuoroVaihtoehto(pvm, alku, loppu, valitseRyhma.Ryhma_nimi);
                        tvehto_dao.tallenna(tvehto);
                    }
                    else if (tvehto.Vaihtoehto_id == 0 || tvehto.Vaihtoehto_id == -1)
                    {
                        tvehto.Nimi = valitseRyhma.Ryhma_nimi + ", " + tvehto.Nimi;
                        tvehto_dao.tallenna(tvehto);
                    }

                    valitseVuorolista = new Tyovuorolista();
                    valitseVuorolista.Ryhma_id = valitseRyhma.Ryhma_id;
                    valitseVuorolista.Vaihtoehto_id = tvehto.Vaihtoehto_id;
                    valitseVuorolista.Voimassaolo_alkaa = tyovuoronAlkuPaiva(pvm);
                    valitseVuorolista.Voimassaolo_paattyy = tyovuoronLoppuPaiva(pvm);
                    valitseVuorolista.Nimi = Translator.Translate("Yleiset", "viikko") + " " + FormatWeekRange(valitseVuorolista.Voimassaolo_alkaa, valitseVuorolista.Voimassaolo_paattyy) + ryhmanTyonumero(ryhmanTyoIndeksi);
                    tvuorolista_dao.tallenna(valitseVuorolista);
                }
                else
                {
                    // An existing list was chosen. The confirmation shows that list's own validity
                    // dates, which can differ from the computed shift period.
                    Utils.MessageBoxExLib.MessageBoxEx msgbox6 = ServiceFactory.CreateConfirmMessageBox();
                    msgbox6.Caption = Translator.Translate("Varausnakyma", "vanha_tyovuorolista_otsikko");
                    msgbox6.Text = 
                        Translator.Translate("Varausnakyma", "vanha_tyovuorolista") 
                        + valitseVuorolista.Voimassaolo_alkaa.ToString("dd.MM.yyyy")
                        + " - " + valitseVuorolista.Voimassaolo_paattyy.ToString("dd.MM.yyyy") 
                        + ", " + tulostaViikonNumero(valitseVuorolista.Voimassaolo_alkaa, valitseVuorolista.Voimassaolo_paattyy) + ".";
                    if (msgbox6.Show() == "ei")
                    {
                        return;
                    }

                    // With no option given, the list's own option is looked up among the
                    // non-deleted options. If the list has none, or it was not found, a fresh
                    // option is built from the selection and stored. If it was found, only the
                    // weekday of pvm is edited on it.
                    if (tvehto == null)
                    {
                        if (valitseVuorolista.Vaihtoehto_id != 0 && valitseVuorolista.Vaihtoehto_id != -1)
                        {
                            foreach (Tyovuorovaihtoehto vwhto in lista_vehdot)
                            {
                                if (vwhto.Vaihtoehto_id == valitseVuorolista.Vaihtoehto_id)
                                {
                                    tvehto = vwhto;
                                    break;
                                }
                            }
                        }
                        if (tvehto == null)
                        {
                            tvehto = luoTyovuoroVaihtoehto(pvm, alku, loppu, valitseRyhma.Ryhma_nimi);
                            tvehto_dao.tallenna(tvehto);
                        }
                        else
                        {
                            // A locked option (Lukittu == 1) is not edited directly. A copy with a
                            // translated suffix on its name is edited instead, and the flag makes
                            // the user get told about it at the end.
                            if (tvehto.Lukittu == 1)
                            {
                                tvehto = new Tyovuorovaihtoehto(tvehto);
                                tvehto.Nimi = tvehto.Nimi + Translator.Translate("Varausnakyma", "vaihtoehdon_kopio");
                                ananEiTallentua = true;
                            }
                            // Only the fields for pvm's weekday change; all other days keep their
                            // times. The date part is fixed at 1.1.2000 because only the hour and
                            // minute are used. Example: pvm is a Tuesday with alku 08:00 and loppu
                            // 09:30, so Ti_alkaa becomes 2000-01-01 08:00 and Ti_loppuu becomes
                            // 2000-01-01 09:30.
                            switch (pvm.DayOfWeek)
                            {
                                case DayOfWeek.Sunday:
                                    tvehto.Su_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                                    tvehto.Su_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                                    break;
                                case DayOfWeek.Monday:
                                    tvehto.Ma_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                                    tvehto.Ma_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                                    break;
                                case DayOfWeek.Tuesday:
                                    tvehto.Ti_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                                    tvehto.Ti_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                                    break;
                                case DayOfWeek.Wednesday:
                                    tvehto.Ke_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                                    tvehto.Ke_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                                    break;
                                case DayOfWeek.Thursday:
                                    tvehto.To_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                                    tvehto.To_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                                    break;
                                case DayOfWeek.Friday:
                                    tvehto.Pe_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                                    tvehto.Pe_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                                    break;
                                case DayOfWeek.Saturday:
                                    tvehto.La_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                                    tvehto.La_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                                    break;
                            }
                            // An id of 0 or -1 means the option has not been stored yet, so it is
                            // inserted; otherwise the existing row is updated.
                            if (tvehto.Vaihtoehto_id == 0 || tvehto.Vaihtoehto_id == -1)
                            {
                                tvehto_dao.tallenna(tvehto);
                            }
                            else
                            {
                                tvehto_dao.paivita(tvehto);
                            }
                        }
                    }
                    else if (tvehto.Vaihtoehto_id == 0 || tvehto.Vaihtoehto_id == -1)
                    {
                        tvehto.Nimi = valitseRyhma.Ryhma_nimi + ", " + tvehto.Nimi;
                        tvehto_dao.tallenna(tvehto);
                    }
                    // The list is rewritten only when its option actually changed, for example
                    // after a locked option was copied or a new option was created.
                    if (valitseVuorolista.Vaihtoehto_id != tvehto.Vaihtoehto_id)
                    {
                        valitseVuorolista.Vaihtoehto_id = tvehto.Vaihtoehto_id;
                        tvuorolista_dao.paivita(valitseVuorolista);
                    }

                    if (ananEiTallentua)
                    {
                        // Tells the user that the locked option was left alone and a copy was
                        // edited instead.
                        Utils.MessageBoxExLib.MessageBoxEx msgbox7 = ServiceFactory.CreateMessageBox();
                        msgbox7.Caption = Translator.Translate("Varausnakyma", "vanha_tyovuorolista_vehto_kopio_otsikko");
                        msgbox7.Text = Translator.Translate("Varausnakyma", "vanha_tyovuorolista_vehto_kopio");
                        msgbox7.Show();
                    }
                }
            }
        }
        catch (Exception err)
        {
            // The full exception text goes to the log before the error form is shown modally.
            log.Error(err.ToString());
            Huomiolomake huom_lomake = new Huomiolomake(err);
            huom_lomake.ShowDialog();
        }

        // The shared application context is refreshed only when it exists. This runs after both
        // success and a caught error.
        if (AppContext.Instance != null)
        {
            AppContext.Instance.Refresh();
        }
    }

    /// <summary>
    /// Sets a quick shift for the group selected in comboTyoryhmat. No employee lookup or group
    /// creation happens. In day view pvm stays the picker date. Unlike the employee variant, the
    /// picker dialog appears whenever at least one candidate list exists, and ryhmanTyoIndeksi
    /// counts the lists covering exactly the current shift period.
    /// </summary>
    private void asetaPikavuoroRyhmalle(Tyovuorovaihtoehto tvehto)
    {
        DateTime dt;
        DateTime pvm = dateTimePicker1.Value;
        TimeSpan alku = new TimeSpan(0, 0, 0);
        TimeSpan loppu = new TimeSpan(1, 0, 0, 0);
        bool ananEiTallentua = false;

        // No group selected: the method returns before reading the grid or the data, and without a
        // refresh.
        if (comboTyoryhmat.SelectedIndex < 0) {
            return;
        }

        Tyoryhma ryhma = comboTyoryhmat.SelectedItem as Tyoryhma;

        // The day is derived as in the employee variant. Week start plus the first selected cell's
        // row (landscape) or column gives the day.
        if (Settings.WeekView)
        {
            pvm = GetWeekStart(pvm);

            if (Settings.LandscapeView)
            {
                pvm = pvm.AddDays(dataGridView_Varaukset.SelectedCells[0].RowIndex);
            }
            else
            {
                pvm = pvm.AddDays(dataGridView_Varaukset.SelectedCells[0].ColumnIndex);
            }
        }

        // The same earliest and latest slot scan as in the employee variant, followed by adding
        // one booking unit to the end time.
        int minRuutu = 100000;
        int maxRuutu = -100;
        foreach (DataGridViewCell c in dataGridView_Varaukset.SelectedCells)
        {
            if (Settings.LandscapeView)
            {
                if (c.ColumnIndex < minRuutu)
                {
                    minRuutu = c.ColumnIndex;
                    dt = AppUtilities.ParseTime(dataGridView_Varaukset.Columns[minRuutu].HeaderText);
                    alku = new TimeSpan(dt.Hour, dt.Minute, 0);
                }
                if (c.ColumnIndex > maxRuutu)
                {
                    maxRuutu = c.ColumnIndex;
                    dt = AppUtilities.ParseTime(dataGridView_Varaukset.Columns[maxRuutu].HeaderText);
                    loppu = new TimeSpan(dt.Hour, dt.Minute, 0);
                }
            }
            else
            {
                if (c.RowIndex < minRuutu)
                {
                    minRuutu = c.RowIndex;
                    dt = AppUtilities.ParseTime(dataGridView_Varaukset.Rows[minRuutu].HeaderCell.Value.ToString());
                    alku = new TimeSpan(dt.Hour, dt.Minute, 0);
                }
                if (c.RowIndex > maxRuutu)
                {
                    maxRuutu = c.RowIndex;
                    dt = AppUtilities.ParseTime(dataGridView_Varaukset.Rows[maxRuutu].HeaderCell.Value.ToString());
                    loppu = new TimeSpan(dt.Hour, dt.Minute, 0);
                }
            }
        }
        loppu = loppu.Add(new TimeSpan(0, Settings.BookingUnit, 0));

        // Errors are handled as above: logged, shown in Huomiolomake, and followed by the refresh.
        try
        {
            ServiceFactory.GetTyoryhmaDAO();
            ITyovuorolistaDAO tvuorolista_dao = ServiceFactory.GetTyovuorolistaDAO();
            ITyovuorovaihtoehtoDAO tvehto_dao = ServiceFactory.GetTyovuorovaihtoehtoDAO();

            List<Tyovuorolista> lista_vuorolistat = tvuorolista_dao.annaKaikki();
            List<Tyovuorovaihtoehto> lista_vehdot = tvehto_dao.annaKaikki();

            // Soft-deleted lists and options are dropped in place. The index stays put after a
            // removal so the shifted element is still checked.
            for (int i = 0; i < lista_vuorolistat.Count;)
            {
                if (lista_vuorolistat[i].Poistettu == 1)
                {
                    lista_vuorolistat.RemoveAt(i);
                }
                else
                {
                    ++i;
                }
            }
            for (int i = 0; i < lista_vehdot.Count;)
            {
                if (lista_vehdot[i].Poistettu == 1)
                {
                    lista_vehdot.RemoveAt(i);
                }
                else
                {
                    ++i;
                }
            }

            Tyovuorolista valitseVuorolista = null;
            int ryhmanTyoIndeksi = 0;

            {                    
                List<Tyovuorolista> mahd_vrlist = new List<Tyovuorolista>();

                foreach (Tyovuorolista vl in lista_vuorolistat)
                {
                    // Candidates are the group's lists whose validity dates include pvm.
                    if (vl.Ryhma_id == ryhma.Ryhma_id)
                    {
                        if (vl.Voimassaolo_alkaa.Date <= pvm.Date)
                        {
                            if (vl.Voimassaolo_paattyy.Date >= pvm.Date)
                            {
                                mahd_vrlist.Add(vl);

                                // Counts candidates whose validity matches the computed shift
                                // period exactly, and this count feeds ryhmanTyonumero when a new
                                // list is named. Example: two lists already span exactly this
                                // period, so the count is 2.
                                if (vl.Voimassaolo_alkaa.Date == tyovuoronAlkuPaiva(pvm).Date
                                    && vl.Voimassaolo_paattyy.Date == tyovuoronLoppuPaiva(pvm).Date)
                                {
                                    ++ryhmanTyoIndeksi;
                                }
                            }
                        }
                    }
                }

                // Any candidate brings up the picker. Cancel aborts, No adopts the picked list,
                // and any other result falls through to creating a new list.
                if (mahd_vrlist.Count > 0)
                {
                    ShiftListPickerDialog tvlv_lomake = new ShiftListPickerDialog(mahd_vrlist
                        , tyovuoronAlkuPaiva(pvm), tyovuoronLoppuPaiva(pvm));
                    DialogResult msgres3 = tvlv_lomake.ShowDialog();
                    Tyovuorolista v = tvlv_lomake.valittu();
                    tvlv_lomake.Dispose();

                    if (msgres3 == DialogResult.Cancel)
                    {
                        return;
                    }
                    else if (msgres3 == DialogResult.No)
                    {
                        valitseVuorolista = v;
                    }
                }

                // No list chosen. After confirmation a new list is created, and the option is
                // created or stored under the group's name first so the list can take its id.
                if (valitseVuorolista == null)
                {
                    Utils.MessageBoxExLib.MessageBoxEx msgbox6 = ServiceFactory.CreateConfirmMessageBox();
                    msgbox6.Caption = Translator.Translate("Varausnakyma", "uusi_tyovuorolista_otsikko");
                    msgbox6.Text =
                        Translator.Translate("Varausnakyma", "uusi_tyovuorolista")
                        + tyovuoronAlkuPaiva(pvm).ToString("dd.MM.yyyy")
                        + " - " + tyovuoronLoppuPaiva(pvm).ToString("dd.MM.yyyy")
                        + ", " + tulostaViikonNumero(tyovuoronAlkuPaiva(pvm), tyovuoronLoppuPaiva(pvm)) + ".";
                    if (msgbox6.Show() == "ei")
                    {
                        return;
                    }

                    if (tvehto == null)
                    {
                        tvehto = luoTyovuoroVaihtoehto(pvm, alku, loppu, ryhma.Ryhma_nimi);
                        tvehto_dao.tallenna(tvehto);
                    }
                    else if (tvehto.Vaihtoehto_id == 0 || tvehto.Vaihtoehto_id == -1)
                    {
                        tvehto.Nimi = ryhma.Ryhma_nimi + ", " + tvehto.Nimi;
                        tvehto_dao.tallenna(tvehto);
                    }

                    valitseVuorolista = new Tyovuorolista();
                    valitseVuorolista.Ryhma_id = ryhma.Ryhma_id;
                    valitseVuorolista.Vaihtoehto_id = tvehto.Vaihtoehto_id;
                    valitseVuorolista.Voimassaolo_alkaa = tyovuoronAlkuPaiva(pvm);
                    valitseVuorolista.Voimassaolo_paattyy = tyovuoronLoppuPaiva(pvm);
                    valitseVuorolista.Nimi = Translator.Translate("Yleiset", "viikko") + " " + FormatWeekRange(valitseVuorolista.Voimassaolo_alkaa, valitseVuorolista.Voimassaolo_paattyy) + ryhmanTyonumero(ryhmanTyoIndeksi);
                    tvuorolista_dao.tallenna(valitseVuorolista);
                }
                else
                {
                    // An existing list was chosen. The confirmation shows its own validity dates,
                    // and the answer "ei" aborts before any write.
                    Utils.MessageBoxExLib.MessageBoxEx msgbox6 = ServiceFactory.CreateConfirmMessageBox();
                    msgbox6.Caption = Translator.Translate("Varausnakyma", "vanha_tyovuorolista_otsikko");
                    msgbox6.Text =
                        Translator.Translate("Varausnakyma", "vanha_tyovuorolista")
                        + valitseVuorolista.Voimassaolo_alkaa.ToString("dd.MM.yyyy")
                        + " - " + valitseVuorolista.Voimassaolo_paattyy.ToString("dd.MM.yyyy")
                        + ", " + tulostaViikonNumero(valitseVuorolista.Voimassaolo_alkaa, valitseVuorolista.Voimassaolo_paattyy) + ".";
                    if (msgbox6.Show() == "ei")
                    {
                        return;
                    }

                    // With no option given, the list's option is looked up among non-deleted ones
                    // or built fresh. A locked option is copied before its weekday times are
                    // edited.
                    if (tvehto == null)
                    {
                        if (valitseVuorolista.Vaihtoehto_id != 0 && valitseVuorolista.Vaihtoehto_id != -1)
                        {
                            foreach (Tyovuorovaihtoehto vwhto in lista_vehdot)
                            {
                                if (vwhto.Vaihtoehto_id == valitseVuorolista.Vaihtoehto_id)
                                {
                                    tvehto = vwhto;
                                    break;
                                }
                            }
                        }
                        if (tvehto == null)
                        {
                            tvehto = luoTyovuoroVaihtoehto(pvm, alku, loppu, ryhma.Ryhma_nimi);
                            tvehto_dao.tallenna(tvehto);
                        }
                        else
                        {
                            if (tvehto.Lukittu == 1)
                            {
                                tvehto = new Tyovuorovaihtoehto(tvehto);
                                tvehto.Nimi = tvehto.Nimi + Translator.Translate("Varausnakyma", "vaihtoehdon_kopio");
                                ananEiTallentua = true;
                            }
                            // Only pvm's weekday gets the selected start and end, with the date
                            // part fixed to 1.1.2000. Example: a Friday from 10:00 to 11:30 sets
                            // Pe_alkaa and Pe_loppuu.
                            switch (pvm.DayOfWeek)
                            {
                                case DayOfWeek.Sunday:
                                    tvehto.Su_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                                    tvehto.Su_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                                    break;
                                case DayOfWeek.Monday:
                                    tvehto.Ma_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                                    tvehto.Ma_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                                    break;
                                case DayOfWeek.Tuesday:
                                    tvehto.Ti_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                                    tvehto.Ti_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                                    break;
                                case DayOfWeek.Wednesday:
                                    tvehto.Ke_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                                    tvehto.Ke_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                                    break;
                                case DayOfWeek.Thursday:
                                    tvehto.To_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                                    tvehto.To_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                                    break;
                                case DayOfWeek.Friday:
                                    tvehto.Pe_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                                    tvehto.Pe_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                                    break;
                                case DayOfWeek.Saturday:
                                    tvehto.La_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                                    tvehto.La_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                                    break;
                            }
                            if (tvehto.Vaihtoehto_id == 0 || tvehto.Vaihtoehto_id == -1)
                            {
                                tvehto_dao.tallenna(tvehto);
                            }
                            else
                            {
                                tvehto_dao.paivita(tvehto);
                            }
                        }
                    }
                    else if (tvehto.Vaihtoehto_id == 0 || tvehto.Vaihtoehto_id == -1)
                    {
                        tvehto.Nimi = ryhma.Ryhma_nimi + ", " + tvehto.Nimi;
                        tvehto_dao.tallenna(tvehto);
                    }
                    // The list is updated only when the option it points to has changed.
                    if (valitseVuorolista.Vaihtoehto_id != tvehto.Vaihtoehto_id)
                    {
                        valitseVuorolista.Vaihtoehto_id = tvehto.Vaihtoehto_id;
                        tvuorolista_dao.paivita(valitseVuorolista);
                    }

                    if (ananEiTallentua)
                    {
                        Utils.MessageBoxExLib.MessageBoxEx msgbox7 = ServiceFactory.CreateMessageBox();
                        msgbox7.Caption = Translator.Translate("Varausnakyma", "vanha_tyovuorolista_vehto_kopio_otsikko");
                        msgbox7.Text = Translator.Translate("Varausnakyma", "vanha_tyovuorolista_vehto_kopio");
                        msgbox7.Show();
                    }
                }
            }
        }
        catch (Exception err)
        {
            log.Error(err.ToString());
            Huomiolomake huom_lomake = new Huomiolomake(err);
            huom_lomake.ShowDialog();
        }

        if (AppContext.Instance != null)
        {
            AppContext.Instance.Refresh();
        }
    }

    /// <summary>
    /// Returns true only when at least one cell is selected and every selected cell shares the
    /// first visited cell's row index (landscape) or column index (otherwise). Example in landscape
    /// layout: cells in row 3 at columns 5 and 6 return true, and adding a cell in row 4 returns
    /// false. This matches how the shift methods take the day from one cell's row or column.
    /// </summary>
    private bool voidaankoAsettaaTyovuorot()
    {
        if (dataGridView_Varaukset.SelectedCells.Count == 0)
        {
            return false;
        }

        // -1 marks "no cell seen yet"; the selected cells that are visited have indexes of 0 or
        // more.
        int paivaIndeksi = -1;
        foreach (DataGridViewCell c in dataGridView_Varaukset.SelectedCells)
        {
            if (Settings.LandscapeView)
            {
                if (paivaIndeksi == -1)
                {
                    paivaIndeksi = c.RowIndex;
                }
                else
                {
                    if (paivaIndeksi != c.RowIndex)
                    {
                        return false;
                    }
                }
            }
            else
            {
                if (paivaIndeksi == -1)
                {
                    paivaIndeksi = c.ColumnIndex;
                }
                else
                {
                    if (paivaIndeksi != c.ColumnIndex)
                    {
                        return false;
                    }
                }
            }
        }
        return true;
    }
}
