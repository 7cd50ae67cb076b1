/*
 * A WinForms control shows one day's or one week's bookings for a set of workers in two grids: a
 * worker grid and a booking grid whose time axis runs along columns in landscape layout and along
 * rows otherwise. The worker table kept by SetWorkersGrid is read back by the selection checks for
 * each worker's absence flag. The booking grid's empty cells hold DBNull and booked cells hold
 * Varaus objects. Those selection checks decide whether a cut booking may be pasted by
 * liitaVaraus, which builds the new booking from the picker date and the target slot.
 */
using System;
using System.Windows.Forms;
using System.Data;
using System.Diagnostics;
using asiakashallinta;

/// <summary>
/// Kuvaa yhden päivän tiedot
/// </summary>
public partial class ReservationView : UserControl
{
    #region Datan hallinta

    /// <summary>
    /// Asettaa työntekijät näkymään
    /// </summary>
    /// <param name="tekijat">Työntekkijatietokanta</param>
    public void SetWorkersGrid(DataTable tekijat)
    {
        log.Info("Debug: EnterFunc Varausnakyma.asetaTyontekijatGridiin");
        // The data source is detached before clearing, because a bound DataGridView does not allow
        // its rows to be cleared directly.
        dataGridView_Tekijat.DataSource = null;
        dataGridView_Tekijat.Rows.Clear();
        dataGridView_Tekijat.Columns.Clear();
        // An empty table leaves the grid empty and returns early, so tekijattaulu keeps its
        // previous table and the refresh button is not re-enabled.
        if (tekijat.Rows.Count == 0 || tekijat.Columns.Count == 0)
            return;

        tekijattaulu = tekijat;
        dataGridView_Tekijat.DataSource = tekijat;
        // Only in portrait layout, where workers are columns, is each worker column given the
        // width of the first booking column so the two grids line up.
        if (!Settings.LandscapeView && dataGridView_Varaukset.Columns.Count > 0)
        foreach (DataGridViewColumn sarake in dataGridView_Tekijat.Columns)
        {
            sarake.Width = dataGridView_Varaukset.Columns[0].Width;
        }
        nappula_paivita.Enabled = true;
        log.Info("Debug: ExitFunc Varausnakyma.asetaTyontekijatGridiin");
    }
    /// <summary>
    /// Pävittää päivänumeron näkymään
    /// </summary>
    /// <param name="paiva">Päivämäärä ilman ajankohtaa</param>
    public void SetDate(DateTime paiva)
    {
        paivitaPaivaLabel(paiva);
        if (dateTimePicker1.Value.Date != paiva)
            dateTimePicker1.Value = paiva;
    }
    private void paivitaPaivaLabel(DateTime paiva)
    {
        // In day view the weekday name comes from viikonpaivat indexed by DayOfWeek, where Sunday
        // is 0.
        if (Settings.WeekView)
            label_paiva.Text = Translator.Translate("Yleiset", "viikko") + " " + AnnaViikko(paiva) + " ( " + GetWeekStart(paiva).ToString("d") + " - " + AnnaViikonLoppu(paiva).ToString("d") + " )";
        else
            label_paiva.Text = "( " + Translator.Translate("Yleiset", "viikko") + " " + AnnaViikko(paiva) + " ) " + viikonpaivat[Convert.ToInt32(paiva.DayOfWeek)] + " " + paiva.ToString("dd.MM");
    }
    /// <summary>
    /// Skrollaa gridin tiettyyn kohtaan
    /// </summary>
    /// <param name="kohta">Datetime oliosta aika (horisontaali aika)</param>
    public void ScrollToTime(DateTime kohta)
    {
        // The "HH:mm" text is compared with header text as strings, which orders correctly only
        // because both are zero-padded.
        string aika = kohta.ToString("HH:mm");
        if (varauksettaulu == null || varauksettaulu.Columns.Count == 0)
            return;
        if (Settings.LandscapeView)
        {
            // Each visible header at or before the time overwrites the scroll index, so the last
            // match wins. With headers 08:00, 08:30 and 09:00 and a time of 08:45, the grid stops
            // at 08:30.
            foreach (DataGridViewColumn sarake in dataGridView_Varaukset.Columns)
            {
                if (sarake.HeaderText.CompareTo(aika) <= 0 && sarake.Visible)
                    dataGridView_Varaukset.FirstDisplayedScrollingColumnIndex = sarake.Index;
            }
        }
        else
        {
            // In portrait layout the times are read from the row header cells instead of column
            // headers.
            foreach (DataGridViewRow rivi in dataGridView_Varaukset.Rows)
            {
                if (rivi.HeaderCell.Value.ToString().CompareTo(aika) <= 0 && rivi.Visible)
                    dataGridView_Varaukset.FirstDisplayedScrollingRowIndex = rivi.Index;
            }
        }
    }
    #endregion

    #region Tyhjennys

    /// <summary>
    /// Tyhjentää taulukot.
    /// </summary>
    public void ClearReservations()
    {
        varauksettaulu = null;
        // Both data sources are dropped before Rows.Clear and Columns.Clear, for the same
        // bound-grid reason as in SetWorkersGrid.
        dataGridView_Varaukset.DataSource = null;
        dataGridView_Tekijat.DataSource = null;
        label_eiauki.Visible = true;
        dataGridView_Varaukset.Rows.Clear();
        dataGridView_Varaukset.Columns.Clear();
        nappula_paivita.Enabled = true;
    }
    #endregion

    #region ! Varausten leikkaus ja liittäminen
    #region - Varausten sijoittelu


    /// <summary>
    /// Tarkistaa ovatko valitut kohdat varaamisvapaita ja että yhden rivin ja vain yden rivin verran
    /// </summary>
    /// <param name="tarkistaIndeksi">Tarkistetaanko, että vain yhtä riviä olevat</param>
    /// <returns>Totuusarvo, että voidaanko kaikkiin varautua</returns>
    private bool tarkistaVaraaValittuihin(bool tarkistaIndeksi)
    {
        if (dataGridView_Varaukset.SelectedCells == null || dataGridView_Varaukset.SelectedCells.Count == 0)
            return false;
        // The value -2 marks that no worker has been seen yet. The worker index is the row in
        // landscape layout and the column in portrait layout.
        int ensimmainen = -2;
        int nykyinen = -1;
        foreach (DataGridViewCell solu in dataGridView_Varaukset.SelectedCells)
        {
            if (Settings.LandscapeView)
            {
                nykyinen = solu.RowIndex;
                // In week view each cell must also pass ToimipisteAuki, with its arguments swapped
                // to match the layout.
                if (Settings.WeekView && !ToimipisteAuki(solu.RowIndex, solu.ColumnIndex))
                    return false;
            }
            else
            {
                nykyinen = solu.ColumnIndex;
                if (Settings.WeekView && !ToimipisteAuki(solu.ColumnIndex, solu.RowIndex))
                    return false;
            }

            if (SoluEiVarattavissa(solu.RowIndex, solu.ColumnIndex))
            {
                return false;
            }

            if (ensimmainen == -2)
                ensimmainen = nykyinen;
            // With tarkistaIndeksi set, a selection spanning rows 3 and 4 in landscape layout
            // fails, while cells all in row 3 pass.
            if (tarkistaIndeksi && ensimmainen != nykyinen)
            {
                return false;
            }
            if (solu.Value != DBNull.Value)
            {
                return false;
            }
        }
        // The absence flag is read from the "poissaolo" column of the worker's row in landscape
        // layout, and from row 1 of the worker's column in portrait layout.
        if (Settings.LandscapeView)
        {
            if (Convert.ToBoolean(tekijattaulu.Rows[ensimmainen]["poissaolo"]))
                return false;
        }
        else if (Convert.ToBoolean(tekijattaulu.Rows[1][ensimmainen]))
            return false;
        return true;
    }
    /// <summary>
    /// Tarkistaa, että mitkä soluista ovat samaa varausta
    /// </summary>
    /// <returns>Totuusarvo, kuuluvatko kaikki valitut solut samaan varaukseen</returns>
    private bool tarkistaKuuluukoCellitVaraukseen()
    {
        // An empty selection, or any empty cell in it, means the cells do not form one booking.
        if (dataGridView_Varaukset.SelectedCells == null || dataGridView_Varaukset.SelectedCells.Count == 0)
            return false;
        Varaus varaus = null;
        foreach (DataGridViewCell solu in dataGridView_Varaukset.SelectedCells)
        {
            if (solu.Value == DBNull.Value)
                return false;
            if (varaus == null)
                varaus = solu.Value as Varaus;
            // Each cell's Varaus is compared with the first one found using the != operator.
            if (varaus != (solu.Value as Varaus))
                return false;
        }
        return true;
    }
    /// <summary>
    /// Valitsee varauksen kaikki solut
    /// </summary>
    /// <param name="e">Klikin tiedot</param>
    private void valitseKaikkiCellit(DataGridViewCellEventArgs e)
    {
        // Clicks on header cells carry index -1 and are ignored.
        if (e.ColumnIndex == -1 || e.RowIndex == -1)
            return;
        if (dataGridView_Varaukset.Rows[e.RowIndex].Cells[e.ColumnIndex].Value != DBNull.Value)
        {
            int varausId = (dataGridView_Varaukset.Rows[e.RowIndex].Cells[e.ColumnIndex].Value as Varaus).Varaus_id;
            // Matching cells are added to the existing selection by Varaus_id across the whole
            // grid, so a booking spanning several slots becomes selected as a whole.
            foreach (DataGridViewRow rivi in dataGridView_Varaukset.Rows)
            {
                foreach (DataGridViewCell solu in rivi.Cells)
                {
                    if (solu.Value != DBNull.Value)
                    {
                        if ((solu.Value as Varaus).Varaus_id == varausId)
                        {
                            solu.Selected = true;
                        }
                    }
                }
            }
        }
    }
    #endregion
    #endregion
    #region Event Handlerit
    private void liitaVaraus(string alkaa, int tekija_id, int maara, TimeSpan yksikko, int viikonpaiva)
    {
        // All fields of the cut booking are copied, including its Varaus_id. The employer, office
        // and times are then replaced below.
        Varaus uusi = new Varaus();
        uusi.Aika_alkaa = leikattu.Aika_alkaa;
        uusi.Aika_paattyy = leikattu.Aika_paattyy;

        uusi.Aikatunniste = leikattu.Aikatunniste;
        uusi.Asiakas_id = leikattu.Asiakas_id;
        uusi.Teksti1 = leikattu.Teksti1;
        uusi.Teksti2 = leikattu.Teksti2;
        uusi.Poistettu = leikattu.Poistettu;
        uusi.Toimipiste_id = leikattu.Toimipiste_id;
        uusi.Luku1 = leikattu.Luku1;
        uusi.Tyontekija_id = leikattu.Tyontekija_id;
        uusi.Varaus_id = leikattu.Varaus_id;
        uusi.Eisaapunut = leikattu.Eisaapunut;
        uusi.Tauko = leikattu.Tauko;
        uusi.Palvelu_id = leikattu.Palvelu_id;
        // alkaa must be in "HH:mm" form: characters 0–1 give the hours and 3–4 give the minutes.
        int tunnit = Convert.ToInt32(alkaa.Substring(0, 2));
        int minuutit = Convert.ToInt32(alkaa.Substring(3, 2));
        DateTime alkakoko, loppukoko;
        if (!Settings.WeekView)
            alkakoko = new DateTime(dateTimePicker1.Value.Year,
                                                        dateTimePicker1.Value.Month,
                                                        dateTimePicker1.Value.Day,
                                                        tunnit, minuutit,
                                                        0);
        else
        {
            alkakoko = dateTimePicker1.Value;
            // In week view the date steps back to Monday and then moves forward viikonpaiva days,
            // so 0 means Monday. From a Thursday with viikonpaiva 2, it goes back three days and
            // then forward two, landing on Wednesday.
            while (alkakoko.DayOfWeek != DayOfWeek.Monday)
                alkakoko = alkakoko.AddDays(-1);
            alkakoko = alkakoko.AddDays(viikonpaiva);
            alkakoko = new DateTime(alkakoko.Year,alkakoko.Month,alkakoko.Day, tunnit, minuutit, 0);
        }
        loppukoko = alkakoko;
        // The end time is the start plus maara units. For example, 10:00 with maara 3 and a
        // 15-minute unit gives 10:45.
        for (int i = 0; i < maara; i++)
        {
            loppukoko = loppukoko.Add(yksikko);
        }
        uusi.Toimipiste_id = toimipiste;
        uusi.Aika_alkaa = alkakoko;
        uusi.Aika_paattyy = loppukoko;
        uusi.Tyontekija_id = tekija_id;
        if (AppContext.Instance != null)
            AppContext.Instance.lisaaVaraus(uusi);

        // The clipboard window is closed even when AppContext.Instance is null and nothing was
        // added.
        Leikepoyta.Close();
    }
    /// <summary>
    /// Unlike tarkistaVaraaValittuihin, this check allows cells of several workers and skips
    /// SoluEiVarattavissa. Each selected cell's worker must have no absence flag (column 1 in
    /// landscape layout, row 1 in portrait layout), and the cell must be empty.
    /// </summary>
    private bool tarkistaVoidaankoVarataRuokatauko()
    {
        if (dataGridView_Varaukset.SelectedCells.Count == 0)
            return false;
        foreach (DataGridViewCell solu in dataGridView_Varaukset.SelectedCells)
        {
            if (Settings.LandscapeView)
            {
                if ((bool)(tekijattaulu.Rows[solu.RowIndex][1]))
                    return false;
            }
            else
            {
                if ((bool)(tekijattaulu.Rows[1][solu.ColumnIndex]))
                    return false;
            }
            if (solu.Value != DBNull.Value)
                return false;
        }
        return true;
    }
    #endregion
    #region UI event handlers
    private void DateTimePicker1ValueChanged(object sender, EventArgs e)
    {
        // The navigation buttons are disabled and a wait cursor shown while the date change runs.
        // Both are restored afterwards.
        nappula_eteen.Enabled = false;
        nappula_taakse.Enabled = false;
        nappula_vaihda_nykyhetkeen.Enabled = false;
        Cursor = Cursors.WaitCursor;
        // ChangeDate is skipped when the picker's day already equals AppContext's selected day.
        if (AppContext.Instance.ValittuPaiva.Date != dateTimePicker1.Value.Date)
            kontrolleri.ChangeDate(dateTimePicker1.Value.Date);
        nappula_eteen.Enabled = true;
        nappula_taakse.Enabled = true;
        nappula_vaihda_nykyhetkeen.Enabled = true;
        Cursor = Cursors.Default;
    }
    private void Nappula_paivitaClick(object sender, EventArgs e)
    {
        // The button is enabled again by SetWorkersGrid or ClearReservations.
        nappula_paivita.Enabled = false;
        kontrolleri.RefreshMain();
    }
    private void DataGridView_VarauksetCellClick(object sender, DataGridViewCellEventArgs e)
    {
        valitseKaikkiCellit(e);
    }

    /// <summary>
    /// Mono's grid moves the selection to the cell under any mouse button; the right button
    /// leaves it, so that the booking menu acts on the selected slots.
    /// </summary>
    private class VarausRuudukko : DataGridView
    {
        /// <summary>
        /// Skipping base.OnMouseDown for the right button also means MouseDown event handlers do
        /// not fire for right clicks. All other buttons take the normal path.
        /// </summary>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (e.Button != MouseButtons.Right) base.OnMouseDown(e);
        }
    }

    #endregion
}
