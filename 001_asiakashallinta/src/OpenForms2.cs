/*
 * Searches bookings, lists them in a grid, and lets the user open a booking, go to it in the
 * booking view, or print the list. Searches go through the SearchController created in the
 * constructor. Each result table passes through asetaDataTableDataGridiin, which adds text columns
 * for display, binds the table to the grid, and hides every column except a chosen set.
 * asetaPaallekkaiset takes another route: it builds the table directly from a list and hides the
 * search controls. The static avattu field holds the instance most recently constructed and is
 * cleared when a form closes. The print fields are reset in Button_tulostaClick and advanced page
 * by page in printDoc_PrintPage.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Data;
using System.Windows.Forms;

using asiakashallinta;
using log4net;
using Utils.MessageBoxExLib;

/**
 * Varaushakulomake
 */
public partial class OpenForms2 : BrivavikForm, ILocalizedForm {
	// logi
	private static readonly ILog log = LogManager.GetLogger(typeof(OpenForms2));

	// oliomuuttujat
	private static OpenForms2 avattu;
	/// <summary>
	/// Receives this form in the constructor. It runs the searches and, for tables built from a
	/// list, adds the employee name column.
	/// </summary>
	private SearchController kontrolleri;
	/// <summary>
	/// The table currently bound to the grid. It is null until the first binding and after a null
	/// result. The open and go-to handlers scan it for the selected varaus_id, and poistaPoistettu
	/// removes rows from it.
	/// </summary>
	private DataTable dataGridiin;

	// tulostus muuttujat
	private int tulostettujaYhteensa;
	/// <summary>
	/// Counts rows drawn on the current page. It is reset to 0 at the start of every page, while
	/// tulostettujaYhteensa carries on across pages.
	/// </summary>
	private int tulostettujaSivulle;
	/// <summary>
	/// Set once before printing and shown in each page header.
	/// </summary>
	private int sivujaYhteensa;
	/// <summary>
	/// The 1-based number of the page being drawn. It is incremented right after that page's header
	/// text is built.
	/// </summary>
	private int nykyinenSivu;

	/**
	 * Konstruktori.
	 */
	public OpenForms2() {
		// InitializeComponent must run first because paivitaTekstit writes to the controls it
		// creates. paivitaTekstit also fills the combo box, which the designer leaves empty.
		InitializeComponent();
		paivitaTekstit();
		LicenseChecker2.RegisterForm(this);

		// Overwrites any previous instance, so Avattu returns the form built last until
		// HakulomakeFormClosing sets the field back to null.
		avattu = this;

		kontrolleri = new SearchController(this);

		// tulosta nappuloilla on väliä
		if (!LicenseForm.AllowExportAccess) {
			// Without export access the print button is hidden, so Button_tulostaClick cannot be
			// reached.
			button_tulosta.Visible = false;
		}

		if (!LicenseForm.SalliPoistettujenNaytto) {
			// When hidden, the box keeps its designer default of unchecked. That false value is
			// still passed to every search.
			check_poistetut.Visible = false;
		}

		// The CheckedChanged handler is already wired at this point. If the saved value is true,
		// the change fires Check_edistynytCheckedChanged, which writes the same value back and
		// saves the settings.
		check_edistynyt.Checked = Settings.Lomake_varaushaku_kehittynyt;

		// The end picker keeps its default of the current day, and the search passes the end date
		// plus one day at midnight. The default range therefore covers seven calendar days, today
		// included: start = today minus 6 days at 00:00, end = tomorrow at 00:00.
		date_alku.Value = DateTime.Now.AddDays(-6);
	}

	/**
	 * Päivittää hakulomakkeen tekstit oikean kielisiksi
	 */
	private void paivitaTekstit() {
		// Every text is looked up by a section name and a key. "Yleiset" is used for the status
		// texts shared with other code paths.
		Text = Translator.Translate("Hakulomake", "form_otsikko");
		toolStripStatusLabel1.Text = Translator.Translate("Yleiset", "status_normaalitila");
		label_otsikko.Text = Translator.Translate("Hakulomake", "label_otsikko");
		label_harmaat.Text = Translator.Translate("Hakulomake", "label_harmaat");
		radio_asiakas.Text = Translator.Translate("Hakulomake", "radio_asiakas");
		radio_tyontekija.Text = Translator.Translate("Hakulomake", "radio_tyontekija");
		label2.Text = Translator.Translate("Hakulomake", "label_jata_tyhjaksi");
		check_paallek.Text = Translator.Translate("Hakulomake", "check_paallek");
		checkBox_menneet.Text = Translator.Translate("Hakulomake", "check_menneet");
		check_edistynyt.Text = Translator.Translate("Hakulomake", "check_edistynyt");
		nappula_avaa.Text = Translator.Translate("Hakulomake", "button_avaa");
		nappula_hae.Text = Translator.Translate("Hakulomake", "button_hae");
		nappula_mene_kohtaan.Text = Translator.Translate("Hakulomake", "button_mene_kohtaan");
		nappula_peruuta.Text = Translator.Translate("Hakulomake", "button_sulje");
		button_tulosta.Text = Translator.Translate("Hakulomake", "button_tulosta");
		check_poistetut.Text = Translator.Translate("Hakulomake", "check_poistetut");
		check_aikavali.Text = Translator.Translate("Hakulomake", "check_aikavali");
		// Each call appends two items. The constructor calls this method once, so index 0 and
		// index 1 are the only overlap modes read in Nappula_haeClick.
		combo_paallek.Items.Add(Translator.Translate("Hakulomake", "combo_paallek_0"));
		combo_paallek.Items.Add(Translator.Translate("Hakulomake", "combo_paallek_1"));
		// Index 0 is the default, so a search asks for no confirmation until the user picks index
		// 1.
		combo_paallek.SelectedIndex = 0;
	}

	/**
	 * Kutsutaan aloittaessa hakua
	 */
	public void tietoaHaetaan() {
		// The open and go-to buttons are disabled here but not re-enabled by tietoaEiHaeta. They
		// come back only when DataGrid_varausRowEnter runs.
		nappula_avaa.Enabled = false;
		nappula_mene_kohtaan.Enabled = false;
		nappula_peruuta.Enabled = false;
		nappula_hae.Enabled = false;
		toolStripProgressBar1.Visible = true;

		// indikoi jotenkin edistymistä
		toolStripProgressBar1.Value = 50;

		toolStripStatusLabel1.Text = Translator.Translate("Yleiset", "status_haku");
		// Update repaints the strip at once, so the status text appears even if the caller keeps
		// the UI thread busy until the search ends.
		statusStrip1.Update();
	}

	/**
	 * Kutsutaan lopettaessa hakua
	 */
	public void tietoaEiHaeta() {
		// Only the close and search buttons are restored, because the other two depend on a
		// selected row.
		nappula_peruuta.Enabled = true;
		nappula_hae.Enabled = true;
		toolStripProgressBar1.Visible = false;

		toolStripStatusLabel1.Text = Translator.Translate("Yleiset", "status_normaalitila");
	}

	/**
	 * Laittaa hakulomakkeen päällekkäisen varauksen näkymään.
	 */
	public void asetaPaallekkaiset(List<Varaus> lista) {
		// piilotetaan ylimääräiset osat
		check_aikavali.Visible = false;
		date_alku.Visible = false;
		date_loppu.Visible = false;
		label1.Visible = false;

		// This view only shows the rows passed in. Every control that feeds Nappula_haeClick is
		// hidden, including the search button itself.
		check_edistynyt.Visible = false;
		check_paallek.Visible = false;
		checkBox_menneet.Visible = false;
		check_poistetut.Visible = false;
		radio_asiakas.Visible = false;
		radio_tyontekija.Visible = false;
		boxi_hakuteksti.Visible = false;
		nappula_hae.Visible = false;
		label2.Visible = false;
		combo_paallek.Visible = false;

		// muutetaan ikkunan tekstit
		Text = Translator.Translate("Hakulomake", "form_otsikko_paallekkaiset");
		label_otsikko.Text = Translator.Translate("Hakulomake", "label_otsikko_paallekkaiset");

		// The list goes through the same display path as search results, after a table is built
		// from it.
		asetaVarausListaGridiin(lista);	
	}

	/**
	 * Asettaa listassa olevat varaukset dataGrid-komponenttiin.
	 */
	private void asetaVarausListaGridiin(List<Varaus> lista) {
		// An empty table with the booking schema. Each booking contributes one row created against
		// this same table, so the columns match.
		DataTable taulukko = Varaus.tableTyyppi();

		foreach (Varaus varaus in lista) {
			DataRow rivi = varaus.annaDataRow(taulukko);
			taulukko.Rows.Add(rivi);
		}

		// The returned table replaces the local one. The display code below needs its
		// "tyontekijan_nimi" column.
		taulukko = kontrolleri.lisaaTyontekijaNimet(taulukko);

		asetaDataTableDataGridiin(taulukko);
	}

	/**
	 * Asettaa tietotaulukon kuvakaavion mukaiseksi ja asettaa sen näkymään
	 * dataGrid-komponenttiin.
	 */
	public void asetaDataTableDataGridiin(DataTable taulukko) {
		// ei tuloksia
		if (taulukko == null) {
			// A null result unbinds the grid and leaves dataGridiin null, which poistaPoistettu
			// checks for.
			dataGridiin = taulukko;
			dataGrid_varaus.DataSource = dataGridiin;
			dataGrid_varaus.Refresh();
			return;
		}

		int toimipiste_id = -1;
		int palvelu_id = -1;
		int asiakas_id = -1;

		Toimipiste toimipiste = null;
		Palvelu palvelu = null;
		DataColumn sarake;

		// lisätään string tyyppisiä sarakkeita toimipisteelle, palvelulle
		// ja asiakkaalle
		sarake = new DataColumn("toimipiste");
		// The columns are added to the caller's table. Adding a name that already exists throws,
		// so a given table can pass through this method only once. Columns created by name alone
		// hold strings.
		taulukko.Columns.Add(sarake);

		sarake = new DataColumn("asiakas");
		taulukko.Columns.Add(sarake);

		sarake = new DataColumn("palvelu");
		taulukko.Columns.Add(sarake);

		sarake = new DataColumn("asiakas_id_naytettava");
		taulukko.Columns.Add(sarake);

		sarake = new DataColumn("asiakas_puhelin");
		taulukko.Columns.Add(sarake);

		sarake = new DataColumn("asiakas_sahkoposti");
		taulukko.Columns.Add(sarake);

		sarake = new DataColumn("asiakas_osoite");
		taulukko.Columns.Add(sarake);

		sarake = new DataColumn("asiakas_htunnus");
		taulukko.Columns.Add(sarake);

		// muutetaan sarakkeiden järjestystä jos uusi asiakaslomakenäkymä
		if (Settings.Asiakaslomake_uusi_nakyma) {
			// Each SetOrdinal call shifts the other columns, so the calls run in ascending
			// position: customer at 2, identifier text at 3, employee at 4, and so on. The grid
			// generates its columns in table order, so this sets the visible order. The
			// "tyontekijan_nimi", "teksti2" and "aikatunniste" columns must already exist.
			taulukko.Columns["asiakas"].SetOrdinal(2);
			taulukko.Columns["asiakas_htunnus"].SetOrdinal(3);
			taulukko.Columns["tyontekijan_nimi"].SetOrdinal(4);
			taulukko.Columns["teksti2"].SetOrdinal(5);
			taulukko.Columns["palvelu"].SetOrdinal(6);
			taulukko.Columns["aikatunniste"].SetOrdinal(7);
		}

		// haetaan jokaiselle rivin tietotyypille nimet
		foreach (DataRow rivi in taulukko.Rows) {
			// A missing value converts to empty text and Convert.ToInt32 throws on it. Such a row
			// is skipped and all of its added display columns stay empty.
			try {
				toimipiste_id = Convert.ToInt32(rivi["toimipiste_id"].ToString());
			} catch (Exception) {
				// ei tuloksia, ei tarvitse tehdä mitään
				continue;
			}

			toimipiste = ServiceFactory.annaToimipiste(toimipiste_id);
			rivi["toimipiste"] = toimipiste.ToString();
            
			// A row that fails here keeps the location text it was just given, but its service and
			// customer columns stay empty.
			try {
				palvelu_id = Convert.ToInt32(rivi["palvelu_id"].ToString());
			} catch (Exception) {
				// ei tuloksia, ei tarvitse tehdä mitään
				continue;
			}

			palvelu = ServiceFactory.annaPalvelu(palvelu_id);
			rivi["palvelu"] = palvelu.ToString();
            
			asiakas_id = Convert.ToInt32(rivi["asiakas_id"].ToString());
			Asiakas asiakas = ServiceFactory.annaAsiakas(asiakas_id);
			rivi["asiakas"] = asiakas;
            
			// The shown identifier drops the sign: an id of -42 is displayed as 42. The underlying
			// asiakas_id column keeps -42.
			rivi["asiakas_id_naytettava"] = Math.Abs(asiakas_id);

			// When no customer is found, the four contact columns keep no value.
			if (asiakas != null) {
				rivi["asiakas_puhelin"] = asiakas.Puhelinnumero;
				rivi["asiakas_sahkoposti"] = asiakas.Sahkoposti;
				rivi["asiakas_osoite"] = asiakas.Osoite;
				rivi["asiakas_htunnus"] = asiakas.Teksti5;
			}


		}

		// laitetaan varausten muutettu taulukko dataGrid-komponenttiin
		dataGridiin = taulukko;
		// Binding regenerates the grid columns and raises DataBindingComplete, which hides the
		// "poistettu" column. The handlers below still read hidden columns such as varaus_id by
		// name.
		dataGrid_varaus.DataSource = dataGridiin;

		// piilotetaan ylimääräiset sarakkeet
		foreach (DataGridViewColumn sarake2 in dataGrid_varaus.Columns)
			sarake2.Visible = false;

		// laitetaan näkyville vain se mitä halutaan
		dataGrid_varaus.Columns["aika_alkaa"].Visible = true;
		dataGrid_varaus.Columns["aika_alkaa"].HeaderText = Translator.Translate("Hakulomake", "column_aika_alkaa");

		dataGrid_varaus.Columns["aika_paattyy"].Visible = true;
		dataGrid_varaus.Columns["aika_paattyy"].HeaderText = Translator.Translate("Hakulomake", "column_aika_paattyy");

		dataGrid_varaus.Columns["toimipiste"].Visible = true;
		dataGrid_varaus.Columns["toimipiste"].HeaderText = Translator.Translate("Hakulomake", "column_toimipiste");

		dataGrid_varaus.Columns["tyontekijan_nimi"].Visible = true;
		dataGrid_varaus.Columns["tyontekijan_nimi"].HeaderText = Translator.Translate("Hakulomake", "column_tyontekija");

		dataGrid_varaus.Columns["asiakas"].Visible = true;
		dataGrid_varaus.Columns["asiakas"].HeaderText = Translator.Translate("Hakulomake", "column_asiakas");

		dataGrid_varaus.Columns["palvelu"].Visible = true;
		dataGrid_varaus.Columns["palvelu"].HeaderText = Translator.Translate("Hakulomake", "column_palvelu");

		// edistynyt
		if (check_edistynyt.Checked) {
			dataGrid_varaus.Columns["aikatunniste"].Visible = true;
			dataGrid_varaus.Columns["aikatunniste"].HeaderText = Translator.Translate("Hakulomake", "column_aikatunniste");

			dataGrid_varaus.Columns["asiakas_id_naytettava"].Visible = true;
			dataGrid_varaus.Columns["asiakas_id_naytettava"].HeaderText = Translator.Translate("Hakulomake", "column_asiakas_id");

			dataGrid_varaus.Columns["asiakas_puhelin"].Visible = true;
			dataGrid_varaus.Columns["asiakas_puhelin"].HeaderText = Translator.Translate("Hakulomake", "column_asiakas_puhelin");

			dataGrid_varaus.Columns["asiakas_sahkoposti"].Visible = true;
			dataGrid_varaus.Columns["asiakas_sahkoposti"].HeaderText = Translator.Translate("Hakulomake", "column_asiakas_sahkoposti");

			dataGrid_varaus.Columns["asiakas_osoite"].Visible = true;
			dataGrid_varaus.Columns["asiakas_osoite"].HeaderText = Translator.Translate("Hakulomake", "column_asiakas_osoite");

			dataGrid_varaus.Columns["asiakas_htunnus"].Visible = true;
			dataGrid_varaus.Columns["asiakas_htunnus"].HeaderText = Translator.Translate("Hakulomake", "column_asiakas_htunnus");

			dataGrid_varaus.Columns["teksti2"].Visible = true;
			dataGrid_varaus.Columns["teksti2"].HeaderText = Translator.Translate("Hakulomake", "column_teksti2");
		}

		// korostaa erikoissolut
		AppUtilities.HighlightSpecialCells(dataGrid_varaus);

		// muutetaan harmaiksi vahvistamattomat (default)
		muutaVahvistamattomatHarmaaksi();

		dataGrid_varaus.Refresh();
	}

	/**
	 * Muuttaa vahvistamattomat(poistettu==2) harmaaksi
	 */
	private void muutaVahvistamattomatHarmaaksi() {
		// The "poistettu" value is compared as text, and only rows equal to "2" are restyled.
		// Other rows keep their current style.
		foreach (DataGridViewRow rivi in dataGrid_varaus.Rows) {
			if (rivi.Cells["poistettu"].Value.ToString().Equals("2")) {
				rivi.DefaultCellStyle.BackColor = Color.Gainsboro;
				rivi.DefaultCellStyle.ForeColor = Color.Gray;
			}
		}
	}

	/**
	 * Poistaa merkityn varauksen dataGrid-komponentin rivin.
	 */
	public void poistaPoistettu(Varaus varaus) {
		// Rows.Find needs a primary key on varaus_id in the bound table. It returns null if the
		// booking is not listed, and before the first search there is no table at all.
		DataRow rivi = dataGridiin == null ? null : dataGridiin.Rows.Find(varaus.Varaus_id);
		// A row removed from the bound table also leaves the grid through data binding.
		if (rivi != null)
			dataGridiin.Rows.Remove(rivi);

		// poistuu rivin valituksi vuoksi nappuloita ei sammu
		// joten tehdään se tässä
		nappula_avaa.Enabled = false;
		nappula_mene_kohtaan.Enabled = false;
	}

	/**
	 * Sulkiessa -> päivitä Start formi
	 */
	void HakulomakeFormClosing(object sender, FormClosingEventArgs e) {
		// Clearing the static field makes Avattu return null once this form is closing.
		LicenseChecker2.UnregisterForm(this);
		avattu = null;
	}

	/**
	 * Avaa valitun varauksen uutena Varauslomakkeena
	 */
	private void Nappula_avaaClick(object sender, EventArgs e) {
		int varaus_id = 0;

		// valittu vain yksi
		if (dataGrid_varaus.SelectedRows.Count == 1) {
			// The cell must hold an int. The bound table is then scanned for a row with the same
			// id; if ids repeat, the last match wins.
			varaus_id = (int)dataGrid_varaus.SelectedRows[0].Cells["varaus_id"].Value;
			DataRow varaus_rivi = null;

			// haetaan rivi josta valittu varaus_id löytyy
			foreach (DataRow rivi in dataGridiin.Rows) {
				if (varaus_id == (int)rivi["varaus_id"])
					varaus_rivi = rivi;
			}

			// The Varaus is built from the bound row, which also carries the display columns added
			// in asetaDataTableDataGridiin.
			Varaus varaus = new Varaus(varaus_rivi);

			// avataan varauslomake edellisellä varauksella
			ReservationForm lomake = new ReservationForm();
			// The reservation table is built for the calendar day of the booking's start (the time
			// part is dropped) and for its location before the form is initialized with the
			// booking.
			lomake.MdiParent = (Form)ServiceFactory.GetMainForm();
			ReservationViewController factory = new ReservationViewController();
			factory.BuildReservationTable(varaus.Aika_alkaa.Date, varaus.Toimipiste_id);
			lomake.alustaVanha(varaus);

			// suljetaanko
			if (Settings.Sulje_hakulomake_varausta_avattaessa)
				Close();
		}
	}

	/**
	 * Hakee varaukset annetuilla ehdoilla
	 */
	private void Nappula_haeClick(object sender, EventArgs e) {
		// hidas haku varmistetaan käyttäjältä
		if (check_paallek.Checked) {
			// Only index 1 asks for confirmation. The search goes ahead unless the message box
			// returns "ei".
			if (combo_paallek.SelectedIndex == 1) {
				MessageBoxEx box = ServiceFactory.CreateConfirmMessageBox();
				box.Caption = Translator.Translate("Hakulomake", "hidas_toiminto_otsikko");
				box.Text = Translator.Translate("Hakulomake", "hidas_toiminto");
				if (box.Show() == "ei") {
					return;
				}
			}
		}
		
		// haetaan varaukset kontrollerin kautta
		kontrolleri.haeVaraus(boxi_hakuteksti.Text.Trim(),
		                      check_paallek.Checked ? combo_paallek.SelectedIndex : -1,
		                      checkBox_menneet.Checked,
		                      radio_tyontekija.Checked,
		                      check_poistetut.Checked,
		                      check_aikavali.Checked,
		                      date_alku.Value.Date,
		                      date_loppu.Value.AddDays(1).Date);
	}

	/**
	 * Siirtyy valitun varauksen kohtaan varausnäkymässä
	 */
	private void Nappula_mene_kohtaanClick(object sender, EventArgs e) {
		int varaus_id = 0;

		// valittu vain yksi
		if (dataGrid_varaus.SelectedRows.Count == 1) {
			// The checks below end the action, with a message, when the employee or location text
			// is empty or starts with '('.
			string tyontekija = (string)dataGrid_varaus.SelectedRows[0].Cells["tyontekijan_nimi"].Value;
			string tyontekijaOtsikko = Translator.Translate("Hakulomake", "virhe_tyontekija_otsikko");
			string toimipisteOtsikko = Translator.Translate("Hakulomake", "virhe_toimipiste_otsikko");

			// ei työntekijää
			if (tyontekija.Length < 1) {
				MessageBox.Show(Translator.Translate("Hakulomake", "virhe_ei_tyontekijaa"),
				                tyontekijaOtsikko,
				                MessageBoxButtons.OK);
				return;
			}

			// poistettu, aloittaa '('
			if (tyontekija.Substring(0, 1).Equals("(")) {
				MessageBox.Show(Translator.Translate("Hakulomake", "virhe_tyontekija_poistettu"),
				                tyontekijaOtsikko,
				                MessageBoxButtons.OK);
				return;
			}

			// This is the location text written into the row in asetaDataTableDataGridiin.
			string toimipiste = (string)dataGrid_varaus.SelectedRows[0].Cells["Toimipiste"].Value;

			// ei toimipistettä
			if (toimipiste.Length < 1) {
				MessageBox.Show(Translator.Translate("Hakulomake", "virhe_ei_toimipistetta"),
				                toimipisteOtsikko,
				                MessageBoxButtons.OK);
				return;
			}

			// poistettu, aloitta '('
			if (toimipiste.Substring(0, 1).Equals("(")) {
				MessageBox.Show(Translator.Translate("Hakulomake", "virhe_toimipiste_poistettu"),
				                toimipisteOtsikko,
				                MessageBoxButtons.OK);
				return;
			}

			varaus_id = (int)dataGrid_varaus.SelectedRows[0].Cells["varaus_id"].Value;
			DataRow varaus_rivi = null;

			// haetaan rivi josta valittu varaus_id löytyy
			foreach (DataRow rivi in dataGridiin.Rows) {
				if (varaus_id == (int)rivi["varaus_id"])
					varaus_rivi = rivi;
			}

			Varaus varaus = new Varaus(varaus_rivi);
			
			// The navigation call is wrapped in the busy state. Afterwards only close and search
			// are restored, and open and go-to stay disabled until a row is entered again.
			tietoaHaetaan();
			// With no application instance the navigation is skipped, but the form can still close
			// below.
			if (AppContext.Instance != null) {
				AppContext.Instance.mene(varaus);
			}
			tietoaEiHaeta();

			
			// suljetaanko
			if (Settings.Sulje_hakulomake_varausta_avattaessa)
				Close();
		}
	}

	/**
	 * Palauttaa tämän kertaisen avatun hakulomakkeen.
	 */
	public static OpenForms2 Avattu {
		// Both accessors use the same static field that the constructor and HakulomakeFormClosing
		// write.
		get { return avattu; }
		set { avattu = value; }
	}

	/**
	 * Sulkee lomakkeen.
	 */
	private void Nappula_peruutaClick(object sender, EventArgs e) {
		Close();
	}

	/**
	 * Kun rivi valitaan tulevat nappulat aktiivisiksi
	 */
	private void DataGrid_varausRowEnter(object sender, DataGridViewCellEventArgs e) {
		// Entering any row enables both buttons, whatever the number of rows.
		nappula_avaa.Enabled = true;
		nappula_mene_kohtaan.Enabled = true;
	}

	/**
	 * Kun rivi ei ole valittuna niin nappulat mennään pois
	 */
	private void DataGrid_varausRowLeave(object sender, DataGridViewCellEventArgs e) {
		// The buttons are disabled only when the grid reports no selected row.
		if (dataGrid_varaus.SelectedRows.Count == 0) {
			nappula_avaa.Enabled = false;
			nappula_mene_kohtaan.Enabled = false;
		}
	}

	private void DataGrid_varausDataBindingComplete(object sender, DataGridViewBindingCompleteEventArgs e) {
		// Runs after each binding, because generated columns come back visible.
		dataGrid_varaus.Columns["poistettu"].Visible = false;
	}
    
	private void dataGrid_varausSorted(object sender, EventArgs e) {
		// Runs again after every sort so that highlighting and greying match the new row order.
		AppUtilities.HighlightSpecialCells(dataGrid_varaus);
		
		// muutetaan harmaiksi vahvistamattomat (muutoksen jälkeen)
		muutaVahvistamattomatHarmaaksi();
	}
    
	/**
	 * Tulosta
	 */
	private void Button_tulostaClick(object sender, EventArgs e) {
		// An empty grid prints nothing and shows no dialog.
		if (dataGrid_varaus.Rows.Count == 0) {
			return;
		}
        
		// PrintPage is raised once per page, for as long as the handler sets HasMorePages.
		PrintDocument printDoc = new PrintDocument();
		printDoc.PrintPage +=
			new PrintPageEventHandler(printDoc_PrintPage);
        
		printDoc.DocumentName = "Varaukset";

		// Määritellään PrintDialog
		PrintDialog printDialog = new PrintDialog();
		printDialog.Document = printDoc;

		// Tilataan tulostus
		if (printDialog.ShowDialog() == DialogResult.OK) {
			// alustetaan muuttujat, koska useampi käyttökerta
			tulostettujaYhteensa = 0;
			nykyinenSivu = 1;
			// Counters are reset only after the dialog returns OK, just before printing. With 8
			// per page, 17 rows give ceil(17 / 8) = 3 pages holding 8, 8 and 1 rows.
			sivujaYhteensa = (int)Math.Ceiling((double)dataGrid_varaus.Rows.Count / (double)varauksiaPerSivu);
            
			// printataan
			printDoc.Print();
		}
	}
    
	/**
	 * Tulostuksen kontrollointi
	 */
	public void printDoc_PrintPage(object sender, PrintPageEventArgs e) {
		Graphics g = e.Graphics;
		// Called before any drawing, so every coordinate below uses the unit this method sets on
		// g.
		AppUtilities.asetaTulostusyksikko(g);
		// Each booking uses six lines of 20: five fields plus one gap, 120 in all. Eight bookings
		// starting at 80 end at 80 + 8 × 120 = 1040.
		int yPosition = 80; // joka sivun alussa
		int fontinkorkeus = 20;
		Font otsikkoFontti = new Font("Arial", 8, FontStyle.Bold);
		Font normaaliFontti1 = new Font("Arial", 12);
		Font normaaliFontti2 = new Font("Arial", 12);
		Pen normaaliViiva = new Pen(Color.Black, 1);
        
		// tulostetaan otsikko
		g.DrawString(Translator.Translate("Hakulomake", "tulostus_otsikko"), otsikkoFontti, Brushes.Black, 20, 20);
  
		// sivunumerointi oikeassa laidassa
		string sivu = Translator.Translate("Hakulomake", "tulostus_sivu") + nykyinenSivu + " / " + sivujaYhteensa;
		// The page label starts 80 units left of the page's right edge.
		g.DrawString(sivu, otsikkoFontti, Brushes.Black, e.PageBounds.Width - 80, 20);

		// yhdysviiva
		g.DrawLine(normaaliViiva, 10, 40, e.PageBounds.Width - 10, 40);
        
		// seuraavan sivun numero
		nykyinenSivu = nykyinenSivu + 1;
		// Only the per-page count is reset here. Rows continue from tulostettujaYhteensa, where
		// the previous page stopped.
		tulostettujaSivulle = 0;

		// Stops at the last grid row or after 8 rows on this page, whichever comes first.
		while (tulostettujaYhteensa < dataGrid_varaus.Rows.Count && tulostettujaSivulle < varauksiaPerSivu) {
			// Values are read from grid rows by column index, so the printout follows the grid's
			// current sort order, hidden columns included.
			DateTime aika_alkaa = (DateTime)dataGrid_varaus.Rows[tulostettujaYhteensa].Cells[dataGrid_varaus.Columns["aika_alkaa"].Index].Value;
			DateTime aika_paattyy = (DateTime)dataGrid_varaus.Rows[tulostettujaYhteensa].Cells[dataGrid_varaus.Columns["aika_paattyy"].Index].Value;
			string toimipiste = (string)dataGrid_varaus.Rows[tulostettujaYhteensa].Cells[dataGrid_varaus.Columns["toimipiste"].Index].Value;
			string tyontekija = (string)dataGrid_varaus.Rows[tulostettujaYhteensa].Cells[dataGrid_varaus.Columns["tyontekijan_nimi"].Index].Value;
			// Convert.ToString gives text for any cell value, with empty text for a missing one.
			string asiakas = Convert.ToString(dataGrid_varaus.Rows[tulostettujaYhteensa].Cells[dataGrid_varaus.Columns["asiakas"].Index].Value);
			string palvelu = (string)dataGrid_varaus.Rows[tulostettujaYhteensa].Cells[dataGrid_varaus.Columns["palvelu"].Index].Value;
            
			// muotoillaan aika stringiksi aikavälin pituuden mukaan
			string pit_str;
			// A booking that starts and ends on the same day prints the full start but only the
			// end time, for example "... 09:00 - 10:30". A booking spanning days prints the full
			// end as well. "ddd" is the abbreviated day name of the current culture.
			if (aika_alkaa.Date == aika_paattyy.Date) {
				pit_str = aika_alkaa.ToString("ddd dd.MM.yyyy HH:mm") + " - " + aika_paattyy.ToString("HH:mm");
			} else {
				pit_str = aika_alkaa.ToString("ddd dd.MM.yyyy HH:mm") + " - " + aika_paattyy.ToString("ddd dd.MM.yyyy HH:mm");
			}
            
            
			// tulostetaan kaikki stringit
			g.DrawString(Translator.Translate("Hakulomake", "tulostus_paiva"), normaaliFontti1, Brushes.Black, 40, yPosition);
			g.DrawString(pit_str, normaaliFontti2, Brushes.Black, 200, yPosition);
			yPosition = yPosition + fontinkorkeus;
            
			g.DrawString(Translator.Translate("Hakulomake", "tulostus_asiakas"), normaaliFontti1, Brushes.Black, 40, yPosition);
			g.DrawString(asiakas, normaaliFontti2, Brushes.Black, 200, yPosition);
			yPosition = yPosition + fontinkorkeus;
            
            
			g.DrawString(Translator.Translate("Hakulomake", "tulostus_tyontekija"), normaaliFontti1, Brushes.Black, 40, yPosition);
			g.DrawString(tyontekija, normaaliFontti2, Brushes.Black, 200, yPosition);
			yPosition = yPosition + fontinkorkeus;
            
            
			g.DrawString(Translator.Translate("Hakulomake", "tulostus_toimipiste"), normaaliFontti1, Brushes.Black, 40, yPosition);
			g.DrawString(toimipiste, normaaliFontti2, Brushes.Black, 200, yPosition);
			yPosition = yPosition + fontinkorkeus;
            
            
			g.DrawString(Translator.Translate("Hakulomake", "tulostus_palvelu"), normaaliFontti1, Brushes.Black, 40, yPosition);
			g.DrawString(palvelu, normaaliFontti2, Brushes.Black, 200, yPosition);
			yPosition = yPosition + fontinkorkeus;
            
            
			// rivin väliin jatkuun toinen rivinvaihto
			yPosition = yPosition + fontinkorkeus;

			// kasvatetaan
			tulostettujaYhteensa = tulostettujaYhteensa + 1;
			tulostettujaSivulle = tulostettujaSivulle + 1;
		}
        
		// onko tulostus ohi
		if (tulostettujaYhteensa == dataGrid_varaus.Rows.Count) {
			e.HasMorePages = false;
		} else {
			e.HasMorePages = true;
		}
	}

	/**
	 * Muutetaan edistynyt arvo
	 */
	private void Check_edistynytCheckedChanged(object sender, EventArgs e) {
		// Saved on every toggle. The current grid is not rebuilt.
		Settings.Lomake_varaushaku_kehittynyt = check_edistynyt.Checked;
		Settings.Save();
	}
	
	// focus
	void HakulomakeShown(object sender, EventArgs e) {
		// Focus is set on Shown rather than in the constructor, because the box cannot take focus
		// before the form is displayed.
		boxi_hakuteksti.Focus();
	}
}
