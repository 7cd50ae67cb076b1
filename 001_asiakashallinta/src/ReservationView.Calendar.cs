using System;
using System.Collections.Generic;
using System.Globalization;
using System.Windows.Forms;
using asiakashallinta;

/// <summary>
/// Varausnäkymän päivä- ja viikkolaskenta, aukiolo- ja työvuorotarkistukset sekä
/// ruudukkojen tahdistus.
/// </summary>
public partial class ReservationView : UserControl
{
    #region Päivät ja viikot

    /// <summary>
    /// Palauttaa päivän viikon maanantain.
    /// </summary>
    public static DateTime GetWeekStart(DateTime paiva)
    {
        paiva = paiva.Date;
        while (paiva.DayOfWeek != DayOfWeek.Monday)
        {
            paiva = paiva.AddDays(-1);
        }
        return paiva;
    }

    /// <summary>
    /// Palauttaa päivän viikon sunnuntain.
    /// </summary>
    public static DateTime AnnaViikonLoppu(DateTime paiva)
    {
        return GetWeekStart(paiva).AddDays(6);
    }

    /// <summary>
    /// Palauttaa suomalaisen (ISO 8601) viikkonumeron.
    /// </summary>
    public static int AnnaViikko(DateTime paiva)
    {
        Calendar kalenteri = CultureInfo.InvariantCulture.Calendar;
        // Maanantaista keskiviikkoon siirrytään torstaihin, jolloin vuodenvaihteen viikot osuvat oikein.
        DayOfWeek viikonpaiva = kalenteri.GetDayOfWeek(paiva);
        if (viikonpaiva >= DayOfWeek.Monday && viikonpaiva <= DayOfWeek.Wednesday)
        {
            paiva = paiva.AddDays(3);
        }
        return kalenteri.GetWeekOfYear(paiva, CalendarWeekRule.FirstFourDayWeek, DayOfWeek.Monday);
    }

    /// <summary>
    /// Erottaa saman viikon työvuorolistat toisistaan: ensimmäinen lista on ilman
    /// tunnusta, seuraavat saavat kirjaimen b, c, ...
    /// </summary>
    private string ryhmanTyonumero(int indeksi)
    {
        if (indeksi <= 0)
        {
            return "";
        }
        return " " + GetLetter(indeksi);
    }

    #endregion

    #region Solujen ajat ja tarkistukset

    /// <summary>
    /// Aikavälin otsikko "HH:mm": vaakanäkymässä sarakkeen, pystynäkymässä rivin otsikko.
    /// </summary>
    private string varausOtsikko(int indeksi)
    {
        if (Settings.LandscapeView)
        {
            return dataGridView_Varaukset.Columns[indeksi].HeaderText;
        }
        return dataGridView_Varaukset.Rows[indeksi].HeaderCell.Value.ToString();
    }

    /// <summary>
    /// Aikavälin alku vuorokauden aikana; "24:00" on koko vuorokausi.
    /// </summary>
    private TimeSpan solunAika(int aikaIndeksi)
    {
        string aika = varausOtsikko(aikaIndeksi);
        return new TimeSpan(Convert.ToInt32(aika.Substring(0, 2)), Convert.ToInt32(aika.Substring(3, 2)), 0);
    }

    /// <summary>
    /// Viikkonäkymä: onko toimipiste auki viikon päivänä paivaIndeksi aikavälillä aikaIndeksi.
    /// </summary>
    private bool ToimipisteAuki(int paivaIndeksi, int aikaIndeksi)
    {
        DateTime paiva = GetWeekStart(dateTimePicker1.Value).AddDays(paivaIndeksi);
        return onkoAuki(paiva, solunAika(aikaIndeksi));
    }

    private bool onkoAuki(DateTime paiva, TimeSpan aika)
    {
        DateTime aukeaa = BranchHours.GetOpeningTime(paiva, toimipiste);
        if (aukeaa.Date == AppConstants.FarFutureStartDate)
        {
            return false;
        }
        DateTime sulkeutuu = BranchHours.GetClosingTime(paiva, toimipiste);
        TimeSpan loppu = sulkeutuu.TimeOfDay;
        if (loppu.Hours == 23 && loppu.Minutes == 59)
        {
            loppu = new TimeSpan(1, 0, 0, 0);
        }
        return aika >= aukeaa.TimeOfDay && aika < loppu;
    }

    /// <summary>
    /// Onko solun aikaväli työntekijän työvuorojen ulkopuolella (ei varattavissa).
    /// </summary>
    private bool SoluEiVarattavissa(int rivi, int sarake)
    {
        int paivaIndeksi = Settings.LandscapeView ? rivi : sarake;
        int aikaIndeksi = Settings.LandscapeView ? sarake : rivi;
        Tyontekija tekija;
        if (Settings.WeekView)
        {
            tekija = comboBox_Asiakaspalvelija.SelectedItem as Tyontekija;
        }
        else if (Settings.LandscapeView)
        {
            tekija = dataGridView_Tekijat.Rows[rivi].Cells[0].Value as Tyontekija;
        }
        else
        {
            tekija = dataGridView_Tekijat.Rows[0].Cells[sarake].Value as Tyontekija;
        }
        if (tekija == null)
        {
            return false;
        }
        DateTime paiva = dateTimePicker1.Value.Date;
        if (Settings.WeekView)
        {
            paiva = GetWeekStart(paiva).AddDays(paivaIndeksi);
        }
        DateTime alku = paiva.Add(solunAika(aikaIndeksi));
        return IsEmployeeAvailable(tekija, alku, alku.Add(BranchHours.GetSlotLength()));
    }

    /// <summary>
    /// Viikkonäkymä: päivät, joina toimipiste on kiinni, värjätään suljetuiksi.
    /// </summary>
    private void TarkistaAukiolot()
    {
        for (int r = 0; r < dataGridView_Varaukset.Rows.Count; ++r)
        {
            for (int c = 0; c < dataGridView_Varaukset.Columns.Count; ++c)
            {
                DateTime paiva = GetWeekStart(dateTimePicker1.Value).AddDays(Settings.LandscapeView ? r : c);
                if (BranchHours.GetOpeningTime(paiva, toimipiste).Date == AppConstants.FarFutureStartDate)
                {
                    dataGridView_Varaukset.Rows[r].Cells[c].Style.BackColor = Settings.BackColorClosed;
                }
            }
        }
    }

    /// <summary>
    /// Aikavälit, jotka ovat päivän aukioloajan ulkopuolella, värjätään suljetuiksi.
    /// </summary>
    private void TarkistaTunnit()
    {
        for (int r = 0; r < dataGridView_Varaukset.Rows.Count; ++r)
        {
            for (int c = 0; c < dataGridView_Varaukset.Columns.Count; ++c)
            {
                int paivaIndeksi = Settings.LandscapeView ? r : c;
                int aikaIndeksi = Settings.LandscapeView ? c : r;
                if (!dataGridView_Varaukset.Rows[r].Visible || !dataGridView_Varaukset.Columns[c].Visible)
                {
                    continue;
                }
                DateTime paiva = dateTimePicker1.Value.Date;
                if (Settings.WeekView)
                {
                    paiva = GetWeekStart(paiva).AddDays(paivaIndeksi);
                }
                if (!onkoAuki(paiva, solunAika(aikaIndeksi)))
                {
                    dataGridView_Varaukset.Rows[r].Cells[c].Style.BackColor = Settings.BackColorClosed;
                }
            }
        }
    }

    #endregion

    #region Työvuorot

    /// <summary>
    /// Palauttaa työntekijän työvuorovaihtoehdot annettuna päivänä: työntekijän ryhmän
    /// voimassa olevien työvuorolistojen vaihtoehdot. Ryhmät, listat ja vaihtoehdot luetaan
    /// kerran muistiin ja uudelleen näkymän päivityksen jälkeen.
    /// </summary>
    public static List<Tyovuorovaihtoehto> annaTyontekijanTyoajat(Tyontekija tekija, DateTime paiva)
    {
        if (PaivitaTyovuorot || tlistat == null)
        {
            tryhmat = ServiceFactory.GetTyoryhmaDAO().annaKaikki();
            tlistat = ServiceFactory.GetTyovuorolistaDAO().annaKaikki();
            tvaihtoehdot = ServiceFactory.GetTyovuorovaihtoehtoDAO().annaKaikki();
            PaivitaTyovuorot = false;
        }
        List<Tyovuorovaihtoehto> tyoajat = new List<Tyovuorovaihtoehto>();
        foreach (Tyovuorolista lista in tlistat)
        {
            if (lista.Poistettu == 0 && lista.Ryhma_id == tekija.Tyovuororyhma_id
                && lista.Voimassaolo_alkaa.Date <= paiva.Date && lista.Voimassaolo_paattyy.Date >= paiva.Date)
            {
                foreach (Tyovuorovaihtoehto vaihtoehto in tvaihtoehdot)
                {
                    if (vaihtoehto.Poistettu == 0 && vaihtoehto.Vaihtoehto_id == lista.Vaihtoehto_id)
                    {
                        tyoajat.Add(vaihtoehto);
                    }
                }
            }
        }
        return tyoajat;
    }

    /// <summary>
    /// Työvuorotiedot luetaan uudelleen seuraavalla kerralla, kun niitä tarvitaan.
    /// </summary>
    public static void NollaaTyovuorot()
    {
        PaivitaTyovuorot = true;
    }

    /// <summary>
    /// Työvuorojen muututtua: työvuorot luetaan uudelleen ja työntekijälista päivitetään.
    /// </summary>
    public void Reload()
    {
        NollaaTyovuorot();
        RefreshStaffList();
    }

    #endregion

    #region Viikkonäkymän työntekijä ja solukoot

    /// <summary>
    /// Valitsee viikkonäkymän työntekijäksi annetun työntekijän.
    /// </summary>
    public void SelectEmployee(int tyontekija_id)
    {
        for (int i = 0; i < comboBox_Asiakaspalvelija.Items.Count; i++)
        {
            if ((comboBox_Asiakaspalvelija.Items[i] as Tyontekija).Tyontekija_id == tyontekija_id)
            {
                comboBox_Asiakaspalvelija.SelectedIndex = i;
                return;
            }
        }
    }

    /// <summary>
    /// Pystynäkymä: asettaa kaikkien sarakkeiden leveydeksi yhteisen solun leveyden.
    /// </summary>
    public void HidePanel()
    {
        if (Settings.LandscapeView)
        {
            return;
        }
        paivitaSolunKoko = false;
        foreach (DataGridViewColumn sarake in dataGridView_Tekijat.Columns)
        {
            sarake.Width = solunLeveys;
        }
        foreach (DataGridViewColumn sarake in dataGridView_Varaukset.Columns)
        {
            sarake.Width = solunLeveys;
        }
        paivitaSolunKoko = true;
    }

    private void ComboBox_AsiakaspalvelijaSelectedIndexChanged(object sender, EventArgs e)
    {
        // Konstruktorin RefreshStaffList valitsee työntekijän ennen kuin kontrolleri on luotu.
        if (Settings.WeekView && kontrolleri != null)
        {
            kontrolleri.RefreshMain();
        }
    }

    private void varauksetGridScroll(object sender, ScrollEventArgs e)
    {
        // Työntekijäotsikot vieritetään samaan kohtaan kuin varaukset.
        if (Settings.LandscapeView)
        {
            int rivi = dataGridView_Varaukset.FirstDisplayedScrollingRowIndex;
            if (rivi >= 0 && rivi < dataGridView_Tekijat.Rows.Count)
            {
                dataGridView_Tekijat.FirstDisplayedScrollingRowIndex = rivi;
            }
        }
        else
        {
            dataGridView_Tekijat.HorizontalScrollingOffset = dataGridView_Varaukset.HorizontalScrollingOffset;
        }
    }

    private void DataGridView_VarauksetRowHeightChanged(object sender, DataGridViewRowEventArgs e)
    {
        if (Settings.LandscapeView && e.Row.Index < dataGridView_Tekijat.Rows.Count)
        {
            dataGridView_Tekijat.Rows[e.Row.Index].Height = e.Row.Height;
        }
    }

    private void DataGridView_VarauksetColumnWidthChanged(object sender, DataGridViewColumnEventArgs e)
    {
        if (!Settings.LandscapeView && e.Column.Index < dataGridView_Tekijat.Columns.Count)
        {
            dataGridView_Tekijat.Columns[e.Column.Index].Width = e.Column.Width;
        }
    }

    private void DataGridView_VarauksetDataBindingComplete(object sender, DataGridViewBindingCompleteEventArgs e)
    {
        // Vaakanäkymän solut saavat asetusten koon; pystynäkymä täytetään käsin.
        if (!Settings.LandscapeView)
        {
            return;
        }
        foreach (DataGridViewColumn sarake in dataGridView_Varaukset.Columns)
        {
            sarake.Width = solunLeveys;
        }
        foreach (DataGridViewRow rivi in dataGridView_Varaukset.Rows)
        {
            rivi.Height = solunKorkeus;
        }
    }

    #endregion

    #region Valikot

    private void Varausvalikko_varaa_taukoClick(object sender, EventArgs e)
    {
        varaaTauko(2);
    }

    private void Varausvalikko_varaa_ruokataukoClick(object sender, EventArgs e)
    {
        if (tarkistaVoidaankoVarataRuokatauko())
        {
            varaaTauko(1);
        }
    }

    /// <summary>
    /// Vahvistaa nettivarauksen (Poistettu 2) tavalliseksi varaukseksi.
    /// </summary>
    private void Varausvalikko_vahvistaNettivarausClick(object sender, EventArgs e)
    {
        if (dataGridView_Varaukset.SelectedCells[0].Value != DBNull.Value)
        {
            Varaus varaus = dataGridView_Varaukset.SelectedCells[0].Value as Varaus;
            varaus.Poistettu = 0;
            ServiceFactory.GetReservationRepository().paivita(varaus);
            kontrolleri.NotifyReservationSaved(varaus);
        }
    }

    /// <summary>
    /// Pikavarauksen teksti muuttui: varaus sallitaan, kun tekstiä on, ja ennusteisiin
    /// haetaan asiakkaat, joiden nimi alkaa kirjoitetulla.
    /// </summary>
    private void pikavaraus_teksti_muuttui(object sender, EventArgs e)
    {
        varaaPikavarausToolStripMenuItem.Enabled = pikaVaraus.Text.Trim().Length > 0;
        ennusteBoxi.Items.Clear();
        nappula_pikavaraus_vanha.Enabled = false;
        string[] sanat = pikaVaraus.Text.Split(new char[] { ' ', ',' }, 3);
        if (sanat[0].Length == 0 || kontrolleri == null)
        {
            return;
        }
        List<Asiakas> asiakkaat = kontrolleri.SearchCustomers(sanat[0], sanat.Length >= 2 ? sanat[1] : "", 0, null);
        if (asiakkaat != null)
        {
            foreach (Asiakas asiakas in asiakkaat)
            {
                ennusteBoxi.Items.Add(asiakas);
            }
        }
    }

    private void valittu_ennuste_muuttui(object sender, EventArgs e)
    {
        nappula_pikavaraus_vanha.Enabled = ennusteBoxi.SelectedItem is Asiakas;
    }

    /// <summary>
    /// Varaa valitut ajat ennusteista valitulle asiakkaalle.
    /// </summary>
    private void pikavaraus_valittiin_vanha_asiakas(object sender, EventArgs e)
    {
        Asiakas asiakas = ennusteBoxi.SelectedItem as Asiakas;
        if (asiakas != null)
        {
            pikaVarausValikko.Close();
            varaaValittuihin(asiakas);
        }
    }

    #endregion
}
