/*
 * Handles the mouse, keyboard and timer events of the reservation grid: tooltips, opening or
 * creating bookings by double-click, quick bookings typed from the keyboard, status colouring,
 * date paging and scrolling to the current time. Each cell of dataGridView_Varaukset holds either
 * a Varaus or DBNull.Value for a free slot. Settings.LandscapeView puts time slots in the columns
 * and employees or weekdays in the rows; portrait swaps the two axes. In week view the rows or
 * columns are the days of one week, and the employee comes from comboBox_Asiakaspalvelija.
 * ApplyCellColors rebuilds each booking's tooltip_lisat, which the hover tooltip appends, so it
 * must run before those extras show current status.
 */
using asiakashallinta;
using System;
using System.Drawing;
using System.Windows.Forms;

public partial class ReservationView : UserControl
{
    /// <summary>
    /// Builds the hover text for the cell under the mouse. A free cell shows its slot time plus the
    /// employee. A break shows its label plus extra info. A customer booking shows customer,
    /// service, both texts and the tooltip_lisat lines from ApplyCellColors.
    /// </summary>
    private void DataGridView_VarauksetCellMouseEnter(object sender, System.Windows.Forms.DataGridViewCellEventArgs e) {
        // tietovinkki varauksen tiedoista
        int rivi = e.RowIndex;
        // Column index of the hovered cell; a negative row or column means a header, and then the
        // tooltip is left unchanged.
        int selitys = e.ColumnIndex;

        // Any exception while reading cells or values ends the handler silently, so that hover
        // gets no new tooltip.
        try {
            string matka;

            if (rivi >= 0 && selitys >= 0) {
                // DBNull.Value marks a free slot. Its text is the slot time, taken from the header
                // on the time axis.
                if (dataGridView_Varaukset.Rows[rivi].Cells[selitys].Value == DBNull.Value) {
                    // Tähän tuleva ny vaihteleva varausnäkymän tapauksessa
                    if (Settings.LandscapeView) {
                        matka = dataGridView_Varaukset.Columns[selitys].HeaderText;
                    } else {
                        matka = dataGridView_Varaukset.Rows[rivi].HeaderCell.Value.ToString();
                    }
                    // Employee for the free slot comes from the combo box in week view, from cell
                    // 0 of the matching dataGridView_Tekijat row in landscape, and from row 0 of
                    // the matching column in portrait. A null result just leaves the time alone.
                    Tyontekija apu;
                    if (Settings.WeekView) {
                        apu = comboBox_Asiakaspalvelija.SelectedItem as Tyontekija;
                    } else if (Settings.LandscapeView) {
                        apu = dataGridView_Tekijat.Rows[rivi].Cells[0].Value as Tyontekija;
                    } else {
                        apu = dataGridView_Tekijat.Rows[0].Cells[selitys].Value as Tyontekija;
                    }
                    if (apu != null) {
                        // Example: a free 10:15 slot reads "10:15, " followed by the employee's
                        // ToString text.
                        matka = matka + ", " + apu.ToString();
                    }
                } else {
                    Varaus tama = (Varaus)dataGridView_Varaukset.Rows[rivi].Cells[selitys].Value;
                    // Tauko codes: 1 uses translation key ruokatauko, 2 uses key tauko, 3 and 4
                    // use the labels in Settings.Editable1 and Settings.Editable2. Any other value
                    // is a customer booking.
                    if (tama.Tauko == 1) {
                        matka = Translator.Translate("Yleiset", "ruokatauko");
                        // Extra info is added on a new line only when Teksti2 has text; the same
                        // rule repeats for each break type.
                        if (tama.Teksti2 != null && tama.Teksti2.Length > 0) {
                            matka = matka + "\r\nLisätiedot: " + tama.Teksti2;
                        }
                    } else if (tama.Tauko == 2) {
                        matka = Translator.Translate("Yleiset", "tauko");
                        if (tama.Teksti2 != null && tama.Teksti2.Length > 0) {
                            matka = matka + "\r\nLisätiedot: " + tama.Teksti2;
                        }
                    } else if (tama.Tauko == 3) {
                        matka = Settings.Editable1;
                        if (tama.Teksti2 != null && tama.Teksti2.Length > 0) {
                            matka = matka + "\r\nLisätiedot: " + tama.Teksti2;
                        }
                    } else if (tama.Tauko == 4) {
                        matka = Settings.Editable2;
                        if (tama.Teksti2 != null && tama.Teksti2.Length > 0) {
                            matka = matka + "\r\nLisätiedot: " + tama.Teksti2;
                        }
                    } else {
                        // Customer may be null here, and the name parts below are then written as
                        // empty strings.
                        Asiakas asiakas1 = tama.asiakas;
                        if (asiakas1 == null) {
                            // Jos asiakaslistan asiakas ei ole ladannut tietoja, ladataan yksittäinen tieto erikseen
                            Asiakas.haeLokaalista(tama.Asiakas_id);
                        }
                        Palvelu servu = ServiceFactory.annaPalvelu(tama.Palvelu_id);

                        matka = "Asiakas: " + (asiakas1 == null ? "" : asiakas1.Etunimi) + " " + (asiakas1 == null ? "" : asiakas1.Sukunimi) + "\r\n";
                        // Service ids 0 and -1 produce no service line.
                        if (servu.Palvelu_id != 0 && servu.Palvelu_id != -1) {
                            matka = matka + "Palvelu: " + servu.Nimi + "\r\n";
                        }
                        matka = matka + "Palvelun lisätiedot: " + tama.Teksti1 + "\r\n" + "Varauksen lisätiedot: " + tama.Teksti2;
                        // tooltip_lisat holds the status lines ("\r\n* ...") written by
                        // ApplyCellColors during the last colouring pass.
                        matka = matka + tama.tooltip_lisat;

                        // Poistettu 1 and 2 each add their own translated note; other values add
                        // nothing.
                        if (asiakas1 != null) {
                            if (asiakas1.Poistettu == 1) {
                                matka = matka + "\r\n* " + Translator.Translate("Varausnakyma", "tooltip_asiakas_poistettu_1");
                            } else if (asiakas1.Poistettu == 2) {
                                matka = matka + "\r\n* " + Translator.Translate("Varausnakyma", "tooltip_asiakas_poistettu_2");
                            }
                        }
                        // Toistuva_id 0 or -1 means the booking is not part of a series; any other
                        // id adds the recurring-booking note.
                        if (tama.Toistuva_id != 0 && tama.Toistuva_id != -1) {
                            matka = matka + "\r\n* " + Translator.Translate("Varausnakyma", "tooltip_toistuva_varaus");
                        }
                    }
                }

                // Hiding first makes the new text take effect while the mouse moves from cell to
                // cell.
                toolTip1.Hide(dataGridView_Varaukset);
                toolTip1.SetToolTip(dataGridView_Varaukset, matka);
            }
        } catch (Exception) {
        }
    }

    /// <summary>
    /// Double-click opens an existing customer booking for editing. On a free cell, if the setting
    /// allows it, the handler checks rights, absence, opening hours and blocked hours, then opens a
    /// new booking form for the clicked slot.
    /// </summary>
    private void DataGridView_VarauksetCellDoubleClick(object sender, System.Windows.Forms.DataGridViewCellEventArgs e) {
        // Tupla klikki avaa varausikkunan
        if (e.ColumnIndex == -1 || e.RowIndex == -1) return; // Klikattu ylätunnistetta [otsikkoa]
        valitseKaikkiCellit(e);
        if (dataGridView_Varaukset.Rows[e.RowIndex].Cells[e.ColumnIndex].Value != DBNull.Value) {
            // Klikattu valmista aikaa, ja tarkistetaa onko aikavaraus
            if ((dataGridView_Varaukset.Rows[e.RowIndex].Cells[e.ColumnIndex].Value as Varaus).Tauko != 0) return;
            // Ajanvarauksen muokkaus
            ReservationForm varauksenMuokkaus = new ReservationForm();
            // The form is shown as an MDI child of the main form.
            varauksenMuokkaus.MdiParent = (Form)ServiceFactory.GetMainForm();
            varauksenMuokkaus.alustaVanha(dataGridView_Varaukset.Rows[e.RowIndex].Cells[e.ColumnIndex].Value as Varaus);
        } else {
            // With this setting off, double-clicking a free cell does nothing.
            if (Settings.Salli_ajanvaraus_kaksoisklikkauksella) {
                // Employee id is read from the selected cell rather than from e. It comes from the
                // Tekijat grid by row in landscape and by column in portrait, or from the combo
                // box in week view.
                int nykyinen_tyopiste_id = -1;
                if (!Settings.WeekView) {
                    if (Settings.LandscapeView) {
                        nykyinen_tyopiste_id = ((Tyontekija)dataGridView_Tekijat["nimi", dataGridView_Varaukset.SelectedCells[0].RowIndex].Value).Tyontekija_id;
                    } else {
                        nykyinen_tyopiste_id = ((Tyontekija)dataGridView_Tekijat[dataGridView_Varaukset.SelectedCells[0].ColumnIndex, 0].Value).Tyontekija_id;
                    }
                } else {
                    nykyinen_tyopiste_id = (comboBox_Asiakaspalvelija.SelectedItem as Tyontekija).Tyontekija_id;
                }

                // A result of 0 from the rights check means no changes are allowed for this
                // employee.
                if (Kayttooikeudet.AjanvarauksenMuutokset(nykyinen_tyopiste_id) == 0) return;

                // Parsed as (landscape and the row's poissaolo flag) or (portrait and the flag in
                // row 1 of tekijattaulu for that column). Either way, a flagged employee takes no
                // new bookings.
                if (Settings.LandscapeView && (bool)tekijattaulu.Rows[e.RowIndex]["poissaolo"] || !Settings.LandscapeView && (bool)tekijattaulu.Rows[1][e.ColumnIndex]) return;
                // Toimipiste kiinni> ei sallita varausten tekemistä
                if (Settings.WeekView) {
                    if (Settings.LandscapeView) {
                        if (!ToimipisteAuki(e.RowIndex, e.ColumnIndex)) return;
                    } else {
                        if (!ToimipisteAuki(e.ColumnIndex, e.RowIndex)) return;
                    }
                }

                // Same blocked-hours check that ApplyCellColors uses to colour staff-group cells.
                if (SoluEiVarattavissa(e.RowIndex, e.ColumnIndex))
                    return;

                string valittuAlkaa = "";
                string valittuLoppuu = "";

                DateTime paiva = dateTimePicker1.Value;
                // Drops the time of day so only the date goes to the new booking.
                paiva = paiva.Date; // Lisätään mahdollisten viikkonäkymäsiirtojen yli

                // Uusi varaus
                if (Settings.LandscapeView) {
                    valittuAlkaa = dataGridView_Varaukset.Columns[e.ColumnIndex].HeaderText;
                    // The booking normally spans two slots. It shrinks to one when the next slot
                    // is already booked, or when the clicked column is second to last, since
                    // column +2 would not exist. Example with headers 09:00, 09:15, 09:30:
                    // clicking 09:00 with 09:15 free gives 09:00–09:30.
                    if (e.ColumnIndex == dataGridView_Varaukset.Columns.Count - 2 || dataGridView_Varaukset.Rows[e.RowIndex].Cells[e.ColumnIndex + 1].Value != DBNull.Value) {
                        valittuLoppuu = dataGridView_Varaukset.Columns[e.ColumnIndex + 1].HeaderText;
                    } else {
                        valittuLoppuu = dataGridView_Varaukset.Columns[e.ColumnIndex + 2].HeaderText;
                    }
                    // Steps back to Monday and adds the row index. Example: picker on Wednesday
                    // and row 4 gives Friday of that week.
                    if (Settings.WeekView) { // Viikkonäkymän päivän muutos, kun se muuttuu vaihtuvaleveys hommassa
                        while (paiva.DayOfWeek != DayOfWeek.Monday) paiva = paiva.AddDays(-1);
                        paiva = paiva.AddDays(e.RowIndex);
                    }

                } else {
                    valittuAlkaa = dataGridView_Varaukset.Rows[e.RowIndex].HeaderCell.Value.ToString();
                    // Portrait version of the same rule, with rows as slots and the column giving
                    // the weekday.
                    if (e.RowIndex == dataGridView_Varaukset.Rows.Count - 2 || dataGridView_Varaukset.Rows[e.RowIndex + 1].Cells[e.ColumnIndex].Value != DBNull.Value) {
                        valittuLoppuu = dataGridView_Varaukset.Rows[e.RowIndex + 1].HeaderCell.Value.ToString();
                    } else {
                        valittuLoppuu = dataGridView_Varaukset.Rows[e.RowIndex + 2].HeaderCell.Value.ToString();
                    }
                    if (Settings.WeekView) { // Viikkonäkymän päivän muutos, kun se muuttuu vaihtuvaleveys hommassa
                        while (paiva.DayOfWeek != DayOfWeek.Monday) paiva = paiva.AddDays(-1);
                        paiva = paiva.AddDays(e.ColumnIndex);
                    }
                }

                ReservationForm varauksenMuokkaus = new ReservationForm();
                varauksenMuokkaus.MdiParent = (Form)ServiceFactory.GetMainForm();

                // Start and end go to the form as header text; the date, employee id and
                // toimipiste go separately.
                varauksenMuokkaus.alustaUusi(valittuAlkaa, valittuLoppuu, paiva, nykyinen_tyopiste_id, toimipiste);
            }
        }
    }

    #region "Leikepöytä"
    /// <summary>
    /// Staattisena propertynä määritetty Varaus-olio, jolla säilytetään leikattua Varausta
    /// </summary>
    public static Varaus CutReservation {
        // Static, so the cut booking is shared by every ReservationView instance.
        get { return leikattu; }
        set { leikattu = value; }
    }
    /// <summary>
    /// Staattisena propertynä määritetty Leikepoyta-olio, jolla säilytetään kopioitua Varauspäivää
    /// </summary>
    public static LeikePoyta Leikepoyta {
        // Static copy buffer for a copied booking day, shared across instances like
        // CutReservation.
        get { return leikepoyta; }
        set { leikepoyta = value; }
    }
    #endregion

    private void Timer1Tick(object sender, EventArgs e) {
        // While AjastettuVarausIkkunaAuki returns true, the tick does nothing.
        if (LicenseChecker2.AjastettuVarausIkkunaAuki()) return;
        // Auto-scroll runs on every tick only while the checkbox is checked.
        if (check_automaattivieritys.Checked) {
            ScrollToTime(DateTime.Now);
        }
    }

    private void Check_automaattivieritysCheckStateChanged(object sender, EventArgs e) {
        // Scrolls at once when the box is ticked, so the view does not wait for the next tick.
        if (check_automaattivieritys.Checked) {
            ScrollToTime(DateTime.Now);
        }
    }

    /// <summary>
    /// Älykas pikavaraukset alkaa appendata merkkejä varausnimeen
    /// </summary>
    private void nayta_pikavaraus_valikko(object sender, KeyEventArgs e) {
        // Älykäs pikavaraus
        if (e.KeyCode == Keys.Left || e.KeyCode == Keys.Up || e.KeyCode == Keys.Right || e.KeyCode == Keys.Down) return; // Ei nuolinäppäimiä
        // Only Modifiers exactly equal to Control or exactly equal to Alt end the handler here;
        // other modifier values continue.
        if (e.Modifiers == (Keys.Control) || e.Modifiers == (Keys.Alt)) return; // Ei kontrolli, alt tai yhdistelmänäppäimet

        if (Settings.QuickBooking) {
            // KeyData's enum text: plain A gives "A", digit 5 gives "D5", and Shift+A gives "A,
            // Shift". Only one-character results are typed into the box below.
            string bSstr = e.KeyData.ToString();
            // The selection must pass tarkistaVaraaValittuihin(true) before the menu is shown.
            if (!tarkistaVaraaValittuihin(true)) return;
            int nykyinen_tyopiste_id = -1;
            if (!Settings.WeekView) {
                if (Settings.LandscapeView) {
                    nykyinen_tyopiste_id = ((Tyontekija)dataGridView_Tekijat["nimi", dataGridView_Varaukset.SelectedCells[0].RowIndex].Value).Tyontekija_id;
                } else {
                    nykyinen_tyopiste_id = ((Tyontekija)dataGridView_Tekijat[dataGridView_Varaukset.SelectedCells[0].ColumnIndex, 0].Value).Tyontekija_id;
                }
            } else {
                nykyinen_tyopiste_id = (comboBox_Asiakaspalvelija.SelectedItem as Tyontekija).Tyontekija_id;
            }

            // A result of 0 from the rights check stops the quick booking before the menu opens.
            if (Kayttooikeudet.AjanvarauksenMuutokset(nykyinen_tyopiste_id) == 0) return;

            System.Drawing.Point point = Cursor.Position;

            if (bSstr != "") {
                // The menu opens at the mouse pointer, not at the selected cell.
                pikaVarausValikko.Show(point.X, point.Y);
                pikaVaraus.Focus();
                // Text longer than one character is cleared, so a new keystroke starts a fresh
                // entry. Example: the key F5 still opens the menu but adds nothing, since "F5" has
                // two characters.
                if (pikaVaraus.Text.Length > 1) pikaVaraus.Text = "";
                if (bSstr.ToString().Length == 1) {
                    pikaVaraus.AppendText(bSstr);
                }
            }
        }
    }

    /// <summary>
    /// Creates a quick booking from the text typed in pikaVaraus. The time span comes from the
    /// selected cells, and the employee comes from the Tekijat grid or the combo box. The result
    /// goes to AppContext.Instance.pikavaraukset.
    /// </summary>
    private void VaraaPikavarausToolStripMenuItemClick(object sender, EventArgs e) {
        Varaus pvaraus = new Varaus();
        // Pikavaraus
        // Splitataan syöttö välien ja pilkkujen [Vapaat pois] mukaan
        string asiakasnimi1 = "";
        string asiakasnimi2 = "";
        string vapaa = "";
        char[] erottimet = { ' ', ',' };
        // At most three parts: the first two words are the customer names, and the rest stays
        // whole as free text. Example: "abc def ghi jkl" gives "abc", "def" and "ghi jkl". Empty
        // entries are not removed, so "abc, def" gives "abc", "" and "def".
        string[] sanat = pikaVaraus.Text.Split(erottimet, 3);
        asiakasnimi1 = sanat[0];
        if (sanat.Length >= 2) asiakasnimi2 = sanat[1];
        if (sanat.Length >= 3) vapaa = sanat[2];
        // Sentinels for the smallest and largest selected index; any real index replaces them on
        // the first cell.
        int alku = 1000000;
        int loppu = -2;
        string pakapit = "";
        string etupaat = "";

        pvaraus.Tyontekija_id = -1;
        if (Settings.LandscapeView) {
            if (!Settings.WeekView) {
                pvaraus.Tyontekija_id = ((Tyontekija)dataGridView_Tekijat["nimi", dataGridView_Varaukset.SelectedCells[0].RowIndex].Value).Tyontekija_id;
            } else {
                pvaraus.Tyontekija_id = (comboBox_Asiakaspalvelija.SelectedItem as Tyontekija).Tyontekija_id;
            }
            // Start time is the header of the lowest selected column, and end time is the header
            // of the column after the highest one. Example: columns 4–6 selected gives start from
            // column 4 and end from column 7.
            foreach (DataGridViewCell c0 in dataGridView_Varaukset.SelectedCells) {
                if (c0.ColumnIndex < alku) { // Jos on useampi otettu [[ctrl]] niin merkitään asiakasvari varaukselle alkaen alkuperäisestä
                    alku = c0.ColumnIndex;
                    pakapit = dataGridView_Varaukset.Columns[alku].HeaderText;
                }
                if (c0.ColumnIndex > loppu) {
                    loppu = c0.ColumnIndex;
                    etupaat = dataGridView_Varaukset.Columns[loppu + 1].HeaderText;
                }
            }
        } else {
            if (!Settings.WeekView) {
                pvaraus.Tyontekija_id = ((Tyontekija)dataGridView_Tekijat[dataGridView_Varaukset.SelectedCells[0].ColumnIndex, 0].Value).Tyontekija_id;
            } else {
                pvaraus.Tyontekija_id = (comboBox_Asiakaspalvelija.SelectedItem as Tyontekija).Tyontekija_id;
            }
            // Portrait version: the same minimum and maximum over row indexes, using row header
            // text.
            foreach (DataGridViewCell c0 in dataGridView_Varaukset.SelectedCells) {
                if (c0.RowIndex < alku) { // Jos on useampi otettu [[ctrl]] niin merkitään asiakasvari varaukselle alkaen alkuperäisestä
                    alku = c0.RowIndex;
                    pakapit = dataGridView_Varaukset.Rows[alku].HeaderCell.Value.ToString();
                }
                if (c0.RowIndex > loppu) {
                    loppu = c0.RowIndex;
                    etupaat = dataGridView_Varaukset.Rows[loppu + 1].HeaderCell.Value.ToString();
                }
            }
        }
        DateTime paiva = dateTimePicker1.Value;
        paiva = paiva.Date;
        DateTime paiva2 = dateTimePicker1.Value;
        paiva2 = paiva2.Date;

        // Headers are read as hh:mm; characters 0–1 are the hour and characters 3–4 the minute.
        // Example: "09:30" gives 9 and 30.
        int tunnit = Convert.ToInt32(pakapit.Substring(0, 2));
        int minuutit = Convert.ToInt32(pakapit.Substring(3, 2));
        paiva = new DateTime(paiva.Year, paiva.Month, paiva.Day, tunnit, minuutit, 0);
        tunnit = Convert.ToInt32(etupaat.Substring(0, 2));
        minuutit = Convert.ToInt32(etupaat.Substring(3, 2));
        // An end header of 24:00 becomes 00:00 on the following day, because DateTime cannot take
        // hour 24.
        if (tunnit == 24) {
            paiva2 = paiva2.AddDays(1);
            tunnit = 0;
            minuutit = 0;
        }
        paiva2 = new DateTime(paiva2.Year, paiva2.Month, paiva2.Day, tunnit, minuutit, 0);
        // In week view the date comes from the day column or row of the first selected cell,
        // measured from that week's Monday. If the end had moved past midnight, one day is added
        // back after the shift.
        if (Settings.WeekView) { // Viikkonäkymän päivän muutos, kun se muuttuu vaihtuvaleveys hommassa
            bool yhdenPäivänVaraus = false;
            // True when the 24:00 rule moved the end to the next day. Example: 22:00–24:00 on a
            // Tuesday gives start Tuesday 22:00 and end Wednesday 00:00.
            if (paiva.Day != paiva2.Day) yhdenPäivänVaraus = true;

            while (paiva.DayOfWeek != DayOfWeek.Monday) paiva = paiva.AddDays(-1);

            while (paiva2.DayOfWeek != DayOfWeek.Monday) paiva2 = paiva2.AddDays(-1);

            if (Settings.LandscapeView) {
                // Uses SelectedCells[0] for the weekday, not the cell that set the start time.
                paiva = paiva.AddDays(dataGridView_Varaukset.SelectedCells[0].RowIndex);
                paiva2 = paiva2.AddDays(dataGridView_Varaukset.SelectedCells[0].RowIndex);
            } else {
                paiva = paiva.AddDays(dataGridView_Varaukset.SelectedCells[0].ColumnIndex);
                paiva2 = paiva2.AddDays(dataGridView_Varaukset.SelectedCells[0].ColumnIndex);
            }
            if (yhdenPäivänVaraus) paiva2 = paiva2.AddDays(1);
        }

        pvaraus.Aika_alkaa = paiva;
        pvaraus.Aika_paattyy = paiva2;
        pvaraus.Toimipiste_id = toimipiste;

        pvaraus.Luku1 = 0;
        pvaraus.Asiakas_id = 0;

        // Index 0 of pikavarausPalvelut counts as no service; then the free text goes to Teksti1
        // instead. When a service is chosen, the free text is not stored.
        if (Settings.Palvelut_pikavarauksessa && pikavarausPalvelut.SelectedIndex > 0) {
            pvaraus.Palvelu_id = (pikavarausPalvelut.SelectedItem as Palvelu).Palvelu_id;
        } else {
            pvaraus.Teksti1 = vapaa;
        }
        // Index 0 passes false as the last argument and any other index passes true. Nothing is
        // saved when AppContext.Instance is null.
        if (boxi_liitetaanko_korttiin.SelectedIndex == 0) {
            if (AppContext.Instance != null) AppContext.Instance.pikavaraukset(pvaraus, asiakasnimi1, asiakasnimi2, false);
        } else {
            if (AppContext.Instance != null) AppContext.Instance.pikavaraukset(pvaraus, asiakasnimi1, asiakasnimi2, true);
        }
    }

    private void DataGridView_VarauksetCellFormatting(object sender, System.Windows.Forms.DataGridViewCellFormattingEventArgs e) {
    }

    /// <summary>
    /// Recolours every booked cell and rebuilds each booking's LisaVarit and tooltip_lisat from
    /// scratch. The first rule that matches sets the cell colours. Among ordinary bookings, the
    /// first status found sets the style, and each later status is added to LisaVarit instead.
    /// </summary>
    public void ApplyCellColors() {
        for (int i = 0; i < dataGridView_Varaukset.Rows.Count; i++) {
            for (int j = 0; j < dataGridView_Varaukset.Rows[i].Cells.Count; j++) {
                DataGridViewCell solu = dataGridView_Varaukset.Rows[i].Cells[j];
                if (solu.Value != null
                    && solu.Value != DBNull.Value
                ) {
                    Varaus varaus = (Varaus)solu.Value;
                    // Cleared on every pass so repeated calls do not pile up extra colours or
                    // tooltip lines.
                    varaus.LisaVarit.Clear();
                    varaus.tooltip_lisat = "";
                    bool ruutu_purippa = false;
                    bool toimipiste_auki = true;
                    bool toimipisteen_sisaisia_tunteja_suljettu = false;

                    if (Settings.LandscapeView) { // Henkilöt vaihtuu rivit ovat kellonaikoja
                        try {
                            // The absence flag is cell 1 of the employee's row in landscape and
                            // row 1 of the column in portrait. A null or non-bool value throws, is
                            // ignored and counts as not absent.
                            if ((bool)dataGridView_Tekijat.Rows[i].Cells[1].Value) ruutu_purippa = true;
                        } catch (Exception) {
                        }
                        if (Settings.WeekView) toimipiste_auki = ToimipisteAuki(i, j);
                    } else { // Vinkuin vaihtuu selitykset tekijöiden mukaan
                        try {
                            if ((bool)dataGridView_Tekijat.Rows[1].Cells[j].Value) ruutu_purippa = true;
                        } catch (Exception) {
                        }
                        if (Settings.WeekView) toimipiste_auki = ToimipisteAuki(j, i);
                    }
                    toimipisteen_sisaisia_tunteja_suljettu = SoluEiVarattavissa(i, j);
                    Asiakas asiakas = varaus.asiakas;
                    // Priority: closed day (week view only, background only), blocked staff-group
                    // hours, absence, deleted customer, deleted booking, then break types 1–4.
                    // After those come ordinary booking statuses.
                    if (Settings.WeekView && !toimipiste_auki) { //Toimipiste kiinni [Värien merkinn]
                        solu.Style.BackColor = Settings.BackColorClosed;
                    } else if (toimipisteen_sisaisia_tunteja_suljettu) {
                        solu.Style.BackColor = Settings.BackColorStaffGroup;
                        solu.Style.ForeColor = Settings.TextStaffGroup;
                    } else if (ruutu_purippa) { // Henkilön merkinnällä => [VAIN lomaa tulevat ruudut suljetaan]
                        solu.Style.BackColor = Settings.BackColorAbsence;
                        solu.Style.ForeColor = Settings.TextAbsence;
                    } else if (asiakas != null && asiakas.Poistettu == 1) { // Asiakas poistettu => Suljetaan ruudut
                        solu.Style.BackColor = Settings.BookingBackColor;
                        solu.Style.ForeColor = Color.Red;
                    } else if (varaus.Poistettu == 1) { // Varaus poistettu
                        solu.Style.BackColor = Settings.BookingBackColor;
                        solu.Style.ForeColor = Color.Red;
                    } else if (varaus.Tauko == 1) { // Taukojen värit, kun ei muuta
                        solu.Style.BackColor = Settings.BackColorLunchBreak;
                        solu.Style.ForeColor = Settings.TextLunchBreak;
                    } else if (varaus.Tauko == 2) {
                        solu.Style.BackColor = Settings.BackColorBreak;
                        solu.Style.ForeColor = Settings.TextBreak;
                    } else if (varaus.Tauko == 3) {
                        solu.Style.BackColor = Settings.BackColorEditable1;
                        solu.Style.ForeColor = Settings.TextEditable1;
                    } else if (varaus.Tauko == 4) {
                        solu.Style.BackColor = Settings.BackColorEditable2;
                        solu.Style.ForeColor = Settings.TextEditable2;
                    } else { // Täytetään muut värit, kun taukoja ei ole, taulan värit
                        // Becomes true once a status has set the cell style; every later status
                        // then only adds its colour to LisaVarit. Example: a not-arrived web
                        // booking gets the not-arrived colours, WebBookingBackColor in LisaVarit,
                        // and two tooltip lines.
                        bool ei_valittu_vielä = false;

                        if (varaus.Eisaapunut == 1) {
                            solu.Style.BackColor = Settings.BackColorNotArrived;
                            solu.Style.ForeColor = Settings.TextNotArrived;
                            ei_valittu_vielä = true;

                            varaus.tooltip_lisat = varaus.tooltip_lisat + "\r\n* " + Translator.Translate("Varausnakyma", "tooltip_asiakas_ei_saapunut");
                        }
                        // Poistettu 2 is treated here as a web booking, not as a deletion.
                        if (varaus.Poistettu == 2) { // Nettivaraus
                            if (ei_valittu_vielä) {
                                varaus.LisaVarit.Add(Settings.WebBookingBackColor);
                            } else {
                                solu.Style.BackColor = Settings.WebBookingBackColor;
                                solu.Style.ForeColor = Settings.TextWebBooking;
                                ei_valittu_vielä = true;
                            }

                            varaus.tooltip_lisat = varaus.tooltip_lisat + "\r\n* " + Translator.Translate("Varausnakyma", "tooltip_nettivaraus");
                        }
                        // The indexes 0, 1 and 2 of VapaaValintainen line up with the vapaa1,
                        // vapaa2 and vapaa3 colours and labels.
                        if (varaus.VapaaValintainen(0)) {
                            if (ei_valittu_vielä) {
                                varaus.LisaVarit.Add(Settings.Tausta_vapaa1);
                            } else {
                                solu.Style.BackColor = Settings.Tausta_vapaa1;
                                solu.Style.ForeColor = Settings.Teksti_vapaa1;
                                ei_valittu_vielä = true;
                            }

                            varaus.tooltip_lisat = varaus.tooltip_lisat + "\r\n* " + Settings.Vapaa1_on;
                        }
                        if (varaus.VapaaValintainen(1)) {
                            if (ei_valittu_vielä) {
                                varaus.LisaVarit.Add(Settings.Tausta_vapaa2);
                            } else {
                                solu.Style.BackColor = Settings.Tausta_vapaa2;
                                solu.Style.ForeColor = Settings.Teksti_vapaa2;
                                ei_valittu_vielä = true;
                            }
                            varaus.tooltip_lisat = varaus.tooltip_lisat + "\r\n* " + Settings.Vapaa2_on;
                        }
                        if (varaus.VapaaValintainen(2)) {
                            if (ei_valittu_vielä) {
                                varaus.LisaVarit.Add(Settings.Tausta_vapaa3);
                            } else {
                                solu.Style.BackColor = Settings.Tausta_vapaa3;
                                solu.Style.ForeColor = Settings.Teksti_vapaa3;
                                ei_valittu_vielä = true;
                            }
                            varaus.tooltip_lisat = varaus.tooltip_lisat + "\r\n* " + Settings.Vapaa3_on;
                        }
                        // Only the first invoice record with a matching Varaus_id counts. Maksettu
                        // 1 or more marks the booking paid, and anything lower marks it invoiced.
                        foreach (LaskutettuVaraus lvaraus in laskutetut) {
                            if (varaus.Varaus_id == lvaraus.Varaus_id) {
                                if (lvaraus.Maksettu >= 1) {
                                    if (ei_valittu_vielä) {
                                        varaus.LisaVarit.Add(Settings.BackColorPaid);
                                    } else {
                                        solu.Style.BackColor = Settings.BackColorPaid;
                                        solu.Style.ForeColor = Settings.TextPaid;
                                        ei_valittu_vielä = true;
                                    }

                                    varaus.tooltip_lisat = varaus.tooltip_lisat + "\r\n* " + Translator.Translate("Varausnakyma", "tooltip_maksettu");
                                    break;
                                } else {
                                    if (ei_valittu_vielä) {
                                        varaus.LisaVarit.Add(Settings.BackColorInvoice);
                                    } else {
                                        solu.Style.BackColor = Settings.BackColorInvoice;
                                        solu.Style.ForeColor = Settings.TextInvoice;
                                        ei_valittu_vielä = true;
                                    }

                                    varaus.tooltip_lisat = varaus.tooltip_lisat + "\r\n* " + Translator.Translate("Varausnakyma", "tooltip_laskutettu");
                                    break;
                                }
                            }
                        }
                        // A match in kayntivaraukset adds the visit colour and note; the loop
                        // stops at the first match.
                        foreach (LaskutettuVaraus kvaraus in kayntivaraukset) {
                            if (varaus.Varaus_id == kvaraus.Varaus_id) {
                                if (ei_valittu_vielä) {
                                    varaus.LisaVarit.Add(Settings.BackColorVisit);
                                } else {
                                    solu.Style.BackColor = Settings.BackColorVisit;
                                    solu.Style.ForeColor = Settings.TextVisit;
                                    ei_valittu_vielä = true;
                                }
                                varaus.tooltip_lisat = varaus.tooltip_lisat + "\r\n* " + Translator.Translate("Varausnakyma", "tooltip_varaus_kaynti");
                                break;
                            }
                        }

                        // A booking with no status at all gets the plain booking colours.
                        if (!ei_valittu_vielä) { // Jos ruutua ei ole väritetty, käytetään tavallisen varauksen värejä
                            solu.Style.BackColor = Settings.BookingBackColor;
                            solu.Style.ForeColor = Settings.TextBooking;
                        }
                    }
                }
            }
        }
    }

    /// <summary>
    /// Marks only the first selected cell's booking as not arrived. It saves the booking through
    /// the repository, then reports it with NotifyReservationSaved. A free cell is skipped.
    /// </summary>
    private void MerkitseEiSaapuneeksiToolStripMenuItemClick(object sender, EventArgs e) {
        if (dataGridView_Varaukset.SelectedCells[0].Value != DBNull.Value) {
            Varaus varaus = dataGridView_Varaukset.SelectedCells[0].Value as Varaus;
            varaus.Eisaapunut = 1;
            ServiceFactory.GetReservationRepository().paivita(varaus);
            kontrolleri.NotifyReservationSaved(varaus);
        }
    }

    // Siirtää ajan näkyvistä kalenterissa nykyhetkeen
    private void Nappula_vaihda_nykyhetkeenClick(object sender, EventArgs e) {
        dateTimePicker1.Value = DateTime.Now;
        dataGridView_Varaukset.Focus();
    }

    /// <summary>
    /// Outside week view this moves one day forward. In week view it moves to the day after the
    /// date AnnaViikonLoppu returns for the current date.
    /// </summary>
    private void Nappula_eteenClick(object sender, EventArgs e) {
        if (!Settings.WeekView) {
            dateTimePicker1.Value = dateTimePicker1.Value.AddDays(1);
        } else {
            DateTime paiva = dateTimePicker1.Value;
            paiva = paiva.Date;
            paiva = AnnaViikonLoppu(paiva);
            paiva = paiva.AddDays(1);
            dateTimePicker1.Value = paiva;
            dataGridView_Varaukset.Focus();
        }
    }

    private void Nappula_taakseClick(object sender, EventArgs e) {
        if (!Settings.WeekView) {
            dateTimePicker1.Value = dateTimePicker1.Value.AddDays(-1);
        } else {
            DateTime paiva = dateTimePicker1.Value;
            paiva = paiva.Date;
            // Goes to the week start, steps one day back into the previous week, then takes that
            // week's start, which lands on the previous week's first day.
            paiva = GetWeekStart(paiva);
            paiva = paiva.AddDays(-1);
            paiva = GetWeekStart(paiva);
            dateTimePicker1.Value = paiva;
            dataGridView_Varaukset.Focus();
        }
    }

    /// <summary>
    /// Asiakaspalvelijan sarakkeita klikatessa scroll kohta muutetaan tai prosessoidaan
    /// </summary>
    private void DataGridView_TekijatCellDoubleClick(object sender, DataGridViewCellEventArgs e) {
        // Does nothing in week view.
        if (Settings.WeekView) return; // Ei haittaa viikkonäkymää
        if (e.ColumnIndex == -1 || e.RowIndex == -1) return; // Ei rivi tulisi klikattavaksi jos nimi, mutta varletys
        // Current hour and minute placed on 1 January of year 1 with seconds zero. The CompareTo
        // below orders it against the time parsed from each header.
        DateTime nykyinenhetki = new DateTime(1, 1, 1, DateTime.Now.Hour, DateTime.Now.Minute, 0);
        if (Settings.LandscapeView) {
            foreach (DataGridViewCell cell in dataGridView_Varaukset.Rows[e.RowIndex].Cells) {
                DateTime varauksenhetki = AppUtilities.ParseTime(dataGridView_Varaukset.Columns[cell.ColumnIndex].HeaderText);
                // Scrolls so the first booking at or after the current time, for the clicked
                // employee, becomes the first visible column. Free cells and breaks are skipped,
                // and if none match the scroll position stays. Example: at 10:05 with bookings at
                // 09:00 and 11:00, it scrolls to 11:00.
                if (nykyinenhetki.CompareTo(varauksenhetki) <= 0 && cell.Value != DBNull.Value && (cell.Value as Varaus).Tauko == 0) {
                    dataGridView_Varaukset.FirstDisplayedScrollingColumnIndex = cell.ColumnIndex;
                    break;
                }
            }
        } else {
            // Portrait version: walks the rows of the clicked column and sets the first displayed
            // row instead.
            foreach (DataGridViewRow rivi in dataGridView_Varaukset.Rows) {
                DataGridViewCell cell1 = rivi.Cells[e.ColumnIndex];
                DateTime varauksenhetki = AppUtilities.ParseTime(rivi.HeaderCell.Value.ToString());
                if (nykyinenhetki.CompareTo(varauksenhetki) <= 0 && cell1.Value != DBNull.Value && (cell1.Value as Varaus).Tauko == 0) {
                    dataGridView_Varaukset.FirstDisplayedScrollingRowIndex = cell1.RowIndex;
                    break;
                }
            }
        }
    }

    private void paivita_ennusteet(object sender, KeyPressEventArgs e) {
    }

}
