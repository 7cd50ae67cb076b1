/*
 * Drives the right-click booking menu over the reservation grid (dataGridView_Varaukset) and the
 * handlers behind its items. When the menu opens, VarausvalikkoOpening colours the items, disables
 * nearly all of them, and then re-enables only those that fit the current selection. It checks
 * three cases: free slots accepted by tarkistaVaraaValittuihin, an existing Varaus found by
 * tarkistaKuuluukoCellitVaraukseen, and shift-list items when quick shifts are licensed. The click
 * handlers read the selected cells to get slot header strings, a date and an employee id, then
 * open ReservationForm, delete through AppContext, or cut and paste through the shared leikattu
 * field. Settings.LandscapeView swaps the roles of rows and columns everywhere, and
 * Settings.WeekView takes the employee from comboBox_Asiakaspalvelija instead of
 * dataGridView_Tekijat. DataGridView_TekijatDataBindingComplete counts binding passes in
 * Alkulataus before it paints absences and colours the grid.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using log4net;
using asiakashallinta;

public partial class ReservationView : UserControl
{
    /// <summary>
    /// Handles the menu's Opening event and works in four stages: colours, a blanket disable,
    /// visibility defaults, then selective enabling. An early return at either
    /// AjanvarauksenMuutokset check keeps whatever was already enabled, such as Varausvalikko_avaa
    /// and the shift items, and leaves everything else disabled.
    /// </summary>
    private void VarausvalikkoOpening(object sender, System.ComponentModel.CancelEventArgs e)
    {
        // Custom colours need both the license flag and the setting. The else branch writes system
        // colours back to each item, because colours set on an earlier opening stay on the item
        // objects.
        if (LicenseForm.AllowReportAccess && Settings.ColorBookingMenu)
        {
            Varausvalikko_varaa_valittuihin.BackColor = Settings.BookingBackColor;
            Varausvalikko_varaa_valittuihin.ForeColor = Settings.TextBooking;
            Varausvalikko_varaa_tauko.BackColor = Settings.BackColorBreak;
            Varausvalikko_varaa_tauko.ForeColor = Settings.TextBreak;
            varausvalikko_varaa_ruokatauko.BackColor = Settings.BackColorLunchBreak;
            varausvalikko_varaa_ruokatauko.ForeColor = Settings.TextLunchBreak;
            varaaValitulleToolStripMenuItem.BackColor = Settings.BookingBackColor;
            varaaValitulleToolStripMenuItem.ForeColor = Settings.TextBooking;
            valikko_muokattava1.BackColor = Settings.BackColorEditable1;
            valikko_muokattava1.ForeColor = Settings.TextEditable1;
            valikko_muokattava2.BackColor = Settings.BackColorEditable2;
            valikko_muokattava2.ForeColor = Settings.TextEditable2;
            varausvalikko_eisaapunut.BackColor = Settings.BackColorNotArrived;
            varausvalikko_eisaapunut.ForeColor = Settings.TextNotArrived;
            luoKayntiToolStripMenuItem.BackColor = Settings.BackColorVisit;
            luoKayntiToolStripMenuItem.ForeColor = Settings.TextVisit;
            laskutaVarausToolStripMenuItem.BackColor = Settings.BackColorInvoice;
            laskutaVarausToolStripMenuItem.ForeColor = Settings.TextInvoice;
            merkitseMaksetuksiToolStripMenuItem.BackColor = Settings.BackColorPaid;
            merkitseMaksetuksiToolStripMenuItem.ForeColor = Settings.TextPaid;
        }
        else
        {
            Varausvalikko_varaa_valittuihin.BackColor = SystemColors.Control;
            Varausvalikko_varaa_valittuihin.ForeColor = Color.Black;
            Varausvalikko_varaa_tauko.BackColor = SystemColors.Control;
            Varausvalikko_varaa_tauko.ForeColor = Color.Black;
            varausvalikko_varaa_ruokatauko.BackColor = SystemColors.Control;
            varausvalikko_varaa_ruokatauko.ForeColor = Color.Black;
            varaaValitulleToolStripMenuItem.BackColor = SystemColors.Control;
            varaaValitulleToolStripMenuItem.ForeColor = Color.Black;
            valikko_muokattava1.BackColor = SystemColors.Control;
            valikko_muokattava1.ForeColor = Color.Black;
            valikko_muokattava2.BackColor = SystemColors.Control;
            valikko_muokattava2.ForeColor = Color.Black;
            varausvalikko_eisaapunut.BackColor = SystemColors.Control;
            varausvalikko_eisaapunut.ForeColor = Color.Black;
            luoKayntiToolStripMenuItem.BackColor = SystemColors.Control;
            luoKayntiToolStripMenuItem.ForeColor = Color.Black;
            laskutaVarausToolStripMenuItem.BackColor = SystemColors.Control;
            laskutaVarausToolStripMenuItem.ForeColor = Color.Black;
            merkitseMaksetuksiToolStripMenuItem.BackColor = SystemColors.Control;
            merkitseMaksetuksiToolStripMenuItem.ForeColor = Color.Black;
        }
        // Blanket disable. Each later branch re-enables only what the selection allows, so an item
        // missing from this list would keep the state left by a previous opening or by
        // VarausvalikkoClosing.
        varaaValitulleToolStripMenuItem.Visible = false;
        Varausvalikko_varaa_valittuihin.Enabled = false;
        Varausvalikko_varaa_tauko.Enabled = false;
        varausvalikko_varaa_ruokatauko.Enabled = false;
        Varausvalikko_avaa.Enabled = false;
        Varausvalikko_poista.Enabled = false;
        Varausvalikko_leikkaa.Enabled = false;
        Varausvalikko_liimaa.Enabled = false;
        varausvalikko_eisaapunut.Enabled = false;
        varausvalikko_vahvistaNettivaraus.Enabled = false;
        luoKayntiToolStripMenuItem.Enabled = false;
        laskutaVarausToolStripMenuItem.Enabled = false;
        merkitseMaksetuksiToolStripMenuItem.Enabled = false;
        valikko_muokattava1.Enabled = false;
        valikko_muokattava2.Enabled = false;
        asetaTyovuoroToolStripMenuItem.Enabled = false;
        asetaRyhmaVuoroToolStripMenuItem.Enabled = false;
        asetaVaihtoehtoToolStripMenuItem.Enabled = false;
        asetaVehtoRyhmalleToolStripMenuItem.Enabled = false;
        kopioiVehtoTekijalleToolStripMenuItem.Enabled = false;
        kopioiVehtoRyhmalleToolStripMenuItem.Enabled = false;
        asetaTyovuoroYksinkToolStripMenuItem.Enabled = false;
        poistaRyhmanListatToolStripMenuItem.Enabled = false;
        poistaTekijanListatToolStripMenuItem.Enabled = false;
        vapaa1ToolStripMenuItem.Enabled = false;
        vapaa2ToolStripMenuItem.Enabled = false;
        vapaa3ToolStripMenuItem.Enabled = false;

        // Visibility goes back to true before the license and setting checks below hide items, so
        // a setting switched back on takes effect at the next opening.
        valikko_muokattava1.Visible = true;
        valikko_muokattava2.Visible = true;
        toolStripSeparator6.Visible = true;
        vapaa1ToolStripMenuItem.Visible = true;
        vapaa2ToolStripMenuItem.Visible = true;
        vapaa3ToolStripMenuItem.Visible = true;

        // The extra-info box is cleared and locked here. Only the existing-reservation branch with
        // AllowExtendedAccess unlocks it and enables saving.
        toolStripMenuItem_tallenna_lisat.Enabled = false;
        toolStripTextBox_varauksen_lisatiedot.ReadOnly = true;
        toolStripTextBox_varauksen_lisatiedot.Text = "";

        // Resets the label, because the booking branch below may replace it with one that includes
        // the selected customer's name.
        varaaValitulleToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "valikko_varaa_valitulle");

        if (!LicenseForm.AllowExtendedAccess || !Settings.ShowEditable1)
        {
            valikko_muokattava1.Visible = false;
        }
        if (!LicenseForm.AllowExtendedAccess || !Settings.ShowEditable2)
        {
            valikko_muokattava2.Visible = false;
        }
        // The separator is hidden only when both editable items are hidden or extended access is
        // missing. For example, with ShowEditable1 true and ShowEditable2 false, the separator
        // stays visible.
        if (!LicenseForm.AllowExtendedAccess || (!Settings.ShowEditable1 && !Settings.ShowEditable2))
        {
            toolStripSeparator6.Visible = false;
        }
        if (!LicenseForm.AllowExtendedAccess || !Settings.Vapaa1_kaytossa)
        {
            vapaa1ToolStripMenuItem.Visible = false;
        }
        if (!LicenseForm.AllowExtendedAccess || !Settings.Vapaa2_kaytossa)
        {
            vapaa2ToolStripMenuItem.Visible = false;
        }
        if (!LicenseForm.AllowExtendedAccess || !Settings.Vapaa3_kaytossa)
        {
            vapaa3ToolStripMenuItem.Visible = false;
        }


        // For a selected reservation, Varausvalikko_avaa and the Teksti2 text are set before any
        // permission check. A user whose AjanvarauksenMuutokset result is 0 can therefore still
        // open a non-break reservation and read its text.
        if (tarkistaKuuluukoCellitVaraukseen())
        {
            if (dataGridView_Varaukset.SelectedCells.Count != 0 && (dataGridView_Varaukset.SelectedCells[0].Value as Varaus).Tauko == 0) //taukoa ei voi avata
            {
                Varausvalikko_avaa.Enabled = true;

            }
            toolStripTextBox_varauksen_lisatiedot.Text = (dataGridView_Varaukset.SelectedCells[0].Value as Varaus).Teksti2;
        }


        // Shift-list items need feature access plus AllowQuickShifts, and then either AllowExtras
        // or security level 1 with Turv_tyovuorot. The two delete-list items are enabled before
        // voidaankoAsettaaTyovuorot is consulted.
        if (LicenseForm.AllowFeatureAccess && Settings.AllowQuickShifts)
        {
            if (ServiceFactory.AllowExtras || (Settings.SecurityLevel == 1 && Settings.Turv_tyovuorot))
            {

                poistaRyhmanListatToolStripMenuItem.Enabled = true;
                poistaTekijanListatToolStripMenuItem.Enabled = true;

                if (voidaankoAsettaaTyovuorot())
                {

                    asetaTyovuoroToolStripMenuItem.Enabled = true;
                    asetaTyovuoroYksinkToolStripMenuItem.Enabled = true;

                    //Tyontekija haetaan tyovuorojen asettamisen menuvaihtoehtoja varten
                    Tyontekija tyontekija = null;
                    if (Settings.WeekView)
                    {
                        tyontekija = comboBox_Asiakaspalvelija.SelectedItem as Tyontekija;
                    }
                    else if (dataGridView_Varaukset.SelectedCells.Count > 0)
                    {
                        // In landscape, a Tekijat row matches the Varaukset row and holds the
                        // employee in cell 0. In portrait, row 0 of the matching Tekijat column
                        // holds the employee.
                        if (Settings.LandscapeView)
                        {
                            tyontekija = dataGridView_Tekijat.Rows[dataGridView_Varaukset.SelectedCells[0].RowIndex].Cells[0].Value as Tyontekija;
                        }
                        else
                        {
                            tyontekija = dataGridView_Tekijat.Rows[0].Cells[dataGridView_Varaukset.SelectedCells[0].ColumnIndex].Value as Tyontekija;
                        }
                    }


                    //haetaan työryhmät
                    comboTyoryhmat.Items.Clear();
                    // The group combo is rebuilt from the local DAO on every opening, so groups
                    // changed elsewhere show up the next time the menu opens.
                    TyoryhmaLokaaliDAO ryhma_dao = new TyoryhmaLokaaliDAO();
                    List<Tyoryhma> listaryhmat_list = ryhma_dao.annaKaikki();
                    //poistetaan poistetut työryhmät
                    for (int i = 0; i < listaryhmat_list.Count; )
                    {
                        if (listaryhmat_list[i].Poistettu == 1)
                        {
                            listaryhmat_list.RemoveAt(i);
                        }
                        else
                        {
                            ++i;
                        }
                    }


                    AppUtilities.JarjestaTyoryhmat(listaryhmat_list);


                    foreach (Tyoryhma ryhma in listaryhmat_list)
                    {
                        comboTyoryhmat.Items.Add(ryhma);
                    }


                    // Stays null when there is no employee or no group matches their
                    // Tyovuororyhma_id. In that case the first group is selected, and null is what
                    // JarjestaTyovuorovaihtoehdot receives.
                    Tyoryhma listaryhma_nimi_listalta = null;
                    if (comboTyoryhmat.Items.Count > 0)
                    {
                        //loytyyko käyttäjän oma työryhmä tästä listasta
                        if (tyontekija != null)
                        {
                            for (int i = 0; i < comboTyoryhmat.Items.Count; ++i)
                            {
                                Tyoryhma ryhma_this = comboTyoryhmat.Items[i] as Tyoryhma;
                                if (ryhma_this.Ryhma_id == tyontekija.Tyovuororyhma_id)
                                {
                                    comboTyoryhmat.SelectedIndex = i;
                                    listaryhma_nimi_listalta = ryhma_this;
                                    break;
                                }
                            }

                        }

                        if (listaryhma_nimi_listalta == null)
                        {
                            comboTyoryhmat.SelectedIndex = 0;
                        }
                        // Enabled whenever at least one non-deleted group exists, because a group
                        // is always selected above in that case.
                        asetaRyhmaVuoroToolStripMenuItem.Enabled = true;
                    }

                    //haetaan vaihtoehdot
                    combo_vaihtoehto.Items.Clear();
                    // Shift options and shift lists are loaded separately and filtered for
                    // Poistettu == 1 the same way as the groups.
                    TyovuorovaihtoehtoLokaaliDAO vaihto_dao = new TyovuorovaihtoehtoLokaaliDAO();
                    var listavaihtoehdot_list = vaihto_dao.annaKaikki();

                    TyovuorolistaLokaaliDAO tyovuorolista_dao = new TyovuorolistaLokaaliDAO();
                    var listalistat_list = tyovuorolista_dao.annaKaikki();

                    //poistetaan poistetut
                    for (int i = 0; i < listavaihtoehdot_list.Count; )
                    {
                        if (listavaihtoehdot_list[i].Poistettu == 1)
                        {
                            listavaihtoehdot_list.RemoveAt(i);
                        }
                        else
                        {
                            ++i;
                        }
                    }

                    for (int i = 0; i < listalistat_list.Count; )
                    {
                        if (listalistat_list[i].Poistettu == 1)
                        {
                            listalistat_list.RemoveAt(i);
                        }
                        else
                        {
                            ++i;
                        }
                    }

                    // Sorts the lists ascending by Tyovuoro_id. For example, ids 7 and 3 compare
                    // as positive, so 3 comes first.
                    listalistat_list.Sort(delegate(Tyovuorolista t1, Tyovuorolista t2)
                        {
                            return t1.Tyovuoro_id.CompareTo(t2.Tyovuoro_id);
                        }
                    );


                    // Receives the filtered options and lists, the matched group (possibly null)
                    // and the picker's date. Its result is filtered again on Poistettu == 0 before
                    // being shown.
                    List<Tyovuorovaihtoehto> vaihtoehdotlistalista = AppUtilities.JarjestaTyovuorovaihtoehdot(listavaihtoehdot_list, listalistat_list, listaryhma_nimi_listalta, dateTimePicker1.Value);
                    foreach (Tyovuorovaihtoehto vaih in vaihtoehdotlistalista)
                    {
                        if (vaih.Poistettu == 0)
                        {
                            combo_vaihtoehto.Items.Add(vaih);
                        }
                    }

                    // Option items need at least one option. The group variants also check
                    // SelectedIndex, which stays below zero when no groups were added above.
                    if (combo_vaihtoehto.Items.Count > 0)
                    {
                        combo_vaihtoehto.SelectedIndex = 0;
                        asetaVaihtoehtoToolStripMenuItem.Enabled = true;
                        kopioiVehtoTekijalleToolStripMenuItem.Enabled = true;
                        if (comboTyoryhmat.SelectedIndex >= 0)
                        {
                            asetaVehtoRyhmalleToolStripMenuItem.Enabled = true;
                            kopioiVehtoRyhmalleToolStripMenuItem.Enabled = true;
                        }

                    }




                }
            }


        }




        // Checks for a bookable selection of free slots. The else-if branch runs only when this
        // fails and the selection lies inside an existing reservation.
        if (tarkistaVaraaValittuihin(false))
        {
            // Resolved the same way as in varaaValittuihin. Each branch overwrites the -1.
            int varaajantunnus = -1;
            if (!Settings.WeekView)
            {
                if (Settings.LandscapeView)
                {
                    varaajantunnus = (dataGridView_Tekijat["nimi", dataGridView_Varaukset.SelectedCells[0].RowIndex].Value as Tyontekija).Tyontekija_id;
                }
                else
                {
                    varaajantunnus = (dataGridView_Tekijat[dataGridView_Varaukset.SelectedCells[0].ColumnIndex, 0].Value as Tyontekija).Tyontekija_id;
                }
            }
            else
            {
                varaajantunnus = (comboBox_Asiakaspalvelija.SelectedItem as Tyontekija).Tyontekija_id;
            }

            // A result of 0 for this employee ends the handler, leaving every booking item
            // disabled.
            if (Kayttooikeudet.AjanvarauksenMuutokset(varaajantunnus) == 0)
                return;

            Varausvalikko_varaa_tauko.Enabled = true;
            varausvalikko_varaa_ruokatauko.Enabled = true;
            valikko_muokattava1.Enabled = true;
            valikko_muokattava2.Enabled = true;
            // When CustomerForm has a selected customer, the label gets the first and last name
            // appended. The item becomes visible only if Translator.haeBooli returns true for the
            // same key.
            if (CustomerForm.ValittuAsiakas() != null)
            {
                varaaValitulleToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "valikko_varaa_valitulle_asiakas") + " " + CustomerForm.ValittuAsiakas().Etunimi + " " + CustomerForm.ValittuAsiakas().Sukunimi;
                if (Translator.haeBooli("Varausnakyma", "valikko_varaa_valitulle"))
                {
                    varaaValitulleToolStripMenuItem.Visible = true;
                }

            }

            // The stricter call with true gates the plain booking item. Paste also needs leikattu,
            // which a previous cut sets. Break, lunch and editable items only needed the false
            // check.
            if (tarkistaVaraaValittuihin(true))
            {
                Varausvalikko_varaa_valittuihin.Enabled = true;
                if (leikattu != null)
                {
                    Varausvalikko_liimaa.Enabled = true;
                }
            }
        }
        else if (tarkistaKuuluukoCellitVaraukseen()) //tarkistetaan että ollaan oikeasti klikattu cellissä johonkin varaukseen
        {
            // Stays 0 when the first selected cell holds DBNull. That 0 is what the permission
            // check then receives.
            int varattu = 0;
            if (dataGridView_Varaukset.SelectedCells.Count > 0 && dataGridView_Varaukset.SelectedCells[0].Value != DBNull.Value)
            {
                varattu = (dataGridView_Varaukset.SelectedCells[0].Value as Varaus).Tyontekija_id;
            }

            if (Kayttooikeudet.AjanvarauksenMuutokset(varattu) == 0)
                return;

            // Delete and cut are enabled for breaks too. Opening, marking, the vapaa toggles and
            // billing apply only to reservations whose Tauko is 0.
            Varausvalikko_poista.Enabled = true;
            Varausvalikko_leikkaa.Enabled = true;
            if (LicenseForm.AllowExtendedAccess)
            {
                toolStripTextBox_varauksen_lisatiedot.ReadOnly = false;
                toolStripMenuItem_tallenna_lisat.Enabled = true;
            }
            if (dataGridView_Varaukset.SelectedCells.Count != 0 && (dataGridView_Varaukset.SelectedCells[0].Value as Varaus).Tauko == 0) //taukoa ei voi avata
            {
                Varausvalikko_avaa.Enabled = true;
                // Offered only while Eisaapunut is 0, so an already-marked reservation cannot be
                // marked again from this menu.
                if (dataGridView_Varaukset.SelectedCells.Count != 0 && (dataGridView_Varaukset.SelectedCells[0].Value as Varaus).Eisaapunut == 0)
                {
                    varausvalikko_eisaapunut.Enabled = true;
                }

                if (LicenseForm.AllowExtendedAccess)
                {
                    vapaa1ToolStripMenuItem.Enabled = true;
                    vapaa2ToolStripMenuItem.Enabled = true;
                    vapaa3ToolStripMenuItem.Enabled = true;
                    // Each vapaa item acts as a toggle. If VapaaValintainen(n) is true for flag n
                    // (0 to 2), the label shows the Vapaa*_ei text; otherwise it shows Vapaa*_on.
                    if ((dataGridView_Varaukset.SelectedCells[0].Value as Varaus).VapaaValintainen(0))
                    {
                        vapaa1ToolStripMenuItem.Text = Settings.Vapaa1_ei;
                    }
                    else
                    {
                        vapaa1ToolStripMenuItem.Text = Settings.Vapaa1_on;
                    }
                    if ((dataGridView_Varaukset.SelectedCells[0].Value as Varaus).VapaaValintainen(1))
                    {
                        vapaa2ToolStripMenuItem.Text = Settings.Vapaa2_ei;
                    }
                    else
                    {
                        vapaa2ToolStripMenuItem.Text = Settings.Vapaa2_on;
                    }
                    if ((dataGridView_Varaukset.SelectedCells[0].Value as Varaus).VapaaValintainen(2))
                    {
                        vapaa3ToolStripMenuItem.Text = Settings.Vapaa3_ei;
                    }
                    else
                    {
                        vapaa3ToolStripMenuItem.Text = Settings.Vapaa3_on;
                    }
                }

                // Billing items start enabled with the default label. The scan below changes the
                // label or disables marking as paid based on existing invoices.
                Varaus varaus = dataGridView_Varaukset.SelectedCells[0].Value as Varaus;
                if (Kayttooikeudet.AsiakaskortistonMuutokset(0) > 0)
                {
                    luoKayntiToolStripMenuItem.Enabled = true;
                }
                laskutaVarausToolStripMenuItem.Enabled = true;
                merkitseMaksetuksiToolStripMenuItem.Enabled = true;
                laskutaVarausToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "valikko_laskuta_varaus");
                try
                {
                    LaskuLokaaliDAO lasku_dao = new LaskuLokaaliDAO();
                    BillingTransactionService2 tapahtuma_palvelu = new BillingTransactionService2();
                    MaksusuoritusLokaaliDAO maksu_dao = new MaksusuoritusLokaaliDAO();
                    // Each non-deleted transaction with a nonzero Lasku_id loads its invoice. Any
                    // non-deleted invoice switches the label to the show-invoice key. The first
                    // invoice that maksettuKokonaan reports as fully paid disables marking as paid
                    // and stops the loop.
                    List<Laskutapahtuma> tapahtumat = tapahtuma_palvelu.haeVarauksella(varaus.Varaus_id);
                    foreach (Laskutapahtuma tapahtuma in tapahtumat)
                    {
                        if (tapahtuma.Poistettu == 0 && tapahtuma.Lasku_id != 0)
                        {
                            Lasku lasku = lasku_dao.annaLasku(tapahtuma.Lasku_id);
                            if (lasku != null && lasku.Poistettu != 1)
                            {
                                laskutaVarausToolStripMenuItem.Text = Translator.Translate("Varausnakyma", "valikko_laskuta_varaus_nayta");
                                List<Maksusuoritus> maksut = maksu_dao.haeLaskulla(lasku.Lasku_id);
                                if (lasku.maksettuKokonaan(maksut, tapahtumat))
                                {
                                    merkitseMaksetuksiToolStripMenuItem.Enabled = false;
                                    break;
                                }
                            }
                        }
                    }
                }
                catch (Exception ex)
                {
                    // Logs the exception and shows it modally in Huomiolomake. The handler then
                    // continues, so items enabled before the try stay enabled.
                    log.Error(ex.ToString());
                    Huomiolomake huomio = new Huomiolomake(ex);
                    huomio.ShowDialog();
                }

            }


            // Outside the Tauko block, so a reservation with Poistettu == 2 gets the confirm item
            // whether or not it is a break.
            if (dataGridView_Varaukset.SelectedCells.Count != 0 && (dataGridView_Varaukset.SelectedCells[0].Value as Varaus).Poistettu == 2)
            {
                varausvalikko_vahvistaNettivaraus.Enabled = true;
            }
        }
    }

    /// <summary>
    /// Between openings these items are left enabled and the lunch item disabled.
    /// VarausvalikkoOpening resets all of them at the next opening anyway.
    /// </summary>
    private void VarausvalikkoClosing(object sender, ToolStripDropDownClosingEventArgs e)
    {
        Varausvalikko_varaa_valittuihin.Enabled = true;
        Varausvalikko_varaa_tauko.Enabled = true;
        Varausvalikko_avaa.Enabled = true;
        Varausvalikko_poista.Enabled = true;
        Varausvalikko_leikkaa.Enabled = true;
        Varausvalikko_liimaa.Enabled = true;
        varausvalikko_eisaapunut.Enabled = true;
        varausvalikko_varaa_ruokatauko.Enabled = false;
    }

    private void DataGridView_TekijatDataBindingComplete(object sender, DataGridViewBindingCompleteEventArgs e)
    {
        // Alkulataus is never reset in this handler. The return applies only while
        // dataGridView_Tekijat has no columns. For example, in landscape the third such pass
        // returns, and the fourth goes on to styling.
        ++Alkulataus;
        //kun paivitetty 4 kertaa vaakanakymassa ja 5 kertaa pystynakymassa
        // Mono binds the grid once per load, so a grid that already holds the employees is styled
        // without waiting for the passes.
        if (((Settings.LandscapeView && Alkulataus < 4) || (!Settings.LandscapeView && Alkulataus < 5)) && dataGridView_Tekijat.Columns.Count == 0) return;



        // In landscape, employees are rows: the "poissaolo" column is hidden and the last
        // Varaukset column is hidden. In portrait, Tekijat row 1 holds the absence flags and is
        // hidden, as is the last Varaukset row.
        if (Settings.LandscapeView)
        {
            dataGridView_Tekijat.Columns["poissaolo"].Visible = false;
            if (dataGridView_Varaukset.Columns.Count > 0)
            {
                dataGridView_Varaukset.Columns[dataGridView_Varaukset.Columns.Count - 1].Visible = false;
            }

            if (Settings.WeekView)
            {
                dataGridView_Tekijat.Columns[0].HeaderText = Translator.Translate("Yleiset", "viikonpaiva");
            }

        }
        else
        {
            dataGridView_Tekijat.Rows[1].Visible = false;
            if (dataGridView_Varaukset.Rows.Count > 0)
            {
                dataGridView_Varaukset.Rows[dataGridView_Varaukset.Rows.Count - 1].Visible = false;
            }
        }


        // In landscape, i walks tekijattaulu rows in step with Varaukset rows. In portrait, it
        // indexes the columns of tekijattaulu row 1. For example, if Rows[1][2] is true, Varaukset
        // column 2 gets BackColorAbsence.
        int i = -1;


        //värjää poissaolot
        if (Settings.LandscapeView)
        {
            foreach (DataRow item in tekijattaulu.Rows)
            {
                i = i + 1;
                if ((bool)item["poissaolo"])
                    dataGridView_Varaukset.Rows[i].DefaultCellStyle.BackColor = Settings.BackColorAbsence;
            }
        }
        else
        {
            for (i = 0; i < tekijattaulu.Columns.Count; ++i)
            {
                if ((bool)tekijattaulu.Rows[1][i])
                    dataGridView_Varaukset.Columns[i].DefaultCellStyle.BackColor = Settings.BackColorAbsence;
            }
        }


        // The handlers map cell indexes directly to employees, days and time slots. Sorting is
        // turned off on both grids so a header click cannot reorder that mapping.
        foreach (DataGridViewColumn column1 in dataGridView_Tekijat.Columns)
        {
            column1.SortMode = DataGridViewColumnSortMode.NotSortable;
        }
        foreach (DataGridViewColumn column2 in dataGridView_Varaukset.Columns)
        {
            column2.SortMode = DataGridViewColumnSortMode.NotSortable;
        }


        // Absence colours are written to the default row and column styles before these calls.
        // TarkistaAukiolot runs only in week view, and ApplyCellColors runs last.
        ColorReservationCells();


        if (Settings.WeekView)
        {
            TarkistaAukiolot();
        }
        TarkistaTunnit();

        ApplyCellColors();

    }

    private void Varausvalikko_varaa_valittuihinClick(object sender, EventArgs e)
    {
        varaaValittuihin(null);
    }

    /// <summary>
    /// ask is passed on to alustaUusi; the plain menu item passes null. Slots are columns in
    /// landscape and rows in portrait. time1 is the header of the first selected slot, and time2 is
    /// the header of the slot after the last one. For example, selecting portrait rows 3 to 5 gives
    /// varausOtsikko(3) and varausOtsikko(6).
    /// </summary>
    private void varaaValittuihin(Asiakas ask)
    {
        // These sentinels lie above and below any cell index, so the first cell enumerated always
        // sets both bounds and both headers.
        int ylin = 1000000;
        string time1 = "";
        int alin = -2;
        string time2 = "";

        // Outside week view the date is the picker's date. In week view, each cell rewinds the
        // date to the Monday of that week and adds the cell's day offset. The last enumerated cell
        // therefore decides the date: a Thursday picker with row 4 gives Friday.
        DateTime paivanmaara_maanantai = dateTimePicker1.Value.Date;
        foreach (DataGridViewCell cell in dataGridView_Varaukset.SelectedCells)
        {
            if (Settings.LandscapeView)
            {
                if (cell.ColumnIndex < ylin)
                {
                    ylin = cell.ColumnIndex;
                    time1 = varausOtsikko(ylin);
                }
                if (cell.ColumnIndex > alin)
                {
                    alin = cell.ColumnIndex;
                    time2 = varausOtsikko(alin + 1);
                }
                if (Settings.WeekView)
                {
                    while (paivanmaara_maanantai.DayOfWeek != System.DayOfWeek.Monday)
                    {
                        paivanmaara_maanantai = paivanmaara_maanantai.AddDays(-1);
                    }

                    paivanmaara_maanantai = paivanmaara_maanantai.AddDays(cell.RowIndex);
                }

            }
            else
            {
                if (cell.RowIndex < ylin)
                {
                    ylin = cell.RowIndex;
                    time1 = varausOtsikko(ylin);
                }
                if (cell.RowIndex > alin)
                {
                    alin = cell.RowIndex;
                    time2 = varausOtsikko(alin + 1);
                }

                if (Settings.WeekView)
                {
                    while (paivanmaara_maanantai.DayOfWeek != System.DayOfWeek.Monday)
                    {
                        paivanmaara_maanantai = paivanmaara_maanantai.AddDays(-1);
                    }

                    paivanmaara_maanantai = paivanmaara_maanantai.AddDays(cell.ColumnIndex);
                }

            }
        }
        // In landscape the id comes from the "nimi" cell of the selected row, and in portrait from
        // row 0 of the selected column. In week view the whole grid belongs to the employee chosen
        // in comboBox_Asiakaspalvelija.
        int varaaja = -1;
        if (!Settings.WeekView)
        {
            if (Settings.LandscapeView)
            {
                varaaja = (dataGridView_Tekijat["nimi", dataGridView_Varaukset.SelectedCells[0].RowIndex].Value as Tyontekija).Tyontekija_id;
            }
            else
            {
                varaaja = (dataGridView_Tekijat[dataGridView_Varaukset.SelectedCells[0].ColumnIndex, 0].Value as Tyontekija).Tyontekija_id;
            }
        }
        else
        {
            varaaja = (comboBox_Asiakaspalvelija.SelectedItem as Tyontekija).Tyontekija_id;
        }


        // The form is attached as an MDI child of the main form before alustaUusi receives the
        // times, date, employee, the toimipiste field and the customer.
        ReservationForm add = new ReservationForm();
        add.MdiParent = (Form)ServiceFactory.GetMainForm();
        add.alustaUusi(time1, time2, paivanmaara_maanantai, varaaja, toimipiste, ask);
    }

    private void Varausvalikko_poistaClick(object sender, EventArgs e)
    {
        // Deletion goes through AppContext.Instance. An empty cell, or no instance, does nothing.
        if (dataGridView_Varaukset.SelectedCells[0].Value != DBNull.Value && AppContext.Instance != null)
        {
            AppContext.Instance.poistaVaraus((dataGridView_Varaukset.SelectedCells[0].Value as Varaus));
        }
    }

    private void Varausvalikko_leikkaaClick(object sender, EventArgs e)
    {

        // Cut paints the selected cells as empty straight away and keeps the Varaus in leikattu,
        // which enables paste at the next menu opening. It also shows it in a LeikePoyta MDI
        // window kept in leikepoyta, then refreshes.
        if (dataGridView_Varaukset.SelectedCells[0].Value != DBNull.Value)
        {
            foreach (DataGridViewCell cell in dataGridView_Varaukset.SelectedCells)
            {
                cell.Style.BackColor = Settings.BackColorEmpty;
            }
            leikattu = dataGridView_Varaukset.SelectedCells[0].Value as Varaus;
            LeikePoyta forml = new LeikePoyta(leikattu);
            forml.MdiParent = (Form)MainForm.Instance;
            forml.Show();
            leikepoyta = forml;

            if (AppContext.Instance != null)
            {
                AppContext.Instance.Refresh(); //päivitetään ajanvaraukset
            }
        }



    }

    private void Varausvalikko_liimaaClick(object sender, EventArgs e)
    {
        // Paste works only after a cut. The picker value keeps its time of day, but later only its
        // weekday is used.
        if (leikattu == null)
            return;
        DateTime paivanmaara = dateTimePicker1.Value; //muutetaan paivamaara maanantaiksi
        int ylin = 1000000;
        foreach (DataGridViewCell cell in dataGridView_Varaukset.SelectedCells)
        {
            if (Settings.LandscapeView)
            {
                if (cell.ColumnIndex < ylin)
                {
                    ylin = cell.ColumnIndex;
                }
                if (Settings.WeekView)
                {
                    while (paivanmaara.DayOfWeek != System.DayOfWeek.Monday)
                    {
                        paivanmaara = paivanmaara.AddDays(-1);
                    }

                    paivanmaara = paivanmaara.AddDays(cell.RowIndex);
                }

            }
            else
            {
                if (cell.RowIndex < ylin)
                {
                    ylin = cell.RowIndex;
                }
                if (Settings.WeekView)
                {
                    while (paivanmaara.DayOfWeek != System.DayOfWeek.Monday)
                    {
                        paivanmaara = paivanmaara.AddDays(-1);
                    }

                    paivanmaara = paivanmaara.AddDays(cell.ColumnIndex);
                }

            }
        }

        // index selects the employee or day line: the row in landscape and the column in portrait.
        // ylin is the first slot along the other axis.
        int index = -1;


        if (Settings.LandscapeView)
        {
            index = dataGridView_Varaukset.SelectedCells[0].RowIndex;
        }
        else
        {
            index = dataGridView_Varaukset.SelectedCells[0].ColumnIndex;
        }

        TimeSpan pituus = BranchHours.GetSlotLength();
        // The number of grid slots the cut reservation needs at the current slot length. It is
        // used below for the space check and passed on to liitaVaraus.
        int paljon = leikattu.laskeSolujenMaara(pituus);

        // Refuses a span that reaches the grid's slot count. For example, with 40 landscape
        // columns, ylin 37 and paljon 3 give 40 ≥ 40, so the paste is refused. The last column is
        // the one the binding handler hides.
        if ((ylin + paljon) >= dataGridView_Varaukset.Columns.Count && Settings.LandscapeView
            || (ylin + paljon) >= dataGridView_Varaukset.Rows.Count && !Settings.LandscapeView)
        {
            Utils.MessageBoxExLib.MessageBoxEx forms = ServiceFactory.CreateMessageBox();
            forms.Caption = Translator.Translate("Yleiset", "virhe_otsikko");
            forms.Text = Translator.Translate("Varausnakyma", "ei_tilaa");//ei vain tilaa tällä tekijällä
            forms.Show();
            return;
        }

        // Taken before the loop, because the loop increments ylin past the start slot.
        string time1 = varausOtsikko(ylin);

        int varaaja = -1;
        if (!Settings.WeekView)
        {
            if (Settings.LandscapeView)
            {
                varaaja = (dataGridView_Tekijat["nimi", dataGridView_Varaukset.SelectedCells[0].RowIndex].Value as Tyontekija).Tyontekija_id;
            }
            else
            {
                varaaja = (dataGridView_Tekijat[dataGridView_Varaukset.SelectedCells[0].ColumnIndex, 0].Value as Tyontekija).Tyontekija_id;
            }
        }
        else
        {
            varaaja = (comboBox_Asiakaspalvelija.SelectedItem as Tyontekija).Tyontekija_id;
        }


        // Every one of the paljon slots from ylin onward must be DBNull. The first occupied slot
        // shows the no-space message, and nothing is pasted.
        for (int i = 0; i < paljon; ++i)
        {
            if (Settings.LandscapeView && dataGridView_Varaukset.Rows[index].Cells[ylin].Value != DBNull.Value ||
                !Settings.LandscapeView && dataGridView_Varaukset.Rows[ylin].Cells[index].Value != DBNull.Value)
            {
                Utils.MessageBoxExLib.MessageBoxEx forms = ServiceFactory.CreateMessageBox();
                forms.Caption = Translator.Translate("Yleiset", "virhe_otsikko");
                forms.Text = Translator.Translate("Varausnakyma", "ei_tilaa");
                forms.Show();
                return;
            }
            ++ylin;
        }

        //paivanmaara tietokaantaa varten
        int paiva = (int)paivanmaara.DayOfWeek - 1;
        if (paiva == -1)
        {
            paiva = 6;
        }

        // Receives the start header, employee, slot count, slot length and weekday index. The
        // refresh afterwards redraws the grid with the moved reservation.
        liitaVaraus(time1, varaaja, paljon, pituus, paiva);
        if (AppContext.Instance != null)
        {
            AppContext.Instance.Refresh(); //päivitetään ajanvaraukset
        }
    }

    private void Varausvalikko_avaaClick(object sender, EventArgs e)
    {
        // Opens the Varaus from the first selected cell in an MDI ReservationForm through
        // alustaVanha. An empty cell does nothing.
        if (dataGridView_Varaukset.SelectedCells[0].Value != DBNull.Value) //varaus löyty tästä cellistä
        {
            ReservationForm avaa = new ReservationForm();
            avaa.MdiParent = (Form)ServiceFactory.GetMainForm();
            avaa.alustaVanha(dataGridView_Varaukset.SelectedCells[0].Value as Varaus);
        }
    }
}
