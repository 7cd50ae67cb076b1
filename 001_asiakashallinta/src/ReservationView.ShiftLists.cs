using System;
using System.Windows.Forms;
using System.Collections.Generic;
using log4net;
using Utils.MessageBoxExLib;

using asiakashallinta;
    /// <summary>
    /// Tasojen varauksen täytön perusnäkymä.
    /// </summary>
    public partial class ReservationView : System.Windows.Forms.UserControl
	{
        /// <summary>
        /// Palauttaa työvuoron alkupäivän. Päivää siirretään taaksepäin maanantaihin,
        /// kuitenkin enintään vuoden ensimmäiseen päivään.
        /// </summary>
        /// <param name="paiva">Tutkittava päivä.</param>
        /// <returns>Työvuoron alkupäivän määrittävä päivä.</returns>
        private DateTime tyovuoronAlkuPaiva(DateTime paiva)
        {
            int alkup = paiva.Year; //Ei siirrytä edelliselle vuodelle
            /* Siirretään päivää taakse päin, kunnes tullaan maanantaihin */
            while (alkup == paiva.AddDays(-1).Year && paiva.DayOfWeek != DayOfWeek.Monday)
            {
                paiva = paiva.AddDays(-1);
            }

            return paiva;
        }


        /// <summary>
        /// Palauttaa työvuoron loppupäivän. Päivää siirretään eteenpäin sunnuntaihin
        /// työvuorolistan keston verran viikkoja, kuitenkin kunkin viikon osalta
        /// enintään vuoden viimeiseen päivään.
        /// </summary>
        /// <param name="paiva">Tutkittava päivä.</param>
        /// <returns>Työvuoron loppupäivän määrittävä päivä.</returns>
        private DateTime tyovuoronLoppuPaiva(DateTime paiva)
        {
            /* Siirretään päivää eteen päin, kunnes tullaan sunnuntai + viikon_pituus
             * eli tullaan seuraavan viikon sunnuntaihin */
            for (int i = 0; i < Settings.ShiftListDuration; i++)
            {
                int alkup = paiva.Year; //Ei siirrytä seuraavalle vuodelle
                // The year check caps each week at December 31. The step forward below can still
                // cross into the next year, and the following week then continues from January 1.
                while (alkup == paiva.AddDays(1).Year && paiva.DayOfWeek != DayOfWeek.Sunday)
                {
                    paiva = paiva.AddDays(1);
                }
                //Jos looppia on vielä jäljellä, siirrytään eteenpäin
                if (i < Settings.ShiftListDuration - 1)
                {
                    paiva = paiva.AddDays(1);
                }
            }

            return paiva;
        }

        /// <summary>
        /// Luo uuden työvuorovaihtoehdon. Monille paikoille, mutta erityisesti kalenterinäkymään.
        /// </summary>
        /// <param name="paiva">Työvuoron ajankohdan määrittävä päivä.</param>
        /// <param name="alku">Työvuoron alkamisaika (päivän kellonaika)</param>
        /// <param name="loppu">Työvuoron loppumisaika</param>
        /// <param name="ryhmaNimi">Työryhmän nimi.</param>
        /// <returns></returns>
        private Tyovuorovaihtoehto luoTyovuoroVaihtoehto(DateTime paiva, TimeSpan alku, TimeSpan loppu, String ryhmaNimi)
        {
            Tyovuorovaihtoehto tvvaihtoehto = new Tyovuorovaihtoehto();
            tvvaihtoehto.Nimi = ryhmaNimi + ", " + Translator.Translate("Yleiset", "viikko") + " " + AnnaViikko(paiva);
            // Every weekday starts at 00:00–00:00 on the fixed date 2000-01-01. Only the times are
            // meaningful, and only the weekday of paiva is filled in below. Seconds from alku and
            // loppu are dropped.
            tvvaihtoehto.Ma_alkaa = new DateTime(2000, 1, 1, 0, 0, 0);
            tvvaihtoehto.Ma_loppuu = new DateTime(2000, 1, 1, 0, 0, 0);
            tvvaihtoehto.Ti_alkaa = new DateTime(2000, 1, 1, 0, 0, 0);
            tvvaihtoehto.Ti_loppuu = new DateTime(2000, 1, 1, 0, 0, 0);
            tvvaihtoehto.Ke_alkaa = new DateTime(2000, 1, 1, 0, 0, 0);
            tvvaihtoehto.Ke_loppuu = new DateTime(2000, 1, 1, 0, 0, 0);
            tvvaihtoehto.To_alkaa = new DateTime(2000, 1, 1, 0, 0, 0);
            tvvaihtoehto.To_loppuu = new DateTime(2000, 1, 1, 0, 0, 0);
            tvvaihtoehto.Pe_alkaa = new DateTime(2000, 1, 1, 0, 0, 0);
            tvvaihtoehto.Pe_loppuu = new DateTime(2000, 1, 1, 0, 0, 0);
            tvvaihtoehto.La_alkaa = new DateTime(2000, 1, 1, 0, 0, 0);
            tvvaihtoehto.La_loppuu = new DateTime(2000, 1, 1, 0, 0, 0);
            tvvaihtoehto.Su_alkaa = new DateTime(2000, 1, 1, 0, 0, 0);
            tvvaihtoehto.Su_loppuu = new DateTime(2000, 1, 1, 0, 0, 0);

            // An end of exactly one day or more (24:00 arrives as Days == 1, Hours == 0) would
            // otherwise become midnight, before the start. It is clamped to 23:59, so 1.00:00
            // gives 23:59. Any longer Days == 1 value such as 1.02:00 is clamped too.
            if (loppu.Days == 1)
            {
                loppu = new TimeSpan(23, 59, 0);
            }

            switch (paiva.DayOfWeek)
            {
                case DayOfWeek.Sunday:
                    tvvaihtoehto.Su_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                    tvvaihtoehto.Su_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                    break;
                case DayOfWeek.Monday:
                    tvvaihtoehto.Ma_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                    tvvaihtoehto.Ma_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                    break;
                case DayOfWeek.Tuesday:
                    tvvaihtoehto.Ti_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                    tvvaihtoehto.Ti_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                    break;
                case DayOfWeek.Wednesday:
                    tvvaihtoehto.Ke_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                    tvvaihtoehto.Ke_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                    break;
                case DayOfWeek.Thursday:
                    tvvaihtoehto.To_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                    tvvaihtoehto.To_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                    break;
                case DayOfWeek.Friday:
                    tvvaihtoehto.Pe_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                    tvvaihtoehto.Pe_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                    break;
                case DayOfWeek.Saturday:
                    tvvaihtoehto.La_alkaa = new DateTime(2000, 1, 1, alku.Hours, alku.Minutes, 0);
                    tvvaihtoehto.La_loppuu = new DateTime(2000, 1, 1, loppu.Hours, loppu.Minutes, 0);
                    break;
            }

            return tvvaihtoehto;
        }

        /// <summary>
        /// Vaihtaa näkymäsuunnan taseittain ja viikottain.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void Button_nakymaClick(object sender, EventArgs e)
        {
            // The button stays disabled and the wait cursor is shown while the view is rebuilt, so
            // a second click cannot toggle again mid-refresh.
            button_nakyma.Enabled = false;
            this.Cursor = Cursors.WaitCursor;
            // The mode is toggled before the calls below, so they run with the new view setting.
            Settings.WeekView=!Settings.WeekView;
            Settings.Save();
            paivitaTekstit();
            paivitaPaivaLabel(dateTimePicker1.Value);

            // The employee combo is only used in week view, where the employee delete reads it.
            if (Settings.WeekView)
            {
                comboBox_Asiakaspalvelija.Visible = true;
            }
            else
            {
                comboBox_Asiakaspalvelija.Visible = false;
            }
            // The other view may not exist yet, so it is refreshed only when present.
            if (AppContext.Instance != null)
            {
                AppContext.Instance.Refresh();
            }
            button_nakyma.Enabled = true;
            this.Cursor = Cursors.Default;
        }


        /// <summary>
        /// Palauttaa indeksiä vastaavan aakkosen.
        /// </summary>
        /// <param name="num">Numero 0-25</param>
        /// <returns>Palauttaa char-tyypin numeroa vastaavasta kirjaimesta. esim. 0 = "a", 1 = "b"...</returns>
        public char GetLetter(int num)
        {
            char aakkonen = 'a';
            // 'a' + num is an int offset from 'a', so 2 gives 'c'. The range 0–25 is not checked,
            // so other values give characters outside a–z.
            return Convert.ToChar((aakkonen) + num);
        }

        /// <summary>
        /// Palauttaa kahden DateTime muodossa olevan päivämäärän välisen viikko numeron.
        /// </summary>
        /// <param name="alkuPaiva">Vertailujakson alkupäivä.</param>
        /// <param name="loppuPaiva">Vertailujaksonloppupäivä.</param>
        /// <returns>Palauttaa merkkijonon, jossa viikon numeroa merkataan
        ///"alkuvikko-loppuviikko". Jos alkuvikko on sama kuin loppuviikko,
        /// on tulos pelkkä viikon numero. </returns>
        public string FormatWeekRange(DateTime alkuPaiva, DateTime loppuPaiva)
        {
            int alkuviikko = AnnaViikko(alkuPaiva);
            int loppuviikko = AnnaViikko(loppuPaiva);
            // Weeks 52 and 1 give "52-1". Two dates in week 5 give "5".
            if (alkuviikko == loppuviikko)
            {
                return alkuviikko.ToString();
            }
            else
            {
                return alkuviikko + "-" + loppuviikko;
            }
        }

        /// <summary>
        /// Palauttaa onko ruksi automaattivierinnistä täytetty/klikattu.
        /// </summary>
        /// <returns></returns>
        public bool IsAutoScrollChecked {
            get { return check_automaattivieritys.Checked; }
        }

        public Tyontekija SelectedEmployee {
            get {
                return comboBox_Asiakaspalvelija.SelectedItem as Tyontekija;
            }
        }


        /// <summary>
        /// Poistaa työntekijän listat, joiden työvuoroissa työntekijä on mukana.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void PoistaTekijanListatToolStripMenuItemClick(object sender, EventArgs e)
        {
            #region poistolistat työntekijälle
            //Selvitetään työntekijä, jonka listoja poistetaan. Eri tavoin eri näkymissä.
            Tyontekija tyontekija = null;
            // Where the employee comes from depends on the view. Week view uses the combo box.
            // Landscape takes the row of the selected cell in column 0 of the employee grid.
            // Portrait takes the column of the selected cell in row 0. The grid paths require at
            // least one selected cell.
            if (Settings.WeekView)
            {
                tyontekija = comboBox_Asiakaspalvelija.SelectedItem as Tyontekija;
            }

            //Vaakasuunta; tutkitaan solua printattujen varauksien datagridissä.
            else if(Settings.LandscapeView)
            {
                tyontekija = dataGridView_Tekijat.Rows[dataGridView_Varaukset.SelectedCells[0].RowIndex].Cells[0].Value as Tyontekija;
            }

            else
            {
                tyontekija = dataGridView_Tekijat.Rows[0].Cells[dataGridView_Varaukset.SelectedCells[0].ColumnIndex].Value as Tyontekija;
            }

            //Jos työntekijää ei löydy, eikä myöskään työryhmää jäljellä,
            //ei jatketa listojen selvittämistä.
            if (tyontekija == null ||
                tyontekija.Tyovuororyhma_id == 0 ||
                tyontekija.Tyovuororyhma_id == -1)
            {
                return;
            }

            Tyoryhma tryhma = null;

            try
            {
                ITyoryhmaDAO kontrolleri = ServiceFactory.GetTyoryhmaDAO();
                List<Tyoryhma> tryhmat = kontrolleri.annaKaikki();
                foreach (Tyoryhma tr in tryhmat)
                {
                    // If several non-deleted groups share the id, the last one in the list is
                    // used.
                    if (tr.Poistettu == 0 && tr.Ryhma_id == tyontekija.Tyovuororyhma_id)
                    {
                        tryhma = tr;
                    }
                }
            }
            catch (Exception ex)
            {
                log.Error(ex.ToString());
                Huomiolomake huomio = new Huomiolomake(ex);
                huomio.ShowDialog();
            }

            //Jos työryhmää ei löydy, ei poistolistoja myöskään ole,
            //eikä jatketa poistotaulukon selvittämistä.
            if (tryhma == null)
            {
                MessageBoxEx infoikkuna = ServiceFactory.CreateMessageBox();
                infoikkuna.Caption =
                    Translator.Translate("Varausnakyma", "ei_vanhoja_listoja_otsikko");
                infoikkuna.Text =
                    Translator.Translate("Varausnakyma", "ei_vanhoja_listoja");
                infoikkuna.Show();
                return;
            }

            //Jos työryhmä löytyy, poistetaan työryhmän listat.
            poistaListat(tryhma);
            #endregion
        }


        /// <summary>
        /// Poistaa kaikki ryhmään liittyvät voimassa olevat listat ja vaihtoehdot.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void PoistaRyhmanListatToolStripMenuItemClick(object sender, EventArgs e)
        {
            // A negative index means no group is selected.
            if (comboTyoryhmat.SelectedIndex < 0)
            {
                return;
            }

            Tyoryhma tryhma = comboTyoryhmat.SelectedItem as Tyoryhma;

            poistaListat(tryhma);
        }

        /// <summary>
        /// Poistaa työryhmän listat, jotka ovat voimassa näkymässä valittuna
        /// päivänä.
        /// </summary>
        /// <param name="tryhma">Työryhmä, jonka listat poistetaan</param>
        private void poistaListat(Tyoryhma tryhma)
        {
            DateTime paiva = dateTimePicker1.Value;
            if (Settings.WeekView)
            {
                // In week view the grid shows one day per row (landscape) or column (portrait).
                // The selected index is the day offset from the week start, so column 2 of a week
                // starting Monday gives Wednesday.
                paiva = GetWeekStart(paiva);
                if (Settings.LandscapeView)
                {
                    paiva = paiva.AddDays(dataGridView_Varaukset.SelectedCells[0].RowIndex);
                }
                else
                {
                    paiva = paiva.AddDays(dataGridView_Varaukset.SelectedCells[0].ColumnIndex);
                }
            }
            #region poistolistat työryhmälle
            ServiceFactory.GetTyoryhmaDAO();
            ITyovuorolistaDAO vuorolistat = ServiceFactory.GetTyovuorolistaDAO();
            ITyovuorovaihtoehtoDAO vaihtoehdot = ServiceFactory.GetTyovuorovaihtoehtoDAO();
            try
            {
                List<Tyovuorolista> lista = vuorolistat.annaKaikki();
                List<Tyovuorovaihtoehto> vaihtoehtolista = vaihtoehdot.annaKaikki();

                List<Tyovuorolista> poistettavat = new List<Tyovuorolista>();

                foreach (Tyovuorolista tv in lista)
                {
                    // A list is taken only if it is not soft-deleted, belongs to the group, and is
                    // valid on paiva. Both ends of the range are inclusive and compared by date
                    // only.
                    if (tv.Poistettu == 0 && tv.Ryhma_id == tryhma.Ryhma_id
                            && tv.Voimassaolo_alkaa.Date <= paiva.Date
                            && tv.Voimassaolo_paattyy.Date >= paiva.Date)
                    {
                        // A matching list is queued once, whether or not an option with its
                        // Vaihtoehto_id exists.
                        bool vaihtoehtoAnnettu = false;
                        foreach (Tyovuorovaihtoehto tyvaih in vaihtoehtolista)
                        {
                            if (tv.Vaihtoehto_id == tyvaih.Vaihtoehto_id)
                            {
                                poistettavat.Add(tv);
                                vaihtoehtoAnnettu = true;
                                break;
                            }
                        }
                        if (!vaihtoehtoAnnettu)
                        {
                            poistettavat.Add(tv);
                        }
                    }
                }
                if (poistettavat.Count == 0)
                {
                    MessageBoxEx infoikkuna = ServiceFactory.CreateMessageBox();
                    infoikkuna.Caption =
                        Translator.Translate("Varausnakyma", "ei_vanhoja_listoja_otsikko");
                    infoikkuna.Text =
                        Translator.Translate("Varausnakyma", "ei_vanhoja_listoja");
                    infoikkuna.Show();
                }
                else
                {
                    MessageBoxEx kysymysikkuna =
                            ServiceFactory.CreateConfirmMessageBox();
                    kysymysikkuna.Caption =
                        Translator.Translate("Varausnakyma", "vahvista_listojen_poisto_otsikko");
                    kysymysikkuna.Text =
                        Translator.Translate("Varausnakyma", "vahvista_listojen_poisto");
                    // Answering "ei" ends the method here. Nothing is deleted and the refresh at
                    // the end is skipped.
                    if (kysymysikkuna.Show() == "ei")
                    {
                        return;
                    }

                    bool poistaVaihtoehdot = true;
                    MessageBoxEx vaihtoehtokysymys =
                            ServiceFactory.CreateConfirmMessageBox();
                    vaihtoehtokysymys.Caption =
                        Translator.Translate("Varausnakyma", "vahvista_vehtojen_poisto_otsikko");
                    vaihtoehtokysymys.Text =
                        Translator.Translate("Varausnakyma", "vahvista_vehtojen_poisto");

                    // Answering "ei" here keeps the options. The lists are still deleted.
                    if (vaihtoehtokysymys.Show() == "ei")
                    {
                        poistaVaihtoehdot = false;
                    }

                    foreach (Tyovuorolista tv in poistettavat)
                    {
                        // Deletion is soft: Poistettu is set to 1 and each row is saved on its
                        // own. An exception partway leaves the rows saved before it deleted.
                        tv.Poistettu = 1;
                        vuorolistat.paivita(tv);

                        if (poistaVaihtoehdot)
                        {
                            foreach (Tyovuorovaihtoehto tyvaih in vaihtoehtolista)
                            {
                                // Options already deleted are skipped. A locked option (Lukittu !=
                                // 0) is kept and a notice is shown for it, once per list that
                                // refers to it.
                                if (tyvaih.Poistettu == 0 && tyvaih.Vaihtoehto_id == tv.Vaihtoehto_id)
                                {
                                    if (tyvaih.Lukittu == 0)
                                    {
                                        tyvaih.Poistettu = 1;
                                        vaihtoehdot.paivita(tyvaih);
                                    }
                                    else
                                    {
                                        MessageBoxEx lukittuinfoikkuna = ServiceFactory.CreateMessageBox();
                                        lukittuinfoikkuna.Caption = Translator.Translate("Varausnakyma", "listojen_poisto_lukittu_vehto_otsikko");

                                        lukittuinfoikkuna.Text = Translator.Translate("Varausnakyma", "listojen_poisto_lukittu_vehto");
                                        lukittuinfoikkuna.Show();

                                    }
                                }
                            }
                        }


                    }

                    // Shown after the loop, even when some options were kept because they were
                    // locked.
                    MessageBoxEx lopetusinfoikkuna = ServiceFactory.CreateMessageBox();
                    lopetusinfoikkuna.Caption = Translator.Translate("Varausnakyma", "listojen_poisto_onnistui_otsikko");
                    lopetusinfoikkuna.Text = Translator.Translate("Varausnakyma", "listojen_poisto_onnistui");
                    lopetusinfoikkuna.Show();
                    
                }
            }
            catch (Exception ex)
            {
                log.Error(ex.ToString());
                Huomiolomake huomio = new Huomiolomake(ex);
                huomio.ShowDialog();
            }
            #endregion
            // Reached after the no-lists notice, after a finished deletion, or after a caught
            // error.
            if (AppContext.Instance!=null)
            {
                AppContext.Instance.Refresh();
            }
        }



        /// <summary>
        /// Palauttaa viikon numeron perusteella tulkittavan viikkoalueen.
        /// 
        /// </summary>
        /// <param name="alku">Aikavälin alkupiste.</param>
        /// <param name="loppu">Aikavälin loppupiste</param>
        /// <returns>Merkkijono, jossa viikon 
        /// numeroiden merkkaus väilien "alku" ja "loppu" 
        /// päivien perusteella.  
        /// </returns>
        private string tulostaViikonNumero(DateTime alku, DateTime loppu)
        {
            int alkuviikko = AnnaViikko(alku);
            int loppuviikko = AnnaViikko(loppu);
            // Gives "(<word> 5)" for one week, or "(<word> 52 - 1)" for a range, where <word> is
            // the translated week word.
            if (alkuviikko == loppuviikko)
            {

                return "(" + Translator.Translate("Yleiset", "viikko") + " " + alkuviikko +")";
            }
            return "(" + Translator.Translate("Yleiset", "viikko") + " " + alkuviikko + " - " + loppuviikko + ")";
        }


        /// <summary>
        /// Kun alkuaikoja ollaan muuttamassa, muutetaan kaikkien alkuaikojen leveys samaksi.
        /// </summary>
        /// <param name="sender">DataGridView_Tekijat.</param>
        /// <param name="e">Leveyden muutos.</param>
        void DataGridView_TekijatColumnWidthChanged(object sender, DataGridViewColumnEventArgs e)
        {
            // Only the portrait layout shares one cell width. The width is stored only while
            // paivitaSolunKoko is set.
            if(!Settings.LandscapeView && paivitaSolunKoko)
            {
                solunLeveys = e.Column.Width;
                AppContext.Instance.HidePanel();
            }
        }

        /// <summary>
        /// Asettaa näkymälle parametrina annetun laskutettujen varauksien tai käyntivarausten listan.
        /// </summary>
        /// <param name="lista">Laskutettujen varausten lista.</param>
        /// <param name="lista2">Käyntivarausten lista.</param>
        public void asetaLaskutetutVaraukset(List<LaskutettuVaraus> lista, List<LaskutettuVaraus> lista2)
        {
            // Both lists are kept by reference, so the caller's later changes to them are seen
            // here.
            laskutetut = lista;
            kayntivaraukset = lista2;
        }

        /// <summary>
        /// Asettaa valitun DataGridView-solun soluksi vapaasti valittavan solun.
        /// 1. taso: oranssi.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void Vapaa1ToolStripMenuItemClick(object sender, EventArgs e)
        {
            // Empty cells (DBNull) are ignored. Levels are zero-based, so menu item 1 passes 0.
            if (dataGridView_Varaukset.SelectedCells[0].Value != DBNull.Value)
            kontrolleri.vapaastiValittava(0,(dataGridView_Varaukset.SelectedCells[0].Value as Varaus));
        }

        /// <summary>
        /// Asettaa valitun DataGridView-solun soluksi vapaasti valittavan solun.
        /// 2. taso: vihreä.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void Vapaa2ToolStripMenuItemClick(object sender, EventArgs e)
        {
            if (dataGridView_Varaukset.SelectedCells[0].Value != DBNull.Value)
                kontrolleri.vapaastiValittava(1,(dataGridView_Varaukset.SelectedCells[0].Value as Varaus));
        }
        /// <summary>
        /// Asettaa valitun DataGridView-solun soluksi vapaasti valittavan solun.
        /// 3. taso: keltainen.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void Vapaa3ToolStripMenuItemClick(object sender, EventArgs e)
        {
            if (dataGridView_Varaukset.SelectedCells[0].Value != DBNull.Value)
                kontrolleri.vapaastiValittava(2, (dataGridView_Varaukset.SelectedCells[0].Value as Varaus));
        }

        /// <summary>
        /// Asettaa valitun DataGridView-solun lisätiedot-toolstrip-menuun kirjoitetun tekstin lisätiedoksi.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void ToolStripMenuItem_tallenna_lisatClick(object sender, EventArgs e)
        {
            if (dataGridView_Varaukset.SelectedCells[0].Value != DBNull.Value)
                kontrolleri.tallennaLisatiedot(toolStripTextBox_varauksen_lisatiedot.Text, (dataGridView_Varaukset.SelectedCells[0].Value as Varaus));
        }

        /// <summary>
        /// Asettaa valitun DataGridView-solun lisätiedot-toolstrip-menuun kirjoitetun tekstin lisätiedoksi,
        /// kun käyttäjä on painanut enter-näppäintä.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void ToolStripTextBox_varauksen_lisatiedotKeyPress(object sender, KeyPressEventArgs e)
        {
            if (dataGridView_Varaukset.SelectedCells[0].Value != DBNull.Value)
            {
                // '\r' is the Enter key. Other keys only type into the box. An empty selected cell
                // ignores Enter too.
                if(e.KeyChar == '\r') 
                {
                    kontrolleri.tallennaLisatiedot(toolStripTextBox_varauksen_lisatiedot.Text, (dataGridView_Varaukset.SelectedCells[0].Value as Varaus));
                    // The menu closes only after a save triggered by Enter.
                    Varausvalikko.Close();
                }
            }

        }

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null)) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}
	}
