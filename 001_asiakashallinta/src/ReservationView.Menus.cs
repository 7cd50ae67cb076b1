/*
 * Handles the reservation grid's menu and toolbar actions. It checks an employee's shifts against
 * a time range and shades cells that cannot be booked. For the selected reservation it opens a
 * visit or invoice form or records a payment. It also prints the grid, fills the quick-booking
 * service list, toggles a day's absence and books breaks over selected slots. Reservation handlers
 * read the Varaus object stored as the value of SelectedCells[0]. Absence handling shares four
 * fields in a fixed order: hovering an employee cell fills them, opening the employee menu looks
 * up an existing absence for that day, and the menu click creates or deletes it and clears them.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;
using asiakashallinta;
using Utils.MessageBoxExLib;

public partial class ReservationView : UserControl
{
    /// <summary>
    /// Returns false when Option1Enabled is off or the employee is null, and the negation of
    /// AllowUngroupedBooking when the employee has group id 0. Otherwise it walks every calendar
    /// day from alku to loppu and cuts out the part of that day the range covers. For each day it
    /// looks for a single shift that encloses that window. It returns true when at least one day
    /// has no enclosing shift, and false when every day is covered. Example: Mon 22:00 to Tue 02:00
    /// checks Monday 22:00–24:00 and Tuesday 00:00–02:00.
    /// </summary>
    public static bool IsEmployeeAvailable(Tyontekija tt, DateTime alku, DateTime loppu)
    {
        if (!LicenseForm.Option1Enabled)
        {
            return false;
        }

        if (tt == null)
        {
            return false;
        }

        if (tt.Tyovuororyhma_id == 0)
        {
            return !Settings.AllowUngroupedBooking;
        }

        bool kaikki_paivat_vapaat = true;

        // The loop compares dates only and includes both ends; if loppu falls on an earlier date
        // than alku, it never runs and the method returns false.
        for (DateTime pvm = alku.Date; pvm <= loppu.Date; pvm = pvm.AddDays(1))
        {
            List<Tyovuorovaihtoehto> tyoajat = annaTyontekijanTyoajat(tt, pvm);

            TimeSpan tarkAlku = new TimeSpan(alku.Hour, alku.Minute, 0);
            TimeSpan tarkLoppu = new TimeSpan(loppu.Hour, loppu.Minute, 0);

            // Picks the window for this day: a one-day range uses its own start and end, the first
            // day runs to midnight, the last day starts at midnight, and any day in between must
            // be covered from 00:00 to 24:00.
            if (alku.Date == loppu.Date)
            {
                // sama paiva
                tarkAlku = new TimeSpan(alku.Hour, alku.Minute, 0);
                tarkLoppu = new TimeSpan(loppu.Hour, loppu.Minute, 0);
            }
            else if (pvm.Date == alku.Date)
            {
                // alkupaiva
                tarkAlku = new TimeSpan(alku.Hour, alku.Minute, 0);
                // A one-day TimeSpan stands for 24:00, so the window reaches the very end of the
                // start day.
                tarkLoppu = new TimeSpan(1, 0, 0, 0);
            }
            else if (pvm.Date == loppu.Date)
            {
                // loppupaiva
                tarkAlku = new TimeSpan(0, 0, 0);
                tarkLoppu = new TimeSpan(loppu.Hour, loppu.Minute, 0);
            }
            else
            {
                // paivat keskella
                tarkAlku = new TimeSpan(0, 0, 0);
                tarkLoppu = new TimeSpan(1, 0, 0, 0);
            }

            bool paiva_ok = false;

            foreach (Tyovuorovaihtoehto vuoro in tyoajat)
            {
                // A shift whose end time on this day is exactly 00:00 is skipped, so it can never
                // cover any window.
                if (vuoro.LoppuAika(pvm).Hour == 0 && vuoro.LoppuAika(pvm).Minute == 0)
                {
                    continue;
                }

                // Only the time of day is compared. Shift bounds keep their seconds, while window
                // bounds always have zero seconds.
                TimeSpan vuoroAlku = new TimeSpan(vuoro.AlkuAika(pvm).Hour, vuoro.AlkuAika(pvm).Minute, vuoro.AlkuAika(pvm).Second);
                TimeSpan vuoroLoppu = new TimeSpan(vuoro.LoppuAika(pvm).Hour, vuoro.LoppuAika(pvm).Minute, vuoro.LoppuAika(pvm).Second);

                // Jotta 23:59:59 pidetaan oikeana paivan loppuna
                if (vuoroLoppu.Hours == 23 && vuoroLoppu.Minutes == 59 && vuoroLoppu.Seconds == 59)
                {
                    vuoroLoppu = new TimeSpan(1, 0, 0, 0);
                }

                // The test includes both ends. Example: a shift from 08:00 to 16:00 covers
                // 09:00–16:00 but not 15:00–16:30. One shift must hold the whole window; two
                // back-to-back shifts do not combine.
                if (vuoroAlku <= tarkAlku && tarkLoppu <= vuoroLoppu)
                {
                    paiva_ok = true;
                    break;
                }
            }
            if (!paiva_ok)
            {
                kaikki_paivat_vapaat = false;
            }
        }
        // The flag is inverted, so true means some day in the range lacked a covering shift.
        return !kaikki_paivat_vapaat;
    }
    /// <summary>
    /// Visits every cell and paints only those that SoluEiVarattavissa reports. Other cells keep
    /// whatever style they already have, so this adds colour but never removes it.
    /// </summary>
    public void ColorReservationCells()
    {
        for (int r = 0; r < dataGridView_Varaukset.Rows.Count; ++r)
        {
            for (int c = 0; c < dataGridView_Varaukset.Columns.Count; ++c)
            {
                if (SoluEiVarattavissa(r, c))
                {
                    dataGridView_Varaukset.Rows[r].Cells[c].Style.BackColor = Settings.BackColorStaffGroup;
                    dataGridView_Varaukset.Rows[r].Cells[c].Style.ForeColor = Settings.TextStaffGroup;
                }
            }
        }
    }
    /// <summary>
    /// Opens a new VisitForm in the main MDI window, prefilled with the selected reservation's
    /// customer, employee, office, service, id, start time and the service's current price.
    /// </summary>
    private void LuoKayntiToolStripMenuItemClick(object sender, EventArgs e)
    {
        if (dataGridView_Varaukset.SelectedCells.Count == 0)
        {
            return;
        }

        // An empty slot holds DBNull rather than a Varaus, so there is nothing to open a visit
        // for.
        if (dataGridView_Varaukset.SelectedCells[0].Value == DBNull.Value)
        {
            return;
        }

        Varaus v = dataGridView_Varaukset.SelectedCells[0].Value as Varaus;
        Palvelu p = ServiceFactory.annaPalvelu(v.Palvelu_id);
        VisitForm pv = new VisitForm();
        pv.MdiParent = (Form)ServiceFactory.GetMainForm();
        pv.OpenNew();
        pv.ladataTiedot(v.Asiakas_id, v.Tyontekija_id, v.Toimipiste_id, p.Palvelu_id, v.Varaus_id, v.Aika_alkaa,
                        p.Hinta);
        pv.paivitaVarausnakymaSuljettaessa = true;
    }
    /// <summary>
    /// Finds the live billing transaction of type 3 whose Tapahtuma_id equals the reservation id.
    /// If that transaction is on a live invoice, the invoice is opened and the method stops.
    /// Otherwise a new InvoiceForm opens with the customer, employee and transaction preselected. A
    /// missing transaction is first created and saved with quantity 1 and the service's price and
    /// VAT.
    /// </summary>
    private void LaskutaVarausToolStripMenuItemClick(object sender, EventArgs e)
    {
        if (dataGridView_Varaukset.SelectedCells.Count == 0)
        {
            return;
        }

        Varaus varaus = (dataGridView_Varaukset.SelectedCells[0].Value as Varaus);
        Palvelu p = ServiceFactory.annaPalvelu(varaus.Palvelu_id);

        try
        {
            IBillingTransactionService ltdao = ServiceFactory.GetBillingTransactionService();
            InvoiceRepository ldao = ServiceFactory.GetInvoiceRepository();
            List<Lasku> laskut = ldao.annaKaikki();
            List<Laskutapahtuma> tapahtumat = ltdao.annaKaikki();

            Laskutapahtuma lt = null;
            // Only the first matching transaction is used; every path inside the match leaves the
            // loop.
            foreach (Laskutapahtuma tapahtuma in tapahtumat)
            {
                if (tapahtuma.Poistettu == 0 && tapahtuma.Tyyppi == 3 && tapahtuma.Tapahtuma_id == varaus.Varaus_id)
                {
                    lt = tapahtuma;
                    // Lasku_id 0 marks a transaction that is on no invoice, so the invoice search
                    // is skipped.
                    if (lt.Lasku_id == 0)
                    {
                        break;
                    }

                    foreach (Lasku lasku in laskut)
                    {
                        if (lasku.Poistettu == 0 && lasku.Lasku_id == tapahtuma.Lasku_id)
                        {
                            InvoiceForm l = new InvoiceForm(lasku);
                            l.paivitaVarausnakymaSuljettaessa = true;
                            l.MdiParent = (Form)ServiceFactory.GetMainForm();
                            l.Show();
                            return;
                        }
                    }

                    // When the transaction points at an invoice that is deleted or absent, control
                    // falls through to the new-invoice form with the existing transaction.
                    break;
                }
            }

            if (lt == null)
            {
                lt = new Laskutapahtuma();
                lt.Tyyppi = 3;
                lt.Lasku_id = 0;
                lt.Tapahtuma_id = varaus.Varaus_id;
                lt.Asiakas_id = varaus.Asiakas_id;
                lt.MaaraYht = 1.0;
                lt.Selite = "";
                lt.Hinta = p.Hinta;
                lt.Alv = p.Alv;
                ltdao.tallenna(lt);
            }

            Tyontekija tt = ServiceFactory.annaTyontekija(varaus.Tyontekija_id);
            Asiakas a = ServiceFactory.annaAsiakas(varaus.Asiakas_id);

            InvoiceForm mv = new InvoiceForm();
            mv.paivitaVarausnakymaSuljettaessa = true;
            mv.MdiParent = (Form)ServiceFactory.GetMainForm();
            mv.SelectedCustomer = a;
            mv.SelectedWorker = tt;
            mv.SelectedTransaction = lt;
            mv.Show();
        }
        catch (Exception exc)
        {
            log.Error(exc.ToString());
            Huomiolomake l = new Huomiolomake(exc);
            l.ShowDialog();
        }
    }
    /// <summary>
    /// Records a payment that settles the reservation's invoice in full. It finds the reservation's
    /// type 3 transaction and its live invoice the same way as invoicing does. Any missing pieces
    /// are created: a transaction built from the service's price and VAT, and an invoice for the
    /// customer and employee. The transaction is then linked to the invoice, and a payment for the
    /// outstanding amount is saved.
    /// </summary>
    private void MerkitseMaksetuksiToolStripMenuItemClick(object sender, EventArgs e)
    {
        if (dataGridView_Varaukset.SelectedCells.Count == 0)
        {
            return;
        }

        Varaus varaus = (dataGridView_Varaukset.SelectedCells[0].Value as Varaus);
        Palvelu p = ServiceFactory.annaPalvelu(varaus.Palvelu_id);

        try
        {
            IBillingTransactionService ltdao = ServiceFactory.GetBillingTransactionService();
            InvoiceRepository ldao = ServiceFactory.GetInvoiceRepository();
            IMaksusuoritusDAO mdao = ServiceFactory.annaMaksusuoritusDAO();
            List<Lasku> laskut = ldao.annaKaikki();
            List<Laskutapahtuma> tapahtumat = ltdao.annaKaikki();

            Laskutapahtuma lt = null;
            Lasku lasku = null;
            foreach (Laskutapahtuma tapahtuma in tapahtumat)
            {
                if (tapahtuma.Poistettu == 0 && tapahtuma.Tyyppi == 3 && tapahtuma.Tapahtuma_id == varaus.Varaus_id)
                {
                    lt = tapahtuma;
                    if (lt.Lasku_id == 0)
                    {
                        break;
                    }

                    foreach (Lasku la in laskut)
                    {
                        if (la.Poistettu == 0 && la.Lasku_id == tapahtuma.Lasku_id)
                        {
                            lasku = la;
                            break;
                        }
                    }
                    break;
                }
            }

            // Unlike the invoicing handler, this new transaction is not saved yet; it is saved
            // below once the invoice id is known.
            if (lt == null)
            {
                lt = new Laskutapahtuma();
                lt.Tyyppi = 3;
                lt.Lasku_id = 0;
                lt.Tapahtuma_id = varaus.Varaus_id;
                lt.Asiakas_id = varaus.Asiakas_id;
                lt.MaaraYht = 1.0;
                lt.Selite = "";
                lt.Hinta = p.Hinta;
                lt.Alv = p.Alv;
            }

            if (lasku == null)
            {
                // The new invoice starts with a zero sum and an empty reference number, dated now,
                // with the payee and account taken from Settings.
                lasku = new Lasku();
                lasku.Asiakas_id = varaus.Asiakas_id;
                lasku.Tyontekija_id = varaus.Tyontekija_id;
                lasku.Summa = 0.0;
                lasku.Saaja = Settings.CompanyName;
                lasku.Tilinumero = Settings.Account1Number;
                lasku.Paivamaara = DateTime.Now;
                // The due date is now plus Laskun_maksuaika days, so a setting of 14 puts it two
                // weeks ahead.
                lasku.Erapaiva = DateTime.Now.AddDays(Settings.Laskun_maksuaika);
                lasku.Poistettu = 0;
                lasku.Lahetetty = 0;
                lasku.Viitenumero = "";
                // The invoice is saved before lisaaViitenumero runs and updated after it, so the
                // reference number ends up on the stored record.
                ldao.tallenna(lasku);
                lasku.lisaaViitenumero();
                ldao.paivita(lasku);
            }

            // Id 0 means the transaction has never been saved: it is linked and saved. A saved one
            // that is on no live invoice is linked to the new one; one on a live invoice keeps it.
            if (lt.Laskutapahtuma_id == 0)
            {
                lt.Lasku_id = lasku.Lasku_id;
                ltdao.tallenna(lt);
                // Adding it to the in-memory list lets the sums below see it without reloading
                // every transaction.
                tapahtumat.Add(lt);
            }
            else if (lt.Lasku_id != lasku.Lasku_id)
            {
                lt.Lasku_id = lasku.Lasku_id;
                ltdao.paivita(lt);
            }

            // Earlier payments are fetched before the new one is saved, so the paid total does not
            // include the payment being created.
            List<Maksusuoritus> maksut = mdao.haeLaskulla(lasku.Lasku_id);
            Maksusuoritus m = new Maksusuoritus();
            m.Lasku_id = lasku.Lasku_id;
            m.Kirjaus_paiva = DateTime.Now.Date;
            m.Maksu_paiva = DateTime.Now.Date;
            m.Selite = "";
            m.Arkistointitunnus = "";
            // The payment equals whatever is still owed. Example: a total of 50.0 with 20.0
            // already paid records 30.0. The total includes the transaction saved just above.
            m.Summa = lasku.kokonaisSumma(tapahtumat) - lasku.maksettuYhteensa(tapahtumat, maksut);
            mdao.tallenna(m);
        }
        catch (Exception exc)
        {
            log.Error(exc.ToString());
            Huomiolomake l = new Huomiolomake(exc);
            l.ShowDialog();
        }

        // The refresh runs even when the try block failed.
        if (AppContext.Instance != null)
        {
            AppContext.Instance.Refresh();
        }
    }
    /// <summary>
    /// In landscape view this only shows a translated notice and returns. Otherwise it copies each
    /// employee from row 0 of dataGridView_Tekijat into the matching column header so the names
    /// print. It then builds a title from the office, and in week view the chosen employee and
    /// week, or otherwise the weekday and date. The grid prints once the user confirms the
    /// PrintDialog.
    /// </summary>
    private void Button_tulostaClick(object sender, EventArgs e)
    {
        if (Settings.LandscapeView)
        {
            MessageBoxEx messageBoxEx = ServiceFactory.CreateMessageBox();
            messageBoxEx.Caption = Translator.Translate("Varausnakyma", "vaakatulostus_otsikko");
            messageBoxEx.Text = Translator.Translate("Varausnakyma", "vaakatulostus");
            messageBoxEx.Show();
            return;
        }

        if (!Settings.LandscapeView)
        {
            for (int i = 0; i < dataGridView_Varaukset.Columns.Count; ++i)
            {
                // Each column index of the reservation grid must have a Tyontekija in the same
                // column of the employee grid's first row.
                dataGridView_Varaukset.Columns[i].HeaderText = (dataGridView_Tekijat.Rows[0].Cells[i].Value as Tyontekija).ToString();
            }
        }
        else
        {
            for (int i = 0; i < dataGridView_Varaukset.Rows.Count; ++i)
            {
                dataGridView_Varaukset.Rows[i].HeaderCell.Value = (dataGridView_Tekijat.Rows[i].Cells[0].Value as Tyontekija).ToString();
            }
        }

        string otsikko = "";
        Toimipiste tp = ServiceFactory.annaToimipiste(toimipiste);
        if (tp != null)
        {
            otsikko += tp.Nimi + ", ";
        }

        if (Settings.WeekView)
        {
            Tyontekija tyontekija = comboBox_Asiakaspalvelija.SelectedItem as Tyontekija;
            if (tyontekija != null)
            {
                otsikko += tyontekija.ToString() + ", ";
            }

            // The week title holds the week number and the dates of its first and last day from
            // AnnaViikko, GetWeekStart and AnnaViikonLoppu.
            otsikko += "Viikko " + AnnaViikko(dateTimePicker1.Value) + " (" + GetWeekStart(dateTimePicker1.Value).ToShortDateString() + " - " + AnnaViikonLoppu(dateTimePicker1.Value).ToShortDateString() + ")";
        }
        else
        {
            // viikonpaivat is indexed by DayOfWeek, where Sunday is 0 and Saturday is 6.
            otsikko += (viikonpaivat[ (int)(dateTimePicker1.Value.DayOfWeek) ] + " " + dateTimePicker1.Value.ToShortDateString());
        }

        Font MyFont = new Font("Arial", 12);
        MyPrintDocument = new PrintDocument();
        MyPrintDocument.PrintPage += new PrintPageEventHandler(MyPrintDocument_PrintPage);
        PageSettings MyPageSettings = new PageSettings();
        // Margins take left, right, top and bottom in hundredths of an inch, so the page has no
        // side margin and half an inch at the top and bottom.
        MyPageSettings.Margins = new Margins(0, 0, 50, 50);
        MyPrintDocument.DefaultPageSettings = MyPageSettings;
        PrintDialog PrintPreviewDialog1 = new PrintDialog();
        PrintPreviewDialog1.Document = MyPrintDocument;

        if (PrintPreviewDialog1.ShowDialog() == DialogResult.OK)
        {
            // The printer is created only after OK and before Print starts, because
            // MyPrintDocument_PrintPage draws through MyDataGridViewPrinter.
            MyDataGridViewPrinter = new DataGridViewPrinter(dataGridView_Varaukset, MyPrintDocument, true, true, otsikko, MyFont, Color.Black, false);
            MyPrintDocument.Print();
        }
    }
    private void MyPrintDocument_PrintPage(object sender, PrintPageEventArgs e)
    {
        AppUtilities.asetaTulostusyksikko(e.Graphics);
        // Draw returns whether rows remain; setting HasMorePages to true makes the print system
        // call this handler again for the next page.
        e.HasMorePages = MyDataGridViewPrinter.Draw(e.Graphics, e.MarginBounds);
    }

    // pikavaraus
    private void PikaVarausValikkoOpening(object sender, System.ComponentModel.CancelEventArgs e)
    {
        // The tooltip text key ends with the current NameSearchMode, so each search mode shows its
        // own hint.
        pikaVaraus.ToolTipText = Translator.Translate("Varausnakyma", "tooltip_haku_" + Settings.NameSearchMode);

        // With services turned off for quick booking, the list is hidden and left as it was.
        if (Settings.Palvelut_pikavarauksessa)
        {
            pikavarausPalvelut.Visible = true;
        }
        else
        {
            pikavarausPalvelut.Visible = false;
            return;
        }

        // The employee whose services are offered comes from the combo box in week view. In
        // landscape view it is column 0 of the selected cell's row, and otherwise row 0 of the
        // selected cell's column. The last two cases need at least one selected cell.
        Tyontekija okt = null;
        if (Settings.WeekView)
        {
            okt = comboBox_Asiakaspalvelija.SelectedItem as Tyontekija;
        }
        else if (Settings.LandscapeView)
        {
            okt = dataGridView_Tekijat.Rows[dataGridView_Varaukset.SelectedCells[0].RowIndex].Cells[0].Value as Tyontekija;
        }
        else
        {
            okt = dataGridView_Tekijat.Rows[0].Cells[dataGridView_Varaukset.SelectedCells[0].ColumnIndex].Value as Tyontekija;
        }

        pikavarausPalvelut.Items.Clear();

        List<Palvelu> palvelut = ServiceFactory.GetServices(false);
        AppUtilities.SortPalveluList(palvelut);

        // A blank service named by the "ei_palvelua" translation always comes first and is
        // preselected at the end.
        Palvelu pt = new Palvelu();
        pt.Nimi = Translator.Translate("Varausnakyma", "ei_palvelua");
        pikavarausPalvelut.Items.Add(pt);

        foreach (Palvelu p in palvelut)
        {
            if (p.Poistettu == 0)
            {
                // A service is listed when it is not deleted, is unbound (0 or -1) or bound to the
                // current office, and is unbound or bound to the chosen employee. When no employee
                // is found, services bound to any employee pass.
                if (p.Toimipiste_id == 0 || p.Toimipiste_id == -1 || p.Toimipiste_id == toimipiste)
                {
                    if (p.Tyontekija_id == 0 || p.Tyontekija_id == -1 || okt == null || p.Tyontekija_id == okt.Tyontekija_id)
                    {
                        pikavarausPalvelut.Items.Add(p);
                    }
                }
            }
        }

        pikavarausPalvelut.SelectedIndex = 0;
    }

    private void PikaVarausValikkoClosed(object sender, ToolStripDropDownClosedEventArgs e)
    {
        // Opening the menu focused its text box; the keys go back to the grid.
        dataGridView_Varaukset.Focus();
    }

    /// <summary>
    /// Remembers the hovered employee cell together with the employee and day it stands for. In
    /// week view the employee comes from the combo box and the day is the week start plus the row
    /// (landscape) or column index; for example, index 2 gives the week start plus two days. In day
    /// view the employee is the cell's own value and the day is the picker's date.
    /// </summary>
    private void DataGridView_TekijatCellMouseEnter(object sender, DataGridViewCellEventArgs e)
    {
        if (e.RowIndex >= 0 && e.ColumnIndex >= 0)
        {
            tyontekijaSolu = dataGridView_Tekijat.Rows[e.RowIndex].Cells[e.ColumnIndex];
            if (tyontekijaSolu == null)
            {
                return;
            }
            if (Settings.WeekView)
            {
                poissaoloTyontekija = comboBox_Asiakaspalvelija.SelectedItem as Tyontekija;
                poissaoloPaiva = GetWeekStart(dateTimePicker1.Value);
                if (Settings.LandscapeView)
                {
                    poissaoloPaiva = poissaoloPaiva.AddDays(tyontekijaSolu.RowIndex);
                }
                else
                {
                    poissaoloPaiva = poissaoloPaiva.AddDays(tyontekijaSolu.ColumnIndex);
                }
            }
            else
            {
                poissaoloTyontekija = dataGridView_Tekijat.Rows[tyontekijaSolu.RowIndex].Cells[tyontekijaSolu.ColumnIndex].Value as Tyontekija;
                poissaoloPaiva = dateTimePicker1.Value;
            }
        }
    }
    /// <summary>
    /// Entering the grid clears any remembered cell, employee, day and absence, so values from a
    /// previous hover cannot reach the absence menu.
    /// </summary>
    private void DataGridView_TekijatMouseEnter(object sender, EventArgs e)
    {
        tyontekijaSolu = null;
        poissaoloTyontekija = null;
        poissaoloPaiva = DateTime.Today;
        vanhaPoissaolo = null;
    }

    // TEKIJAT
    private void MerkitsePoissaolevaksiToolStripMenuItemClick(object sender, EventArgs e)
    {
        // Both values come from DataGridView_TekijatCellMouseEnter; without a hovered employee
        // cell the click does nothing.
        if (tyontekijaSolu == null || poissaoloTyontekija == null)
        {
            return;
        }

        try
        {
            AbsenceRepository pdao = ServiceFactory.annaPoissaoloDAO();
            // Toggles: with no absence found by TekijaValikkoOpening a new one is saved for that
            // day; otherwise the found absence is marked deleted.
            if (vanhaPoissaolo == null)
            {
                Poissaolo p = new Poissaolo();
                p.Tyontekija_id = poissaoloTyontekija.Tyontekija_id;
                // The start keeps only the date, so the day's absence starts at midnight.
                p.Alkaa = new DateTime(poissaoloPaiva.Year, poissaoloPaiva.Month, poissaoloPaiva.Day);
                p.Paattyy = new DateTime(2000, 1, 1);
                p.Lisatietoja = "";
                pdao.tallenna(p);
            }
            else
            {
                // Deletion sets Poistettu to 1 and updates the record instead of removing it,
                // which is why lookups filter on Poistettu == 0.
                vanhaPoissaolo.Poistettu = 1;
                pdao.paivita(vanhaPoissaolo);
            }
        }
        catch (Exception exc)
        {
            log.Error(exc.ToString());
            Huomiolomake l = new Huomiolomake(exc);
            l.ShowDialog();
        }

        // The shared state is cleared whether or not the save succeeded, so the next use needs a
        // fresh hover and menu opening.
        tyontekijaSolu = null;
        poissaoloTyontekija = null;
        poissaoloPaiva = DateTime.Today;
        vanhaPoissaolo = null;

        if (AppContext.Instance != null)
        {
            AppContext.Instance.Refresh();
        }
    }
    /// <summary>
    /// Keeps the absence item disabled unless an employee cell is hovered and
    /// AjanvarauksenMuutokset returns more than 0 for that employee. It then loads every absence
    /// and keeps the first live one for that employee starting on the hovered day. The item's text
    /// becomes "mark absent" or "remove absence" to match the toggle the click will perform.
    /// </summary>
    private void TekijaValikkoOpening(object sender, System.ComponentModel.CancelEventArgs e)
    {
        merkitsePoissaolevaksiToolStripMenuItem.Enabled = false;
        if (tyontekijaSolu == null || poissaoloTyontekija == null)
        {
            return;
        }
        // Muutosoikeus tekijaan vai varauksiin
        if (Kayttooikeudet.AjanvarauksenMuutokset(poissaoloTyontekija.Tyontekija_id) > 0)
        {
            merkitsePoissaolevaksiToolStripMenuItem.Enabled = true;
        }
        else
        {
            return;
        }

        try
        {
            AbsenceRepository pdao = ServiceFactory.annaPoissaoloDAO();
            List<Poissaolo> poissaolot = pdao.annaKaikki();
            // Reset before the search so an absence found for an earlier employee or day cannot
            // carry over.
            vanhaPoissaolo = null;

            foreach (Poissaolo poissaolo in poissaolot)
            {
                if (poissaolo.Poistettu == 0 && poissaolo.Tyontekija_id == poissaoloTyontekija.Tyontekija_id)
                    if (poissaolo.Alkaa.Date == poissaoloPaiva.Date)
                    {
                        vanhaPoissaolo = poissaolo;
                        break;
                    }
            }
        }
        catch (Exception exc)
        {
            log.Error(exc.ToString());
            Huomiolomake l = new Huomiolomake(exc);
            l.ShowDialog();
        }

        if (vanhaPoissaolo == null)
        {
            merkitsePoissaolevaksiToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "merkitse_poissaolevaksi");
        }
        else
        {
            merkitsePoissaolevaksiToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "poista_poissaolo");
        }
    }

    // PIKATAUKO
    private void Valikko_muokattava1Click(object sender, EventArgs e)
    {
        // Type 3 labels the break with Settings.Editable1.
        varaaTauko(3);
    }
    private void Valikko_muokattava2Click(object sender, EventArgs e)
    {
        // Type 4 labels the break with Settings.Editable2.
        varaaTauko(4);
    }

    /// <summary>
    /// Creates one break per distinct day line among the selected cells: rows in landscape view,
    /// columns otherwise. Each break runs from the earliest selected visible slot in that line to
    /// the end of the latest one, even if the selection has gaps between them. The breaks are not
    /// saved here; the list goes to AppContext.Instance.ladataVaraukset, and nothing happens when
    /// it is null.
    /// </summary>
    private void varaaTauko(int tyyppi)
    {
        List<int> paivat = new List<int>();
        List<Varaus> varaukset = new List<Varaus>();

        foreach (DataGridViewCell cell in dataGridView_Varaukset.SelectedCells)
        {
            int pv = -1;
            if (Settings.LandscapeView)
            {
                pv = cell.RowIndex;
            }
            else
            {
                pv = cell.ColumnIndex;
            }

            // Cells sharing a day line with an earlier selected cell are skipped, since the whole
            // line is scanned the first time.
            bool uusi = true;
            foreach (int paiv in paivat)
            {
                if (paiv == pv)
                {
                    uusi = false;
                    break;
                }
            }

            if (uusi)
            {
                paivat.Add(pv);

                // f1 starts high and f2 low so the first selected cell found sets both the
                // earliest and the latest slot.
                int f1 = 1000000;
                int f2 = -2;
                string kaid1 = "";
                string kaid2 = "";
                int yksivalittu = -1;

                if (Settings.LandscapeView)
                {
                    foreach (DataGridViewCell cl in dataGridView_Varaukset.Rows[pv].Cells)
                    {
                        if (cl.Selected && cl.Visible)
                        {
                            if (cl.ColumnIndex < f1)
                            {
                                f1 = cl.ColumnIndex;
                                kaid1 = dataGridView_Varaukset.Columns[f1].HeaderText;
                            }

                            if (cl.ColumnIndex > f2)
                            {
                                f2 = cl.ColumnIndex;
                                // The end time comes from the header one past the last selected
                                // slot, so the break runs until the end of that slot. The hidden
                                // last column, the closing time, is skipped above, so every slot
                                // has a header beyond it.
                                kaid2 = dataGridView_Varaukset.Columns[f2 + 1].HeaderText;
                            }
                        }
                    }

                    if (!Settings.WeekView)
                    {
                        // In day view each landscape row is one employee, read from the "nimi"
                        // column of the employee grid.
                        yksivalittu = (dataGridView_Tekijat["nimi", pv].Value as Tyontekija).Tyontekija_id;
                    }
                    else
                    {
                        yksivalittu = (comboBox_Asiakaspalvelija.SelectedItem as Tyontekija).Tyontekija_id;
                    }
                }

                else
                {
                    foreach (DataGridViewRow rl in dataGridView_Varaukset.Rows)
                    {
                        DataGridViewCell cl = rl.Cells[pv];
                        if (cl.Selected && cl.Visible)
                        {
                            if (cl.RowIndex < f1)
                            {
                                f1 = cl.RowIndex;
                                kaid1 = dataGridView_Varaukset.Rows[f1].HeaderCell.Value.ToString();
                            }

                            if (cl.RowIndex > f2)
                            {
                                f2 = cl.RowIndex;
                                // The end time is read from the row header after the last selected
                                // row, so selecting rows 4 to 6 ends the break at the time shown
                                // on row 7. The hidden last row, the closing time, is skipped above.
                                kaid2 = dataGridView_Varaukset.Rows[f2 + 1].HeaderCell.Value.ToString();
                            }
                        }
                    }

                    if (!Settings.WeekView)
                    {
                        yksivalittu = (dataGridView_Tekijat[pv, 0].Value as Tyontekija).Tyontekija_id;
                    }
                    else
                    {
                        yksivalittu = (comboBox_Asiakaspalvelija.SelectedItem as Tyontekija).Tyontekija_id;
                    }
                }

                DateTime alku = dateTimePicker1.Value;
                DateTime loppu = dateTimePicker1.Value;
                alku = alku.Date;
                loppu = loppu.Date;
                // Headers are read as "HH:MM": characters 0–1 give the hour and 3–4 the minutes,
                // so "09:30" gives 9 and 30.
                int t = Convert.ToInt32(kaid1.Substring(0, 2));
                int m = Convert.ToInt32(kaid1.Substring(3, 2));
                alku = new DateTime(alku.Year, alku.Month, alku.Day, t, m, 0);
                t = Convert.ToInt32(kaid2.Substring(0, 2));
                m = Convert.ToInt32(kaid2.Substring(3, 2));
                // A header of 24:00 cannot be a DateTime hour, so it becomes 00:00 on the
                // following day.
                if (t == 24)
                {
                    loppu = loppu.AddDays(1);
                    t = 0;
                    m = 0;
                }
                loppu = new DateTime(loppu.Year, loppu.Month, loppu.Day, t, m, 0);
                // In week view the picker date is moved back to that week's Monday and then
                // forward by the line index. Example: picker on a Thursday and index 1 gives the
                // Tuesday of the same week.
                if (Settings.WeekView)
                {
                    bool lisaYksi = false;
                    // Whether the break runs past midnight is recorded and the extra day taken off
                    // before the dates are moved, so it can be added again afterwards.
                    if (alku.Day != loppu.Day)
                    {
                        lisaYksi = true;
                        loppu = loppu.AddDays(-1);
                    }

                    while (alku.DayOfWeek != DayOfWeek.Monday)
                    {
                        alku = alku.AddDays(-1);
                    }

                    while (loppu.DayOfWeek != DayOfWeek.Monday)
                    {
                        loppu = loppu.AddDays(-1);
                    }

                    if (Settings.LandscapeView)
                    {
                        alku = alku.AddDays(pv);
                        loppu = loppu.AddDays(pv);
                    }
                    else
                    {
                        alku = alku.AddDays(pv);
                        loppu = loppu.AddDays(pv);
                    }

                    if (lisaYksi)
                    {
                        loppu = loppu.AddDays(1);
                    }
                }

                Varaus v = new Varaus();
                v.Aika_alkaa = alku;
                v.Aika_paattyy = loppu;
                v.Tyontekija_id = yksivalittu;
                v.Toimipiste_id = toimipiste;

                // Types 1 and 2 get translated labels and 3 and 4 the editable texts from
                // Settings; any other type leaves Teksti1 unset.
                switch (tyyppi)
                {
                    case 1:
                        v.Teksti1 = Translator.Translate("Varausnakyma", "ruokatauko");
                        break;
                    case 2:
                        v.Teksti1 = Translator.Translate("Varausnakyma", "tauko");
                        break;
                    case 3:
                        v.Teksti1 = Settings.Editable1;
                        break;
                    case 4:
                        v.Teksti1 = Settings.Editable2;
                        break;
                    default:
                        break;
                }
                v.Teksti2 = "";
                v.Luku1 = 0;
                v.Tauko = tyyppi;
                varaukset.Add(v);
            }
        }

        if (AppContext.Instance != null)
        {
            AppContext.Instance.ladataVaraukset(varaukset);
        }
    }

    private void VaraaValitulleToolStripMenuItemClick(object sender, EventArgs e)
    {
        // Books the selected cells for the customer returned by CustomerForm.ValittuAsiakas.
        varaaValittuihin(CustomerForm.ValittuAsiakas());
    }

    // VUOROT
    private void AsetaTyovuoroToolStripMenuItemClick(object sender, EventArgs e)
    {
        asetaPikavuoroTekijalle(null, true);
    }
    private void AsetaTyovuoroYksinkToolStripMenuItemClick(object sender, EventArgs e)
    {
        asetaPikavuoroTekijalle(null, false);
    }
    private void AsetaRyhmaVuoroToolStripMenuItemClick(object sender, EventArgs e)
    {
        asetaPikavuoroRyhmalle(null);
    }

    // TYOVUOROVAIHTOEHDOT
    private void AsetaVaihtoehtoToolStripMenuItemClick(object sender, EventArgs e)
    {
        // Does nothing unless a Tyovuorovaihtoehto is selected in combo_vaihtoehto.
        Tyovuorovaihtoehto v = combo_vaihtoehto.SelectedItem as Tyovuorovaihtoehto;
        if (v != null)
        {
            asetaPikavuoroTekijalle(v, true);
        }
    }
    private void AsetaVehtoRyhmalleToolStripMenuItemClick(object sender, EventArgs e)
    {
        Tyovuorovaihtoehto v = combo_vaihtoehto.SelectedItem as Tyovuorovaihtoehto;
        if (v != null)
        {
            asetaPikavuoroRyhmalle(v);
        }
    }
    private void KopioiVehtoTekijalleToolStripMenuItemClick(object sender, EventArgs e)
    {
        Tyovuorovaihtoehto v = combo_vaihtoehto.SelectedItem as Tyovuorovaihtoehto;
        if (v != null)
        {
            // A new Tyovuorovaihtoehto built from the selected one is passed instead of the
            // selected object itself.
            Tyovuorovaihtoehto v2 = new Tyovuorovaihtoehto(v);
            asetaPikavuoroTekijalle(v2, true);
        }
    }
    private void KopioiVehtoRyhmalleToolStripMenuItemClick(object sender, EventArgs e)
    {
        Tyovuorovaihtoehto v = combo_vaihtoehto.SelectedItem as Tyovuorovaihtoehto;
        if (v != null)
        {
            // As with the single-employee copy, the group receives a new object built from the
            // selected option.
            Tyovuorovaihtoehto v2 = new Tyovuorovaihtoehto(v);
            asetaPikavuoroRyhmalle(v2);
        }
    }
}
