using System;
using System.Collections.Generic;
using System.Windows.Forms;
using log4net;
using Utils.MessageBoxExLib;
using asiakashallinta;

/// <summary>
/// Lomake asiakkaan laskun käsittelyä varten.
/// </summary>
public partial class InvoiceForm : BrivavikForm 
{
	private static readonly ILog log = LogManager.GetLogger(typeof(InvoiceForm));
	
	void Button_maksettuClick(object sender, EventArgs e)
	{
		// suoritustaulussa olevien summien yhteenlaskettu määrä
		double lomakkeella_olevat_suoritukset = 0.0;
		// tapahtumataulussa olevien summien yhteenlaskettu määrä
		double maksettava_summa = 0.0;
		
		// luetaan tapahtumataulussa olevat summat, lasketaan yhteen ja
		// talletetaan muuttujaan "maksettava_summa"
		foreach (DataGridViewRow r in dataGridView1.Rows)
		{
			maksettava_summa += Convert.ToDouble(r.Cells["column_verollinen_yht"].Value);
		}
		// luetaan suoritustaulussa olevat summat, lasketaan yhteen ja
		// talletetaan muuttujaan "lomakkeella_olevat_suoritukset"
		foreach (DataGridViewRow r in dataGridView2.Rows)
		{
			try
			{
				// A payment cell that cannot be converted is skipped and adds nothing to the
				// total.
				lomakkeella_olevat_suoritukset += Convert.ToDouble(r.Cells["column_ms_summa"].Value);
			}
			catch (Exception)
			{ }
		}
		// jos suoritusten yhteissumma on pienempi kuin tapahtumien yhteissumma,
		// niin lisätään maksusuoritus.
		if (lomakkeella_olevat_suoritukset < maksettava_summa)
		{
			// Only a shortfall creates a payment. Charges of 120.00 against recorded payments of
			// 80.00 give one payment of 40.00, dated today, which brings the form to fully paid.
			Maksusuoritus m_s = new Maksusuoritus();
			// kirjauspäivä on tämän päivän päiväys
			m_s.Kirjaus_paiva = DateTime.Now.Date;
			// maksupäivä on tämän päivän päiväys
            m_s.Maksu_paiva = DateTime.Now.Date;
            
            // anne maksusuorituksen summalle summa (maksettava summa miinus
            // lomakkeelle kirjatut suoritukset jo yhteensä)
			m_s.Summa = (maksettava_summa - lomakkeella_olevat_suoritukset);
            // ei selitettä ja arkistointitunnusta
			m_s.Selite = "";
			m_s.Arkistointitunnus = "";
            // maksutavan id
			m_s.Maksutapa_id = combo_maksutapa.SelectedIndex;
            
			lisaaMaksusuoritus(m_s);
			// The new payment is saved at once through the save button's handler.
			Button_tallennaClick(null, null);
		}
		else
		{
			// jos kirjatut suoritukset yhteensä oli jo suurempi tai yhtäsuuri kuin maksettava summa,
			// niin annetaan virheilmoitus "Lasku on jo kokonaisuudessaan maksettu."
			MessageBoxEx milB = ServiceFactory.CreateMessageBox();
			milB.Caption = Translator.Translate("Laskulomake","maksettu_ennestaan_otsikko");
			milB.Text = Translator.Translate("Laskulomake","maksettu_ennestaan");
			milB.Show();
		}
	}

	
	void Button_lisaa_msClick(object sender, EventArgs e) {
		muutoksiaSuorituksiin = true;
		lisaaMaksusuoritus(null);
	}
	
	void Button_poista_msClick(object sender, EventArgs e) {
		int i = 0;
		// The index only advances when a row is kept, because RemoveAt shifts the following rows
		// down into position i.
		while (i < dataGridView2.Rows.Count) {
			if (Convert.ToBoolean(dataGridView2.Rows[i].Cells["column_ms_valinta"].Value)) {
				int id = Convert.ToInt32(dataGridView2.Rows[i].Cells["column_ms_id"].Value);
				// Rows with id 0 or -1 are only removed from the grid. Every other id is queued in
				// poistettavatSuoritukset.
				if (id != 0 && id != -1) {
					poistettavatSuoritukset.Add(id);
				}
				dataGridView2.Rows.RemoveAt(i);
				muutoksiaSuorituksiin = true;
			} else {
				i++;
			}
		}
	}
	
	void DataGridView2CellValueChanged(object sender, DataGridViewCellEventArgs e) {
		muutoksiaSuorituksiin = true;
		laskeYhteensa();
	}
	
	void PictureBox1Click(object sender, EventArgs e) {
		Help.ShowHelp(this,"Asiakashallinta.chm",HelpNavigator.Topic,"Laskulomake.htm");
	}
	
	void LaskulomakeFormClosed(object sender, FormClosedEventArgs e) {
		// The suggestion popup is a separate form, so it is hidden and disposed here or it would
		// stay open after this one closes.
		if (ehdottaja != null) {
			ehdottaja.Hide();
			ehdottaja.Dispose();
			ehdottaja = null;
		}
        if (paivitaVarausnakymaSuljettaessa && AppContext.Instance != null) {
			AppContext.Instance.Refresh();
        }
	}
	
	void LaskulomakeFormClosing(object sender, FormClosingEventArgs e) {
		// The returned button Value strings decide the outcome. "kylla" saves and then closes,
		// "peruuta" cancels the close, and "ei" closes without saving.
		if (muutoksiaSuorituksiin) {
			MessageBoxEx milB = MessageBoxExManager.CreateMessageBox(null);
			milB.PlayAlsertSound = false;
			milB.Font = new System.Drawing.Font("Tahoma",9.0f);
			milB.Caption = Translator.Translate("Laskulomake","suorituksia_muokattu_otsikko");
			milB.Text = Translator.Translate("Laskulomake","suorituksia_muokattu");
			MessageBoxExButton mb = new MessageBoxExButton();
			mb.Text = Translator.Translate("Laskulomake","suorituksia_muokattu_kylla");
			mb.Value = "kylla";
			MessageBoxExButton mb1 = new MessageBoxExButton();
			mb1.Text = Translator.Translate("Laskulomake","suorituksia_muokattu_ei");
			mb1.Value = "ei";
			MessageBoxExButton mb2 = new MessageBoxExButton();
			mb2.Text = Translator.Translate("Laskulomake","suorituksia_muokattu_peruuta");
			mb2.Value = "peruuta";
			milB.AddButton(mb);
			milB.AddButton(mb1);
			milB.AddButton(mb2);
			string dr = milB.Show();
			if (dr == "kylla") {
                Button_tallennaClick(null,null);
			} else if (dr == "peruuta") {
				e.Cancel = true;
			}
		}
	}
	
	void Combo_tilinroSelectedIndexChanged(object sender, EventArgs e) {
        // Each index also needs a non-empty account number. Otherwise the bank and BIC labels keep
        // their previous text.
        if (combo_tilinro.SelectedIndex == 0 && Settings.Account1Number.Length > 0) {
            label_pankin_nimi_arvo.Text = Settings.Account1Bank;
            label_bic_arvo.Text = Settings.Tili1_bic;
        } else if (combo_tilinro.SelectedIndex == 1 && Settings.Account2Number.Length > 0) {
            label_pankin_nimi_arvo.Text = Settings.Account2Bank;
            label_bic_arvo.Text = Settings.Tili2_bic;
        } else if (combo_tilinro.SelectedIndex == 2 && Settings.Account3Number.Length > 0) {
            label_pankin_nimi_arvo.Text = Settings.Account3Bank;
            label_bic_arvo.Text = Settings.Tili3_bic;
		}
	}
	
	void ComboLahetteetSelectedIndexChanged(object sender, EventArgs e) {
		// The first entry never fills the text box.
		if (comboLahetteet.SelectedIndex > 0) {
			Lahete l = comboLahetteet.SelectedItem as Lahete;
			string teksti = "";
			teksti += Translator.Translate("Laskulomake","lisatiedot2_vahinkopaiva")+l.Maksu_paiva.ToShortDateString()+"\r\n";
			teksti += Translator.Translate("Laskulomake","lisatiedot2_vahinkonumero")+l.Vahinko_nro+"\r\n";
			teksti += Translator.Translate("Laskulomake","lisatiedot2_vakuutusnumero")+l.Vakuutus_nro+"\r\n";
			Asiakas a = combo_asiakas.SelectedItem as Asiakas;
			// Without an Asiakas the customer name and the Teksti5 line are left out.
			if (a != null) {
				teksti += Translator.Translate("Laskulomake","lisatiedot2_asiakas_nimi")+a.ToString()+"\r\n";
				teksti += Translator.Translate("Laskulomake","lisatiedot2_sostunnus")+a.Teksti5.ToString();
			}
			textBoxLisatiedot2.Text = teksti;
		}
	}
	
	void DataGridView1EditingControlKeyUp(object sender, KeyEventArgs e)
	{
		DataGridViewTextBoxEditingControl dgc = (DataGridViewTextBoxEditingControl)sender;
		
		// Suggestions are looked up only for 1 to 10 characters. Outside that range the popup is
		// closed.
		if (dgc.Text.Length == 0 || dgc.Text.Length > 10)
		{
			if (ehdottaja != null)
			{
				ehdottaja.Hide();
				ehdottaja.Dispose();
				ehdottaja = null;
			}
			return;
		}
		
		// Suggestions apply only to a single selected cell in column_selite.
		if (dataGridView1.SelectedCells.Count != 1)
		{
			if (ehdottaja != null)
			{
				ehdottaja.Hide();
				ehdottaja.Dispose();
				ehdottaja = null;
			}
			return;
		}
		
		DataGridViewCell c = dataGridView1.SelectedCells[0];
		
		if (c.ColumnIndex != dataGridView1.Columns["column_selite"].Index)
		{
			if (ehdottaja != null)
			{
				ehdottaja.Hide();
				ehdottaja.Dispose();
				ehdottaja = null;
			}
			return;
		}
		
		try
		{
			// The popup is created on first use and reused across key presses. It joins the MDI
			// parent only when this form is in Normal state.
			if (ehdottaja == null)
			{
				ehdottaja = new EhdotuksetLomake();
				
				if (this.WindowState == FormWindowState.Normal)
				{
					ehdottaja.MdiParent = this.MdiParent;
				}
				
				ehdottaja.EhdottajaEvent += new EhdotuksetLomake.EhdottajaEventHandler(this.EhdotusValittu);
			}

			BillingTransactionService2 db = new BillingTransactionService2();
			List<string> ehdotukset = db.haeSeliteEhdotukset(dgc.Text);
			if (ehdotukset.Count > 0)
			{
				ehdottaja.asetaEhdotukset(ehdotukset);
				
				System.Drawing.Rectangle r = dataGridView1.GetCellDisplayRectangle(c.ColumnIndex, c.RowIndex, false);
				
				// The popup is placed under the cell: in the MDI client's coordinates when it is an
				// MDI child, on the screen otherwise.
				System.Drawing.Point p = dataGridView1.PointToScreen(new System.Drawing.Point(r.Left, r.Bottom));
				ehdottaja.Location = ehdottaja.MdiParent != null ? this.Parent.PointToClient(p) : p;
				// Showing the popup activates it, and the grid ends the edit when it loses focus. The
				// cell is still the current one, so editing is restarted in it with the caret after
				// the typed text (a new editing control would otherwise select it all).
				if (!ehdottaja.Visible)
				{
					ehdottaja.Show();
					dataGridView1.BeginEdit(false);
					dgc = (DataGridViewTextBoxEditingControl)dataGridView1.EditingControl;
					dgc.SelectionStart = dgc.Text.Length;
				}
			}
			else if (ehdottaja != null)
			{
				ehdottaja.Hide();
				ehdottaja.Dispose();
				ehdottaja = null;
			}
		}
		catch (Exception ex)
		{
			// Lookup failures are only logged so that typing is not interrupted.
			log.Error(ex.ToString());
		}
	}
	
	void DataGridView1EditingControlShowing(object sender, DataGridViewEditingControlShowingEventArgs e)
	{
		DataGridViewTextBoxEditingControl dgc = (DataGridViewTextBoxEditingControl)e.Control;
		dgc.KeyUp -= new KeyEventHandler(this.DataGridView1EditingControlKeyUp);
		dgc.KeyUp += new KeyEventHandler(this.DataGridView1EditingControlKeyUp);
	}
	
	void DataGridView1SelectionChanged(object sender, EventArgs e)
	{
		if (ehdottaja != null)
		{
			ehdottaja.Hide();
			ehdottaja.Dispose();
			ehdottaja = null;
		}
	}
	
	void EhdotusValittu(object sender, EhdottajaEventArgs e)
	{
		if (dataGridView1.SelectedCells.Count == 1)
		{
			// The chosen suggestion goes into the single selected cell before the popup is closed.
			// The edit still open in it is ended first, or it would later save the typed text over
			// the suggestion.
			dataGridView1.EndEdit();
			dataGridView1.SelectedCells[0].Value = e.Ehdotus;
		}
		
		if (ehdottaja != null)
		{
			ehdottaja.Hide();
			ehdottaja.Dispose();
			ehdottaja = null;
		}
		dataGridView1.Focus();
	}
	
	/// <summary>
	/// Worked example: procedure costs 200, unpaid deductible 50 and Korvausprosentti 0.6 give (200
	/// - 50) * 0.6 = 90. That is entered as a row with price -90 and no VAT.
	/// </summary>
	void Button_laskeKorvauksetClick(object sender, EventArgs e) {
		double potilaan_hoitokulut = 0;
		double maksamaton_omavastuu = 0;
		double laskettava_korvaus = 0;
		
		IPalvelunToimenpideDAO dl = ServiceFactory.annaPalvelunToimenpideDAO();
		// haetaan hintaluokan palvelunobjektit
		List<PalvelunToimenpide> palvelun_toimenpiteet = null;
		List<PalvelunToimenpide> halytetyt_toimenpiteet = new List<PalvelunToimenpide>();
		
		string omav_tejat = "";
		Asiakas omaisvakuutenottaja = combo_asiakas.SelectedItem as Asiakas;
		if (omaisvakuutenottaja == null) return;
		palvelun_toimenpiteet = dl.annaAsiakkaanPalvelunToimenpiteet(omaisvakuutenottaja.Asiakas_id);
		
		// katsotaan läpi mitä lasku tapahtumataulussa on
		foreach (DataGridViewRow r in dataGridView1.Rows)
		{
			Laskutapahtuma l = r.Cells["laskutapahtuma"].Value as Laskutapahtuma;
			if (l != null && l.Tyyppi == 7)
			{ // jos löytyy tapahtuma "Palvelun toimenpide"
				// etsitään tietokannasta täydellinen PalvelunToimenpide-objekti
				// joka tapahtuman tiedoissa oli
				foreach (PalvelunToimenpide pt in palvelun_toimenpiteet)
				{
					// A matched procedure is removed from the candidate list below, so two rows
					// with the same Tapahtuma_id count its Korvaus only once.
					if (pt.Id == l.Tapahtuma_id) {
						l.palvelunToimenpide = pt;
						break;
					}
				}
				// jos toimenpide löytyi tietokannasta
				if (l.palvelunToimenpide != null)
				{
					// poistetaan se varatoimenpiteiden listalta
					palvelun_toimenpiteet.Remove(l.palvelunToimenpide);
					halytetyt_toimenpiteet.Add(l.palvelunToimenpide);
					// lisätään toimenpiteen korvaus potilaan hoitokuluihin
					potilaan_hoitokulut += l.palvelunToimenpide.Korvaus;
				}
			}
			
		}
		
		IReferralService dl2 = ServiceFactory.GetReferralService();
		// haetaan maksamaton omavastuu
		maksamaton_omavastuu = (double)dl2.annaMaksamatonOmavastuu(halytetyt_toimenpiteet);
					
		// Lasketaan korvauksen suuruus. Korvaus lasketaan vähentämällä
		// potilaan hoitokuluista maksamaton omavastuu ja kertomalla tulos
		// korvausprosentilla.
		laskettava_korvaus = (potilaan_hoitokulut - maksamaton_omavastuu) * (double)Settings.Korvausprosentti;
		// A deductible larger than the costs would give a negative compensation, so it is capped
		// at zero.
		if (laskettava_korvaus < 0) {
			laskettava_korvaus = 0;
		}
		DataGridViewRow dr_korvaus = null;
		Laskutapahtuma l_korvaus = null;
		
		// etsitään taulukosta rivi, johon on listätty tapahtuma "Vakuutuskorvaus"
		foreach (DataGridViewRow r in dataGridView1.Rows)
		{
			Laskutapahtuma l = r.Cells["laskutapahtuma"].Value as Laskutapahtuma;
			if (l != null && l.Tyyppi == 6)
			{ // tapahtumataulusta löytyi korvaus
				dr_korvaus = r;
				l_korvaus = l;
				break;
			}
		}
		if (l_korvaus == null) {
			l_korvaus = new Laskutapahtuma();
		}
		
		// asetetaan korvauksen määräksi muuttujaan "laskettava_korvaus" laskettu määrä negatiivisena
		l_korvaus.Hinta = -laskettava_korvaus;
		l_korvaus.Alv = 0;
		l_korvaus.Tyyppi = 6; // tapahtumatyyppi
		l_korvaus.Selite = Translator.Translate("Laskulomake","lasku_toimenpiteet")+""+omav_tejat; // tapahtumaselitys
		// An existing compensation event is updated in place and its old grid row removed before
		// lisaaRivi adds it again. Repeated clicks therefore keep a single compensation row.
		if (dr_korvaus == null) {
			laskutapahtumat.Add(l_korvaus);
		} else {
			dataGridView1.Rows.Remove(dr_korvaus);
		}
		lisaaRivi(l_korvaus); // lisätään korvaustapahtuma tapahtuma tauluun
	}
	
	void luoPdf(Maksuhuomautus huomautus) {
        if (!LicenseForm.SalliLaskunSahkopostitus) {
			MessageBoxEx milB = ServiceFactory.CreateMessageBox();
			milB.Caption = Translator.Translate("Yleiset","ei_oikeuksia_otsikko");
			milB.Text = Translator.Translate("Yleiset","ei_oikeuksia");
			milB.Show();
			return;
		}
		
		// tallennetaan lomakkeelle varattu lasku jo aluksi, jotta laskun pdf on sama kuin
		// varauskalenterissa oleva pdf
		bool voikotallentaa = tallennalasku(false);
		// If saving fails, no document is produced.
		if (!voikotallentaa) {
			return;
		}
		
		if (lasku != null) {
			List<Lasku> laskut = new List<Lasku>();
			// The reminder, or null for a plain invoice, stays attached to lasku after the
			// document is produced.
			lasku.maksuhuomautus = huomautus;
			laskut.Add(lasku);
			Lasku.luoXpsPdf(laskut,laskutapahtumat,suoritukset,false);
		}
	}
	
	void lahetaSahkopostiin(Maksuhuomautus huomautus) {
        if (!LicenseForm.SalliLaskunSahkopostitus) {
			MessageBoxEx milB = ServiceFactory.CreateMessageBox();
			milB.Caption = Translator.Translate("Yleiset","ei_oikeuksia_otsikko");
			milB.Text = Translator.Translate("Yleiset","ei_oikeuksia");
			milB.Show();
			return;
		}
		
		if (combo_asiakas.SelectedIndex < 0) {
			return;
		}
		// The address is taken from maksaja when one is set, otherwise from the selected customer,
		// and it must contain '@'.
		if ((maksaja != null && maksaja.Sahkoposti.IndexOf('@') < 0) ||
		    (maksaja == null && (combo_asiakas.SelectedItem as Asiakas).Sahkoposti.IndexOf('@') < 0)) {
			MessageBoxEx milB = ServiceFactory.CreateMessageBox();
			milB.Caption = Translator.Translate("Laskulomake","mail_ei_mailia_otsikko");
			milB.Text = Translator.Translate("Laskulomake","mail_ei_mailia");
			milB.Show();
			return;
		}
		
		// The box is checked before saving and stays checked even if the save below fails.
		check_lahetetty.Checked = true;
		
		// tallennetaan lomakkeelle varattu lasku jo aluksi, jotta laskun pdf on sama kuin
		// varauskalenterissa oleva pdf
		bool voikotallentaa = tallennalasku(false);
		if (!voikotallentaa) {
			return;
		}
		
		if (lasku != null) {
			List<Lasku> laskut = new List<Lasku>();
			lasku.maksuhuomautus = huomautus;
			laskut.Add(lasku);
			// With true, the returned key-value array feeds the e-mail form. A null result opens
			// no form.
			string[,] avain_arvo = Lasku.luoXpsPdf(laskut,laskutapahtumat,suoritukset,true);
			
			if (avain_arvo != null)
			{
				
				// luodaan sahkopostilomake
				SahkopostiLomake salomake = new SahkopostiLomake(avain_arvo, true);
				salomake.MdiParent = this.MdiParent;
				salomake.Show();
			}
		}
	}
	
	void PicturePdfClick(object sender, EventArgs e) {
		// luo pdf
		luoPdf(null);
	}
	
	void PictureSahkopostiClick(object sender, EventArgs e) {
		// lähetetään sähköposti
		lahetaSahkopostiin(null);
	}
	
	void ButtonHuomautusUusiClick(object sender, EventArgs e)
	{
		Maksuhuomautus huomautus = new Maksuhuomautus();
		listHuomautukset.Items.Add(huomautus);
		listHuomautukset.SelectedIndex = listHuomautukset.Items.Count-1;
	}
	
	void ButtonHuomautusPoistaClick(object sender, EventArgs e)
	{
		if (listHuomautukset.SelectedIndex >= 0)
		{
			Maksuhuomautus m = listHuomautukset.SelectedItem as Maksuhuomautus;
			// A reminder with Id 0 is only dropped from the list. Any other is queued in
			// poistettavatHuomautukset.
			if (m.Id != 0)
			{
				poistettavatHuomautukset.Add(m);
			}
			listHuomautukset.Items.Remove(m);
		}
	}
	
	void ButtonHuomautusPdfClick(object sender, EventArgs e)
	{
		if (listHuomautukset.SelectedIndex >= 0)
		{
			Maksuhuomautus huomautus = listHuomautukset.SelectedItem as Maksuhuomautus;
			luoPdf(huomautus);
		}
	}
	
	void ButtonHuomautusEmailClick(object sender, EventArgs e)
	{
		if (listHuomautukset.SelectedIndex >= 0)
		{
			Maksuhuomautus huomautus = listHuomautukset.SelectedItem as Maksuhuomautus;
			lahetaSahkopostiin(huomautus);
		}
	}
	
	void ButtonHuomautusTulostaClick(object sender, EventArgs e)
	{
		if (combo_asiakas.SelectedIndex < 0 || lasku == null) {
			return;
		}
		if (listHuomautukset.SelectedIndex < 0)
		{
			return;
		}

		// The page and event counters are reset so that each print job starts from zero.
		lasku.TulostusSivu=0;
		lasku.TapahtumiaTulostettu = 0;
		lasku.maksuhuomautus = listHuomautukset.SelectedItem as Maksuhuomautus;
		
		System.Drawing.Printing.PrintDocument printDoc = new System.Drawing.Printing.PrintDocument();
		printDoc.PrintPage += new System.Drawing.Printing.PrintPageEventHandler(this.tulostaLasku);
		PrintDialog printDlg = new PrintDialog();
		printDlg.Document = printDoc;
		try {
			if (printDlg.ShowDialog() == DialogResult.OK) {
				printDoc.Print();
			}
		} catch {
			// Any printing failure is only logged.
			log.Error("Laskun tulostaminen epäonnistui!");
		}
	}
	
	void ListHuomautuksetSelectedIndexChanged(object sender, EventArgs e)
	{
		if (listHuomautukset.SelectedIndex >= 0)
		{
			// Setting the text raises TextHuomautusViestiTextChanged, which writes the same value
			// back to the selected reminder.
			textHuomautusViesti.Text = (listHuomautukset.SelectedItem as Maksuhuomautus).Viesti;
		}
		else
		{
			textHuomautusViesti.Text = "";
		}
	}
	
	void TextHuomautusViestiTextChanged(object sender, EventArgs e)
	{
		if (listHuomautukset.SelectedIndex >= 0)
		{
			(listHuomautukset.SelectedItem as Maksuhuomautus).Viesti = textHuomautusViesti.Text;
		}
	}
	
	/// <summary>
	/// Clean up any resources being used.
	/// </summary>
	/// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
	protected override void Dispose(bool disposing) {
		if (disposing && (components != null)) {
			components.Dispose();
		}
		base.Dispose(disposing);
	}
	
}
