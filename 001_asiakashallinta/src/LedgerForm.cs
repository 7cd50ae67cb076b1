/*
 * Lists Lasku records from InvoiceRepository in a grid, filters them, and applies bulk actions to
 * the rows whose checkbox column is ticked. The lists laskut, laskutapahtumat and suoritukset are
 * shared state. suoritaHaku or the Shown handler fills them, lisaaGridiin reads them to compute
 * amounts, and each action maps a grid row back to its Lasku by matching the id in hidden column
 * 0. The actions mark records sent, record payments, soft-delete, print through a PrintDocument,
 * or build XPS/PDF attachments for e-mail through Lasku.luoXpsPdf. When a data call throws, the
 * error is logged and shown in a Huomiolomake dialog, and the action stops.
 */
using System;
using System.Windows.Forms;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using log4net;
using asiakashallinta;

public class LedgerForm : BrivavikForm
{
	/// <summary>
	/// Handlers write the caught exception's full text here before showing the error dialog.
	/// </summary>
	private static ILog log = LogManager.GetLogger(typeof(InvoiceForm));
	
	/// <summary>
	/// Holds the rows of the latest search or the list given to the constructor. Action handlers
	/// find the Lasku behind a grid row by a linear search on Lasku_id here, so a row whose id is
	/// not in this list is skipped without notice.
	/// </summary>
	List<Lasku> laskut = new List<Lasku>();
	/// <summary>
	/// Rebuilt from the ticked rows at each print or export. During printing, tulostettava is the
	/// index of the Lasku whose pages are currently being produced.
	/// </summary>
	List<Lasku> tulostettavat = new List<Lasku>();
	/// <summary>
	/// Transactions and payments loaded for the listed Lasku records. Amount calculations and
	/// printing filter them by Lasku_id. Button_maksetuiksiClick appends new payments to
	/// suoritukset so later calculations see them.
	/// </summary>
	List<Laskutapahtuma> laskutapahtumat = new List<Laskutapahtuma>();
	List<Maksusuoritus> suoritukset = new List<Maksusuoritus>();
	int tulostettava;
	/// <summary>
	/// Optional list from the constructor. When it is non-null, the Shown handler displays it
	/// instead of running a search.
	/// </summary>
	List<Lasku> liitettavat;
	
	private System.ComponentModel.IContainer components;
	private DataGridViewTextBoxColumn Column13;
	private ComboBox comboLahetetyt;
	private ComboBox comboMaksetut;
	private ComboBox comboPerinnassa;
	private TextBox text_haku;
	private Button buttonPoistaValinnat;
	private Label label_haku_ohje;
	private CheckBox checkPerinnassa;
	private CheckBox checkAikavali;
	private Button buttonPdf;
	private Button buttonMail;
	private HelpProvider helpProvider1;
	private PictureBox pictureBox1;
	private DataGridViewTextBoxColumn Column12;
	private Button button_yhteenveto;
	private Button button_valitse_kaikki;
	private DataGridViewTextBoxColumn Column11;
	private DataGridViewCheckBoxColumn Column10;
	private DataGridViewTextBoxColumn Column9;
	private DataGridViewTextBoxColumn Column8;
	private DataGridViewTextBoxColumn Column7;
	private DataGridViewTextBoxColumn Column6;
	private DataGridViewTextBoxColumn Column5;
	private DataGridViewTextBoxColumn Column4;
	private DataGridViewTextBoxColumn Column3;
	private DataGridViewTextBoxColumn Column2;
	private DataGridViewTextBoxColumn Column1;
	private Button button_sulje;
	private Button button_nayta;
	private Button button_poista;
	private Button button_tulosta;
	private Button button_lahetetyiksi;
	private Button button_maksetuiksi;
	private GroupBox group_muokkaa;
	private CheckBox check_lahetetyt;
	private CheckBox check_maksetut;
	private DateTimePicker date_alku;
	private DateTimePicker date_loppu;
	private Label label_vali;
	private Button button_hae;
	private GroupBox group_haku;
	private DataGridView dataGridView1;
	
	public LedgerForm(List<Lasku> lista)
	{
		liitettavat = lista;
		
		InitializeComponent();
		
		paivitaTekstit();
		
		// The default window runs from one month ago to now. suoritaHaku stretches the end date to
		// 23:59 of that day.
		date_alku.Value = DateTime.Now.AddMonths(-1);
		date_loppu.Value = DateTime.Now;
		
		// The three changing buttons stay enabled when AllowExtras is true. Otherwise they stay
		// enabled only when SecurityLevel equals 1 and SecurityChangeBilling is set. For example,
		// level 2 without extras disables all three.
		if (! ServiceFactory.AllowExtras && (Settings.SecurityLevel != 1 || ! Settings.SecurityChangeBilling))
		{
			button_lahetetyiksi.Enabled = false;
			button_maksetuiksi.Enabled = false;
			button_poista.Enabled = false;
		}
		
		// WinForms shows HelpButton only when both the maximize and minimize boxes are hidden.
		// MinimizeBox is already false from InitializeComponent, so MaximizeBox is turned off
		// here.
		if (Settings.Nayta_help_painike)
		{
			this.MaximizeBox = false;
			this.HelpButton = true;
		}
	}
	
	/// <summary>
	/// Sets all visible texts through Translator and fills the three filter combos. Each combo gets
	/// the "ei" entry at index 0 and "kylla" at index 1. suoritaHaku reads index 0 as "flag off"
	/// and any other index as "flag on". Called once from the constructor; a second call would add
	/// the items again.
	/// </summary>
	void paivitaTekstit()
	{
		this.Text = Translator.Translate("Laskuhakulomake", "form_otsikko");
		label_haku_ohje.Text = Translator.Translate("Laskuhakulomake", "label_haku_ohje");
		group_haku.Text = Translator.Translate("Laskuhakulomake", "group_haku");
		group_muokkaa.Text = Translator.Translate("Laskuhakulomake", "group_muokkaa");
		checkAikavali.Text = Translator.Translate("Laskuhakulomake", "check_aikavali");
		check_lahetetyt.Text = Translator.Translate("Laskuhakulomake", "check_lahetetyt");
		check_maksetut.Text = Translator.Translate("Laskuhakulomake", "check_maksetut");
		checkPerinnassa.Text = Translator.Translate("Laskuhakulomake", "check_perinnassa");
		button_hae.Text = Translator.Translate("Laskuhakulomake", "button_hae");
		button_lahetetyiksi.Text = Translator.Translate("Laskuhakulomake", "button_lahetetyiksi");
		button_maksetuiksi.Text = Translator.Translate("Laskuhakulomake", "button_maksetuiksi");
		button_tulosta.Text = Translator.Translate("Laskuhakulomake", "button_tulosta");
		button_poista.Text = Translator.Translate("Laskuhakulomake", "button_poista");
		button_nayta.Text = Translator.Translate("Laskuhakulomake", "button_nayta");
		button_sulje.Text = Translator.Translate("Laskuhakulomake", "button_sulje");
		button_valitse_kaikki.Text = Translator.Translate("Laskuhakulomake", "button_valitse_kaikki");
		buttonPoistaValinnat.Text = Translator.Translate("Laskuhakulomake", "button_poista_valinnat");
		button_yhteenveto.Text = Translator.Translate("Laskuhakulomake", "button_yhteenveto");
		buttonPdf.Text = Translator.Translate("Laskuhakulomake", "button_pdf");
		buttonMail.Text = Translator.Translate("Laskuhakulomake", "button_email");
		
		// These indices follow the order of Columns.AddRange in InitializeComponent, not the
		// ColumnN names. For example, index 5 is Column11 and index 12 is the checkbox Column10.
		// Column 0, the hidden id, gets no header.
		dataGridView1.Columns[1].HeaderText = Translator.Translate("Laskuhakulomake", "column_paiva");
		dataGridView1.Columns[2].HeaderText = Translator.Translate("Laskuhakulomake", "column_erapaiva");
		dataGridView1.Columns[3].HeaderText = Translator.Translate("Laskuhakulomake", "column_viitenro");
		dataGridView1.Columns[4].HeaderText = Translator.Translate("Laskuhakulomake", "column_tilinro");
		dataGridView1.Columns[5].HeaderText = Translator.Translate("Laskuhakulomake", "column_summa");
		dataGridView1.Columns[6].HeaderText = Translator.Translate("Laskuhakulomake", "column_maksettu");
		dataGridView1.Columns[7].HeaderText = Translator.Translate("Laskuhakulomake", "column_saaja");
		dataGridView1.Columns[8].HeaderText = Translator.Translate("Laskuhakulomake", "column_asiakas");
		dataGridView1.Columns[9].HeaderText = Translator.Translate("Laskuhakulomake", "column_maksaja");
		dataGridView1.Columns[10].HeaderText = Translator.Translate("Laskuhakulomake", "column_lahetetty");
		dataGridView1.Columns[11].HeaderText = Translator.Translate("Laskuhakulomake", "column_perinnassa");
		dataGridView1.Columns[12].HeaderText = Translator.Translate("Laskuhakulomake", "column_valinta");
			
		comboLahetetyt.Items.Add(Translator.Translate("Yleiset", "ei"));
		comboLahetetyt.Items.Add(Translator.Translate("Yleiset", "kylla"));
		comboLahetetyt.SelectedIndex = 1;
		
		comboMaksetut.Items.Add(Translator.Translate("Yleiset", "ei"));
		comboMaksetut.Items.Add(Translator.Translate("Yleiset", "kylla"));
		comboMaksetut.SelectedIndex = 0;
		
		comboPerinnassa.Items.Add(Translator.Translate("Yleiset", "ei"));
		comboPerinnassa.Items.Add(Translator.Translate("Yleiset", "kylla"));
		comboPerinnassa.SelectedIndex = 0;
	}
	
	/// <summary>
	/// The lists are cleared before querying. If a query throws, the method returns before the grid
	/// is cleared, so the old rows stay visible.
	/// </summary>
	void suoritaHaku()
	{
		laskut.Clear();
		laskutapahtumat.Clear();
		suoritukset.Clear();
		
		try
		{
			InvoiceRepository ldao = ServiceFactory.GetInvoiceRepository();
			
			if (checkAikavali.Checked)
			{
				// Adding 1439 minutes to the end date's midnight gives 23:59 of that day, so the
				// whole end day is included. For example, an end date of the 15th searches up to
				// the 15th at 23:59.
				laskut = ldao.annaValilta(text_haku.Text.Trim(), date_alku.Value.Date, date_loppu.Value.Date.AddMinutes(1439));
			}
			else
			{
				laskut = ldao.haeHakusanalla(text_haku.Text.Trim());
			}
			
			// Transactions and payments are fetched only when some Lasku was found. Otherwise both
			// lists stay empty after the Clear above.
			if (laskut.Count > 0)
			{
				IBillingTransactionService ltdao = ServiceFactory.GetBillingTransactionService();
				laskutapahtumat = ltdao.haeLaskuilla(laskut);
				
				IMaksusuoritusDAO msdao = ServiceFactory.annaMaksusuoritusDAO();
				suoritukset = msdao.haeLaskuilla(laskut);
			}
		}
		catch (Exception ex)
		{
			log.Error(ex.ToString());
			Huomiolomake lomake = new Huomiolomake(ex);
			lomake.ShowDialog();
			return;
		}
		
		dataGridView1.Rows.Clear();
		
		foreach (Lasku lasku in laskut)
		{
			// Soft-deleted records (Poistettu != 0) are never listed. Each of the three filters
			// passes when its checkbox is unchecked. With the defaults (sent filter off, paid
			// filter on at index 0, collection filter on at index 0), only unpaid records not in
			// collection appear. Paid status comes from maksettuKokonaan over the loaded payments
			// and transactions.
			if (lasku.Poistettu == 0)
			{
				if (! check_lahetetyt.Checked || (comboLahetetyt.SelectedIndex == 0 && lasku.Lahetetty == 0) || (comboLahetetyt.SelectedIndex != 0 && lasku.Lahetetty != 0))
				{
					if (! check_maksetut.Checked || (comboMaksetut.SelectedIndex == 0 && ! lasku.maksettuKokonaan(suoritukset, laskutapahtumat)) || (comboMaksetut.SelectedIndex != 0 && lasku.maksettuKokonaan(suoritukset, laskutapahtumat)))
					{
						if (! checkPerinnassa.Checked || (comboPerinnassa.SelectedIndex == 0 && lasku.Perinnassa == 0) || (comboPerinnassa.SelectedIndex != 0 && lasku.Perinnassa != 0))
						{
							lisaaGridiin(lasku);
						}
					}
				}
			}
		}
	}
	
	void lisaaGridiin(Lasku lasku)
	{
		object[] val = new object[13];
		
		val[0] = lasku.Lasku_id;
		val[1] = lasku.Paivamaara;
		val[2] = lasku.Erapaiva;
		val[3] = lasku.tulostaViitenumero();
		val[4] = lasku.Tilinumero;
		
		double summa = lasku.kokonaisSumma(laskutapahtumat);
		
		val[5] = summa.ToString("f2");
		
		double maksettu = lasku.maksettuYhteensa(laskutapahtumat, suoritukset);
		
		val[6] = maksettu.ToString("f2");
		val[7] = lasku.Saaja;
		
		// A missing customer leaves the cell empty. Otherwise the Asiakas object itself is stored,
		// and the grid displays its ToString.
		CustomerDao adao = new CustomerDao();
		
		Asiakas a = adao.annaAsiakas(lasku.Asiakas_id);
		
		if (a == null)
			val[8] = "";
		else
			val[8] = a;
		
		Asiakas maksaja = null;
			
		// A Maksaja_id of 0 or -1 means no separate payer, so no lookup is made.
		if (lasku.Maksaja_id != 0 && lasku.Maksaja_id != -1)
		{
			maksaja = adao.annaAsiakas(lasku.Maksaja_id);
		}
		
		if (maksaja != null)
			val[9] = maksaja;
		else
			val[9] = "";
		
		val[10] = lasku.Lahetetty == 0 ? Translator.Translate("Yleiset", "ei") : Translator.Translate("Yleiset", "kylla");
		val[11] = lasku.Perinnassa == 0 ? Translator.Translate("Yleiset", "ei") : Translator.Translate("Yleiset", "kylla");
		
		// The checkbox starts as the string "False". Convert.ToBoolean parses it, so the selection
		// loops read the row as unticked.
		val[12] = "False";
		
		dataGridView1.Rows.Add(val);

		// Rounding both values to cents keeps floating-point noise from colouring paid rows. For
		// example, summa 100.004 and maksettu 99.996 both round to 100.00 and stay black, while
		// 99.99 below 100.00 turns red.
		if (Math.Round(maksettu, 2) < Math.Round(summa, 2))
			dataGridView1.Rows[dataGridView1.Rows.Count - 1].Cells[6].Style.ForeColor = Color.Red;
	}
	
	void Button_haeClick(object sender, EventArgs e)
	{
		suoritaHaku();
	}
	
	void Button_suljeClick(object sender, EventArgs e)
	{
		this.Close();
	}
	
	/// <summary>
	/// MultiSelect is off, so at most one row can be selected. The matching Lasku opens in an
	/// InvoiceForm under the main form, the same as a double-click.
	/// </summary>
	void Button_naytaClick(object sender, EventArgs e)
	{
		if (dataGridView1.SelectedRows.Count == 1)
		{
			int id = Convert.ToInt32(dataGridView1.SelectedRows[0].Cells[0].Value);
			
			Lasku valittu = null;
			
			foreach (Lasku lasku in laskut)
			{
				if (lasku.Lasku_id == id)
				{
					valittu = lasku;
					break;
				}
			}
			
			if (valittu != null)
			{
				InvoiceForm lomake = new InvoiceForm(valittu);
				lomake.MdiParent = (Form)ServiceFactory.GetMainForm();
				lomake.Show();
			}
		}
	}

	/// <summary>
	/// The sent cell is set to yes for every ticked row first. Each matching Lasku then gets
	/// Lahetetty = 1 and is saved. The first failed save shows the error and ends the loop.
	/// </summary>
	void Button_lahetetyiksiClick(object sender, EventArgs e)
	{
		List<int> lahetettavat = new List<int>();
		
		foreach (DataGridViewRow row in dataGridView1.Rows)
		{
			if (Convert.ToBoolean(row.Cells[12].Value))
			{
				lahetettavat.Add(Convert.ToInt32(row.Cells[0].Value));
				row.Cells[10].Value = Translator.Translate("Yleiset", "kylla");
			}
		}
		
		InvoiceRepository ldao = ServiceFactory.GetInvoiceRepository();
		
		foreach (int id in lahetettavat)
		{
			foreach (Lasku lasku in laskut)
			{
				if (lasku.Lasku_id == id)
				{
					lasku.Lahetetty = 1;
					
					try
					{
						ldao.paivita(lasku);
					}
					catch (Exception ex)
					{
						log.Error(ex.ToString());
						Huomiolomake lomake = new Huomiolomake(ex);
						lomake.ShowDialog();
						return;
					}
					break;
				}
			}
		}
	}
	
	/// <summary>
	/// Sum and paid are read from each ticked row's grid text. The displayed paid value is then set
	/// equal to the sum and its colour reset. A payment is recorded only for the shortfall: summa
	/// 120.00 with maksettu 50.00 saves a Maksusuoritus of 70.00 dated today.
	/// </summary>
	void Button_maksetuiksiClick(object sender, EventArgs e)
	{
		List<int> maksettavat = new List<int>();
		List<double> summat = new List<double>();
		List<double> maksetutSummat = new List<double>();
		
		foreach (DataGridViewRow row in dataGridView1.Rows)
		{
			if (Convert.ToBoolean(row.Cells[12].Value))
			{
				maksettavat.Add(Convert.ToInt32(row.Cells[0].Value));
				summat.Add(Convert.ToDouble(row.Cells[5].Value));
				maksetutSummat.Add(Convert.ToDouble(row.Cells[6].Value));
				row.Cells[6].Value = row.Cells[5].Value;
				row.Cells[6].Style.ForeColor = Color.Black;
			}
		}

		IMaksusuoritusDAO mdao = ServiceFactory.annaMaksusuoritusDAO();
		
		for (int i = 0 ; i < maksettavat.Count ; i++)
		{
			foreach (Lasku lasku in laskut)
			{
				if (lasku.Lasku_id == maksettavat[i])
				{
					// A row whose paid amount already equals or exceeds its sum gets no new
					// payment.
					if (! (maksetutSummat[i] < summat[i]))
						break;
					
					try
					{
						Maksusuoritus o = new Maksusuoritus();
						o.Lasku_id = lasku.Lasku_id;
						o.Kirjaus_paiva = DateTime.Now.Date;
						o.Maksu_paiva = DateTime.Now.Date;
						o.Summa = summat[i] - maksetutSummat[i];
						o.Selite = "";
						o.Arkistointitunnus = "";
						o.Maksutapa_id = lasku.Maksutapa_id;
						
						mdao.tallenna(o);
						// Adding the saved payment here lets later summaries and printing include
						// it without a new search.
						suoritukset.Add(o);
					}
					catch (Exception ex)
					{
						log.Error(ex.ToString());
						Huomiolomake lomake = new Huomiolomake(ex);
						lomake.ShowDialog();
						return;
					}
					break;
				}
			}
		}
	}
	
	/// <summary>
	/// Collects the ticked Lasku objects in grid order and returns if none are ticked. The
	/// PrintDocument then raises PrintPage once per page, and tulostaLaskut walks through
	/// tulostettavat.
	/// </summary>
	void Button_tulostaClick(object sender, EventArgs e)
	{
		tulostettavat.Clear();
		
		foreach (DataGridViewRow row in dataGridView1.Rows)
		{
			if (Convert.ToBoolean(row.Cells[12].Value))
			{
				int id = Convert.ToInt32(row.Cells[0].Value);
				
				foreach (Lasku lasku in laskut)
				{
					if (id == lasku.Lasku_id)
					{
						tulostettavat.Add(lasku);
					}
				}
			}
		}
		
		if (tulostettavat.Count == 0)
			return;
		
		tulostettava = 0;
		
		// These per-Lasku paging counters are zeroed so the first Lasku starts from a fresh state.
		tulostettavat[tulostettava].TulostusSivu = 0;
		tulostettavat[tulostettava].TapahtumiaTulostettu = 0;
		
		PrintDocument pdoc = new PrintDocument();
		pdoc.PrintPage += new PrintPageEventHandler(tulostaLaskut);
		
		PrintDialog dialog = new PrintDialog();
		dialog.Document = pdoc;
		
		if (dialog.ShowDialog() == DialogResult.OK)
		{
			pdoc.Print();
		}
	}
	
	/// <summary>
	/// Prints one page of the current Lasku, passing only its transactions and payments that are
	/// not soft-deleted. After tulostaLasku, if the current Lasku has no more pages and others
	/// remain, the handler moves the index on and forces HasMorePages. For three Lasku records
	/// where the first needs two pages, calls 1–2 print index 0, call 3 prints index 1, and call 4
	/// prints index 2 and ends the job.
	/// </summary>
	void tulostaLaskut(Object sender, PrintPageEventArgs e)
	{
		Lasku lasku = tulostettavat[tulostettava];
		
		CustomerDao adao = new CustomerDao();
		
		Asiakas maksaja = null;
		
		if (lasku.Maksaja_id != 0 && lasku.Maksaja_id != -1)
		{
			maksaja = adao.annaAsiakas(lasku.Maksaja_id);
		}
		
		Asiakas asiakas = adao.annaAsiakas(lasku.Asiakas_id);
		
		// A placeholder customer with fixed names lets the page print even when the customer
		// lookup finds nothing.
		if (asiakas == null)
		{
			asiakas = new Asiakas();
			asiakas.Etunimi = "EI LÖYDY";
			asiakas.Sukunimi = "ASIAKASTA";
		}

		List<Laskutapahtuma> tapahtumat = new List<Laskutapahtuma>();
		
		foreach (Laskutapahtuma tapahtuma in laskutapahtumat)
		{
			if (tapahtuma.Poistettu != 1 && tapahtuma.Lasku_id == lasku.Lasku_id)
			{
				tapahtumat.Add(tapahtuma);
			}
		}
		
		List<Maksusuoritus> suor = new List<Maksusuoritus>();
		
		foreach (Maksusuoritus m in suoritukset)
		{
			if (m.Poistettu != 1 && m.Lasku_id == lasku.Lasku_id)
			{
				suor.Add(m);
			}
		}
		
		lasku.tulostaLasku(e, asiakas, maksaja, tapahtumat, suor);
		
		if (!e.HasMorePages && tulostettava < tulostettavat.Count - 1)
		{
			tulostettava += 1;
			tulostettavat[tulostettava].TulostusSivu = 0;
			tulostettavat[tulostettava].TapahtumiaTulostettu = 0;
			e.HasMorePages = true;
		}
	}

	/// <summary>
	/// Asks through a three-button box, and "peruuta" cancels. For each ticked id, the Lasku gets
	/// Poistettu = 1 and is saved. Its transactions are marked deleted for "poista", or detached by
	/// setting Lasku_id to 0 otherwise. Its payments are always marked deleted. A fresh search then
	/// rebuilds the grid, even if it was first filled from liitettavat.
	/// </summary>
	void Button_poistaClick(object sender, EventArgs e)
	{
		List<int> poistettavat = new List<int>();
		
		foreach (DataGridViewRow row in dataGridView1.Rows)
		{
			if (Convert.ToBoolean(row.Cells[12].Value))
			{
				poistettavat.Add(Convert.ToInt32(row.Cells[0].Value));
			}
		}
		
		if (poistettavat.Count == 0)
			return;
		
		Utils.MessageBoxExLib.MessageBoxEx box = Utils.MessageBoxExLib.MessageBoxExManager.CreateMessageBox(null);
		box.PlayAlsertSound = false;
		box.Font = new Font("Tahoma", 9);
		box.Caption = Translator.Translate("Laskuhakulomake", "vapauta_laskutapahtumat_otsikko");
		box.Text = Translator.Translate("Laskuhakulomake", "vapauta_laskutapahtumat");
		
		Utils.MessageBoxExLib.MessageBoxExButton poista = new Utils.MessageBoxExLib.MessageBoxExButton();
		poista.Text = Translator.Translate("Laskuhakulomake", "vapauta_laskutapahtumat_poista");
		poista.Value = "poista";
		
		Utils.MessageBoxExLib.MessageBoxExButton vapauta = new Utils.MessageBoxExLib.MessageBoxExButton();
		vapauta.Text = Translator.Translate("Laskuhakulomake", "vapauta_laskutapahtumat_vapauta");
		vapauta.Value = "vapauta";
		
		Utils.MessageBoxExLib.MessageBoxExButton peruuta = new Utils.MessageBoxExLib.MessageBoxExButton();
		peruuta.Text = Translator.Translate("Laskuhakulomake", "vapauta_laskutapahtumat_peruuta");
		peruuta.Value = "peruuta";
		
		box.AddButton(vapauta);
		box.AddButton(poista);
		box.AddButton(peruuta);
		
		string vastaus = box.Show();
		
		if (vastaus == "peruuta")
			return;
		
		InvoiceRepository ldao = ServiceFactory.GetInvoiceRepository();
		IBillingTransactionService ltdao = ServiceFactory.GetBillingTransactionService();
		IMaksusuoritusDAO mdao = ServiceFactory.annaMaksusuoritusDAO();
		
		foreach (int id in poistettavat)
		{
			foreach (Lasku lasku in laskut)
			{
				if (lasku.Lasku_id == id)
				{
					try
					{
						lasku.Poistettu = 1;
						ldao.paivita(lasku);
						
						foreach (Laskutapahtuma tapahtuma in laskutapahtumat)
						{
							if (lasku.Lasku_id == tapahtuma.Lasku_id)
							{
								if (vastaus == "poista")
								{
									tapahtuma.Poistettu = 1;
								}
								else
								{
									tapahtuma.Lasku_id = 0;
								}
								ltdao.paivita(tapahtuma);
							}
						}
						
						foreach (Maksusuoritus m in suoritukset)
						{
							if (lasku.Lasku_id == m.Lasku_id)
							{
								m.Poistettu = 1;
								mdao.paivita(m);
							}
						}
					}
					catch (Exception ex)
					{
						log.Error(ex.ToString());
						Huomiolomake lomake = new Huomiolomake(ex);
						lomake.ShowDialog();
						return;
					}
					break;
				}
			}
		}
		
		// suoritaHaku skips Poistettu records, so the deleted rows disappear from the rebuilt
		// grid.
		suoritaHaku();
	}

	/// <summary>
	/// Header clicks give a RowIndex of -1 and are ignored by the range check.
	/// </summary>
	void DataGridView1CellDoubleClick(object sender, DataGridViewCellEventArgs e)
	{
		if (e.RowIndex >= 0 && e.RowIndex < dataGridView1.Rows.Count)
		{
			int id = Convert.ToInt32(dataGridView1.Rows[e.RowIndex].Cells[0].Value);
			
			Lasku valittu = null;
			
			foreach (Lasku lasku in laskut)
			{
				if (lasku.Lasku_id == id)
				{
					valittu = lasku;
					break;
				}
			}
			
			if (valittu != null)
			{
				InvoiceForm lomake = new InvoiceForm(valittu);
				lomake.MdiParent = (Form)ServiceFactory.GetMainForm();
				lomake.Show();
			}
		}			
	}
	
	/// <summary>
	/// With a supplied list, laskut refers to the caller's list object, and every entry is shown
	/// without the search filters or the Poistettu check. An empty list leaves the grid empty and
	/// makes no data calls.
	/// </summary>
	void LaskuhakulomakeShown(object sender, EventArgs e)
	{
		if (liitettavat != null)
		{
			laskut = liitettavat;
			
			try
			{
				if (liitettavat.Count > 0)
				{
					IBillingTransactionService ltdao = ServiceFactory.GetBillingTransactionService();
					laskutapahtumat = ltdao.haeLaskuilla(liitettavat);
					
					IMaksusuoritusDAO msdao = ServiceFactory.annaMaksusuoritusDAO();
					suoritukset = msdao.haeLaskuilla(liitettavat);
				}
			}
			catch (Exception ex)
			{
				log.Error(ex.ToString());
				Huomiolomake lomake = new Huomiolomake(ex);
				lomake.ShowDialog();
				return;
			}
			
			foreach (Lasku lasku in liitettavat)
			{
				lisaaGridiin(lasku);
			}
		}
		else
		{
			suoritaHaku();
		}
	}
	
	/// <summary>
	/// Stores bool true, which Convert.ToBoolean reads the same way as the string values set by
	/// lisaaGridiin.
	/// </summary>
	void Button_valitse_kaikkiClick(object sender, EventArgs e)
	{
		foreach (DataGridViewRow row in dataGridView1.Rows)
		{
			row.Cells[12].Value = true;
		}
	}
	
	/// <summary>
	/// Every row currently in the grid is passed, whether ticked or not, together with the full
	/// transaction and payment lists.
	/// </summary>
	void Button_yhteenvetoClick(object sender, EventArgs e)
	{
		List<Lasku> valitut = new List<Lasku>();
		
		foreach (DataGridViewRow row in dataGridView1.Rows)
		{
			int id = Convert.ToInt32(row.Cells[0].Value);
			foreach (Lasku lasku in laskut)
			{
				if (id == lasku.Lasku_id)
				{
					valitut.Add(lasku);
				}
			}
		}
		
		LaskuYhteenvetolomake lomake = new LaskuYhteenvetolomake(valitut, laskutapahtumat, suoritukset);
		lomake.MdiParent = (Form)ServiceFactory.GetMainForm();
		lomake.Show();
	}
	
	void PictureBox1Click(object sender, EventArgs e)
	{
		Help.ShowHelp(this, "Asiakashallinta.chm", HelpNavigator.Topic, "Reskontra.htm");
	}
	
	/// <summary>
	/// Returns null when nothing is ticked, when a check fails, or when saving fails. For e-mail,
	/// every chosen Lasku needs an address containing '@'. The first one without stops the run with
	/// a message naming its reference number, before anything is marked. Otherwise all chosen
	/// records are saved as sent and their grid cells updated. The generated 2D string array is
	/// then returned.
	/// </summary>
	string[,] luoXpsPdf(bool postita)
	{
		tulostettavat.Clear();
		
		foreach (DataGridViewRow row in dataGridView1.Rows)
		{
			if (Convert.ToBoolean(row.Cells[12].Value))
			{
				int id = Convert.ToInt32(row.Cells[0].Value);
				
				foreach (Lasku lasku in laskut)
				{
					if (id == lasku.Lasku_id)
					{
						tulostettavat.Add(lasku);
					}
				}
			}
		}
		
		if (tulostettavat.Count == 0)
			return null;
		
		if (postita)
		{
			foreach (Lasku lasku in tulostettavat)
			{
				if (lasku.annaLaskunSahkoposti().IndexOf('@') < 0)
				{
					Utils.MessageBoxExLib.MessageBoxEx box2 = ServiceFactory.CreateMessageBox();
					box2.Caption = Translator.Translate("Laskuhakulomake", "mail_ei_mailia_otsikko");
					box2.Text = Translator.Translate("Laskuhakulomake", "mail_ei_mailia_1") + lasku.tulostaViitenumero() + Translator.Translate("Laskuhakulomake", "mail_ei_mailia_2");
					box2.Show();
					return null;
				}
			}
		}
		
		try
		{
			InvoiceRepository ldao = ServiceFactory.GetInvoiceRepository();
			
			foreach (Lasku lasku in tulostettavat)
			{
				lasku.Lahetetty = 1;
				ldao.paivita(lasku);
			}
			
			foreach (DataGridViewRow row in dataGridView1.Rows)
			{
				if (Convert.ToBoolean(row.Cells[12].Value))
				{
					row.Cells[10].Value = Translator.Translate("Yleiset", "kylla");
				}
			}
		}
		catch (Exception ex)
		{
			log.Error(ex.ToString());
			Huomiolomake lomake = new Huomiolomake(ex);
			lomake.ShowDialog();
			return null;
		}
		
		return Lasku.luoXpsPdf(tulostettavat, laskutapahtumat, suoritukset, postita);
	}
	
	/// <summary>
	/// Gated by LicenseForm.SalliLaskunSahkopostitus. The returned array is discarded, so only the
	/// marking and generation take effect.
	/// </summary>
	void ButtonPdfClick(object sender, EventArgs e)
	{
		if (! LicenseForm.SalliLaskunSahkopostitus)
		{
			Utils.MessageBoxExLib.MessageBoxEx box2 = ServiceFactory.CreateMessageBox();
			box2.Caption = Translator.Translate("Yleiset", "ei_oikeuksia_otsikko");
			box2.Text = Translator.Translate("Yleiset", "ei_oikeuksia");
			box2.Show();
			return;
		}
		
		luoXpsPdf(false);
	}
	
	/// <summary>
	/// Uses the same licence gate. The attachments open in a SahkopostiLomake placed under this
	/// form's MDI parent.
	/// </summary>
	void ButtonMailClick(object sender, EventArgs e)
	{
		if (! LicenseForm.SalliLaskunSahkopostitus)
		{
			Utils.MessageBoxExLib.MessageBoxEx box2 = ServiceFactory.CreateMessageBox();
			box2.Caption = Translator.Translate("Yleiset", "ei_oikeuksia_otsikko");
			box2.Text = Translator.Translate("Yleiset", "ei_oikeuksia");
			box2.Show();
			return;
		}
		
		string[,] liitteet = luoXpsPdf(true);
		
		if (liitteet != null)
		{
			SahkopostiLomake lomake = new SahkopostiLomake(liitteet, true);
			lomake.MdiParent = this.MdiParent;
			lomake.Show();
		}
	}
	
	void ButtonPoistaValinnatClick(object sender, EventArgs e)
	{
		foreach (DataGridViewRow row in dataGridView1.Rows)
		{
			row.Cells[12].Value = false;
		}
	}
	
	/// <summary>
	/// The combo is enabled only while its checkbox is checked. suoritaHaku ignores the combo while
	/// the checkbox is unchecked.
	/// </summary>
	void Check_lahetetytCheckedChanged(object sender, EventArgs e)
	{
		comboLahetetyt.Enabled = check_lahetetyt.Checked;
	}
	
	void Check_maksetutCheckedChanged(object sender, EventArgs e)
	{
		comboMaksetut.Enabled = check_maksetut.Checked;
	}
	
	void CheckPerinnassaCheckedChanged(object sender, EventArgs e)
	{
		comboPerinnassa.Enabled = checkPerinnassa.Checked;
	}
	
	protected override void Dispose(bool disposing)
	{
		if (disposing && components != null)
		{
			components.Dispose();
		}
		base.Dispose(disposing);
	}
	
	/// <summary>
	/// The AddRange order here fixes the column indices used throughout: 0 is the hidden id, 5 the
	/// sum, 6 paid, 10 sent, 11 in collection, and 12 the only editable column, the checkbox. The
	/// Shown event is wired here.
	/// </summary>
	private void InitializeComponent()
	{
		System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(LedgerForm));
		DataGridViewCellStyle dataGridViewCellStyle1 = new DataGridViewCellStyle();
		DataGridViewCellStyle dataGridViewCellStyle2 = new DataGridViewCellStyle();
		this.dataGridView1 = new DataGridView();
		this.group_haku = new GroupBox();
		this.comboPerinnassa = new ComboBox();
		this.comboMaksetut = new ComboBox();
		this.comboLahetetyt = new ComboBox();
		this.checkPerinnassa = new CheckBox();
		this.label_haku_ohje = new Label();
		this.checkAikavali = new CheckBox();
		this.button_hae = new Button();
		this.check_maksetut = new CheckBox();
		this.check_lahetetyt = new CheckBox();
		this.label_vali = new Label();
		this.date_loppu = new DateTimePicker();
		this.date_alku = new DateTimePicker();
		this.text_haku = new TextBox();
		this.group_muokkaa = new GroupBox();
		this.buttonMail = new Button();
		this.buttonPdf = new Button();
		this.button_maksetuiksi = new Button();
		this.button_lahetetyiksi = new Button();
		this.button_tulosta = new Button();
		this.button_poista = new Button();
		this.button_nayta = new Button();
		this.button_sulje = new Button();
		this.button_yhteenveto = new Button();
		this.button_valitse_kaikki = new Button();
		this.pictureBox1 = new PictureBox();
		this.helpProvider1 = new HelpProvider();
		this.buttonPoistaValinnat = new Button();
		this.Column1 = new DataGridViewTextBoxColumn();
		this.Column2 = new DataGridViewTextBoxColumn();
		this.Column3 = new DataGridViewTextBoxColumn();
		this.Column4 = new DataGridViewTextBoxColumn();
		this.Column5 = new DataGridViewTextBoxColumn();
		this.Column11 = new DataGridViewTextBoxColumn();
		this.Column9 = new DataGridViewTextBoxColumn();
		this.Column6 = new DataGridViewTextBoxColumn();
		this.Column7 = new DataGridViewTextBoxColumn();
		this.Column12 = new DataGridViewTextBoxColumn();
		this.Column8 = new DataGridViewTextBoxColumn();
		this.Column13 = new DataGridViewTextBoxColumn();
		this.Column10 = new DataGridViewCheckBoxColumn();
		((System.ComponentModel.ISupportInitialize)(this.dataGridView1)).BeginInit();
		this.group_haku.SuspendLayout();
		this.group_muokkaa.SuspendLayout();
		((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
		this.SuspendLayout();
		// 
		// dataGridView1
		// 
		this.dataGridView1.AllowUserToAddRows = false;
		this.dataGridView1.AllowUserToDeleteRows = false;
		this.dataGridView1.AllowUserToResizeRows = false;
		this.dataGridView1.Anchor = ((AnchorStyles)((((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right)));
		this.dataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
		this.dataGridView1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
		this.dataGridView1.Columns.AddRange(new DataGridViewColumn[] {
			this.Column1,
			this.Column2,
			this.Column3,
			this.Column4,
			this.Column5,
			this.Column11,
			this.Column9,
			this.Column6,
			this.Column7,
			this.Column12,
			this.Column8,
			this.Column13,
			this.Column10});
		this.helpProvider1.SetHelpKeyword(this.dataGridView1, "Reskontra.htm#Laskut");
		this.helpProvider1.SetHelpNavigator(this.dataGridView1, HelpNavigator.Topic);
		this.dataGridView1.Location = new Point(12, 24);
		this.dataGridView1.MultiSelect = false;
		this.dataGridView1.Name = "dataGridView1";
		this.dataGridView1.RowHeadersVisible = false;
		this.dataGridView1.ScrollBars = ScrollBars.Vertical;
		this.dataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
		this.helpProvider1.SetShowHelp(this.dataGridView1, true);
		this.dataGridView1.Size = new Size(840, 320);
		this.dataGridView1.TabIndex = 0;
		this.dataGridView1.CellDoubleClick += new DataGridViewCellEventHandler(this.DataGridView1CellDoubleClick);
		// 
		// group_haku
		// 
		this.group_haku.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Left)));
		this.group_haku.BackColor = Color.Lavender;
		this.group_haku.Controls.Add(this.comboPerinnassa);
		this.group_haku.Controls.Add(this.comboMaksetut);
		this.group_haku.Controls.Add(this.comboLahetetyt);
		this.group_haku.Controls.Add(this.checkPerinnassa);
		this.group_haku.Controls.Add(this.label_haku_ohje);
		this.group_haku.Controls.Add(this.checkAikavali);
		this.group_haku.Controls.Add(this.button_hae);
		this.group_haku.Controls.Add(this.check_maksetut);
		this.group_haku.Controls.Add(this.check_lahetetyt);
		this.group_haku.Controls.Add(this.label_vali);
		this.group_haku.Controls.Add(this.date_loppu);
		this.group_haku.Controls.Add(this.date_alku);
		this.group_haku.Controls.Add(this.text_haku);
		this.helpProvider1.SetHelpKeyword(this.group_haku, "Reskontra.htm#Haku");
		this.helpProvider1.SetHelpNavigator(this.group_haku, HelpNavigator.Topic);
		this.group_haku.Location = new Point(12, 350);
		this.group_haku.Name = "group_haku";
		this.helpProvider1.SetShowHelp(this.group_haku, true);
		this.group_haku.Size = new Size(479, 141);
		this.group_haku.TabIndex = 1;
		this.group_haku.TabStop = false;
		this.group_haku.Text = "haku";
		// 
		// comboPerinnassa
		// 
		this.comboPerinnassa.DropDownStyle = ComboBoxStyle.DropDownList;
		this.comboPerinnassa.FormattingEnabled = true;
		this.comboPerinnassa.Location = new Point(314, 81);
		this.comboPerinnassa.Name = "comboPerinnassa";
		this.comboPerinnassa.Size = new Size(53, 21);
		this.comboPerinnassa.TabIndex = 13;
		// 
		// comboMaksetut
		// 
		this.comboMaksetut.DropDownStyle = ComboBoxStyle.DropDownList;
		this.comboMaksetut.FormattingEnabled = true;
		this.comboMaksetut.Location = new Point(314, 60);
		this.comboMaksetut.Name = "comboMaksetut";
		this.comboMaksetut.Size = new Size(53, 21);
		this.comboMaksetut.TabIndex = 12;
		// 
		// comboLahetetyt
		// 
		this.comboLahetetyt.DropDownStyle = ComboBoxStyle.DropDownList;
		this.comboLahetetyt.Enabled = false;
		this.comboLahetetyt.FormattingEnabled = true;
		this.comboLahetetyt.Location = new Point(314, 39);
		this.comboLahetetyt.Name = "comboLahetetyt";
		this.comboLahetetyt.Size = new Size(53, 21);
		this.comboLahetetyt.TabIndex = 11;
		// 
		// checkPerinnassa
		// 
		this.checkPerinnassa.Checked = true;
		this.checkPerinnassa.CheckState = CheckState.Checked;
		this.checkPerinnassa.Location = new Point(138, 82);
		this.checkPerinnassa.Name = "checkPerinnassa";
		this.checkPerinnassa.Size = new Size(152, 20);
		this.checkPerinnassa.TabIndex = 10;
		this.checkPerinnassa.Text = "nayta perinnassa olevat";
		this.checkPerinnassa.UseVisualStyleBackColor = true;
		this.checkPerinnassa.CheckedChanged += new EventHandler(this.CheckPerinnassaCheckedChanged);
		// 
		// label_haku_ohje
		// 
		this.label_haku_ohje.Location = new Point(6, 57);
		this.label_haku_ohje.Name = "label_haku_ohje";
		this.label_haku_ohje.Size = new Size(126, 69);
		this.label_haku_ohje.TabIndex = 9;
		this.label_haku_ohje.Text = "hakuohje";
		this.label_haku_ohje.TextAlign = ContentAlignment.BottomLeft;
		// 
		// checkAikavali
		// 
		this.checkAikavali.Checked = true;
		this.checkAikavali.CheckState = CheckState.Checked;
		this.checkAikavali.Location = new Point(6, 13);
		this.checkAikavali.Name = "checkAikavali";
		this.checkAikavali.Size = new Size(126, 24);
		this.checkAikavali.TabIndex = 8;
		this.checkAikavali.Text = "hae aikavalilta";
		this.checkAikavali.UseVisualStyleBackColor = true;
		// 
		// button_hae
		// 
		this.button_hae.BackColor = Color.DeepSkyBlue;
		this.button_hae.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.button_hae.Location = new Point(373, 102);
		this.button_hae.Name = "button_hae";
		this.button_hae.Size = new Size(93, 31);
		this.button_hae.TabIndex = 6;
		this.button_hae.Text = "hae";
		this.button_hae.UseVisualStyleBackColor = false;
		this.button_hae.Click += new EventHandler(this.Button_haeClick);
		// 
		// check_maksetut
		// 
		this.check_maksetut.Checked = true;
		this.check_maksetut.CheckState = CheckState.Checked;
		this.check_maksetut.Location = new Point(138, 61);
		this.check_maksetut.Name = "check_maksetut";
		this.check_maksetut.Size = new Size(152, 20);
		this.check_maksetut.TabIndex = 7;
		this.check_maksetut.Text = "nayta maksetut";
		this.check_maksetut.UseVisualStyleBackColor = true;
		this.check_maksetut.CheckedChanged += new EventHandler(this.Check_maksetutCheckedChanged);
		// 
		// check_lahetetyt
		// 
		this.check_lahetetyt.Location = new Point(138, 40);
		this.check_lahetetyt.Name = "check_lahetetyt";
		this.check_lahetetyt.Size = new Size(152, 20);
		this.check_lahetetyt.TabIndex = 6;
		this.check_lahetetyt.Text = "nayta lahetetyt";
		this.check_lahetetyt.UseVisualStyleBackColor = true;
		this.check_lahetetyt.CheckedChanged += new EventHandler(this.Check_lahetetytCheckedChanged);
		// 
		// label_vali
		// 
		this.label_vali.Location = new Point(296, 14);
		this.label_vali.Name = "label_vali";
		this.label_vali.Size = new Size(12, 23);
		this.label_vali.TabIndex = 5;
		this.label_vali.Text = "-";
		this.label_vali.TextAlign = ContentAlignment.MiddleLeft;
		// 
		// date_loppu
		// 
		this.date_loppu.Location = new Point(314, 15);
		this.date_loppu.Name = "date_loppu";
		this.date_loppu.Size = new Size(152, 20);
		this.date_loppu.TabIndex = 4;
		// 
		// date_alku
		// 
		this.date_alku.Location = new Point(138, 15);
		this.date_alku.Name = "date_alku";
		this.date_alku.Size = new Size(152, 20);
		this.date_alku.TabIndex = 3;
		// 
		// text_haku
		// 
		this.text_haku.Location = new Point(138, 109);
		this.text_haku.Name = "text_haku";
		this.text_haku.Size = new Size(229, 20);
		this.text_haku.TabIndex = 2;
		// 
		// group_muokkaa
		// 
		this.group_muokkaa.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Left)));
		this.group_muokkaa.BackColor = Color.Lavender;
		this.group_muokkaa.Controls.Add(this.buttonMail);
		this.group_muokkaa.Controls.Add(this.buttonPdf);
		this.group_muokkaa.Controls.Add(this.button_maksetuiksi);
		this.group_muokkaa.Controls.Add(this.button_lahetetyiksi);
		this.group_muokkaa.Controls.Add(this.button_tulosta);
		this.group_muokkaa.Controls.Add(this.button_poista);
		this.group_muokkaa.Location = new Point(501, 350);
		this.group_muokkaa.Name = "group_muokkaa";
		this.group_muokkaa.Size = new Size(186, 141);
		this.group_muokkaa.TabIndex = 2;
		this.group_muokkaa.TabStop = false;
		this.group_muokkaa.Text = "muokkaa valittuja";
		// 
		// buttonMail
		// 
		this.buttonMail.Location = new Point(92, 75);
		this.buttonMail.Name = "buttonMail";
		this.buttonMail.Size = new Size(78, 23);
		this.buttonMail.TabIndex = 5;
		this.buttonMail.Text = "mail";
		this.buttonMail.UseVisualStyleBackColor = true;
		this.buttonMail.Click += new EventHandler(this.ButtonMailClick);
		// 
		// buttonPdf
		// 
		this.buttonPdf.Location = new Point(14, 74);
		this.buttonPdf.Name = "buttonPdf";
		this.buttonPdf.Size = new Size(75, 23);
		this.buttonPdf.TabIndex = 4;
		this.buttonPdf.Text = "pdf";
		this.buttonPdf.UseVisualStyleBackColor = true;
		this.buttonPdf.Click += new EventHandler(this.ButtonPdfClick);
		// 
		// button_maksetuiksi
		// 
		this.button_maksetuiksi.Location = new Point(14, 45);
		this.button_maksetuiksi.Name = "button_maksetuiksi";
		this.button_maksetuiksi.Size = new Size(156, 23);
		this.button_maksetuiksi.TabIndex = 3;
		this.button_maksetuiksi.Text = "merkitse maksetuiksi";
		this.button_maksetuiksi.UseVisualStyleBackColor = true;
		this.button_maksetuiksi.Click += new EventHandler(this.Button_maksetuiksiClick);
		// 
		// button_lahetetyiksi
		// 
		this.button_lahetetyiksi.Location = new Point(14, 16);
		this.button_lahetetyiksi.Name = "button_lahetetyiksi";
		this.button_lahetetyiksi.Size = new Size(156, 23);
		this.button_lahetetyiksi.TabIndex = 2;
		this.button_lahetetyiksi.Text = "merkitse lahetetyiksi";
		this.button_lahetetyiksi.UseVisualStyleBackColor = true;
		this.button_lahetetyiksi.Click += new EventHandler(this.Button_lahetetyiksiClick);
		// 
		// button_tulosta
		// 
		this.button_tulosta.BackColor = Color.DeepSkyBlue;
		this.button_tulosta.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.button_tulosta.Location = new Point(14, 103);
		this.button_tulosta.Name = "button_tulosta";
		this.button_tulosta.Size = new Size(75, 23);
		this.button_tulosta.TabIndex = 1;
		this.button_tulosta.Text = "tulosta";
		this.button_tulosta.UseVisualStyleBackColor = false;
		this.button_tulosta.Click += new EventHandler(this.Button_tulostaClick);
		// 
		// button_poista
		// 
		this.button_poista.BackColor = Color.Red;
		this.button_poista.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.button_poista.Location = new Point(92, 103);
		this.button_poista.Name = "button_poista";
		this.button_poista.Size = new Size(78, 23);
		this.button_poista.TabIndex = 0;
		this.button_poista.Text = "poista";
		this.button_poista.UseVisualStyleBackColor = false;
		this.button_poista.Click += new EventHandler(this.Button_poistaClick);
		// 
		// button_nayta
		// 
		this.button_nayta.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
		this.button_nayta.BackColor = Color.Lime;
		this.button_nayta.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.button_nayta.Location = new Point(693, 420);
		this.button_nayta.Name = "button_nayta";
		this.button_nayta.Size = new Size(159, 34);
		this.button_nayta.TabIndex = 3;
		this.button_nayta.Text = "nayta";
		this.button_nayta.UseVisualStyleBackColor = false;
		this.button_nayta.Click += new EventHandler(this.Button_naytaClick);
		// 
		// button_sulje
		// 
		this.button_sulje.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
		this.button_sulje.BackColor = Color.RoyalBlue;
		this.button_sulje.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.button_sulje.Location = new Point(693, 457);
		this.button_sulje.Name = "button_sulje";
		this.button_sulje.Size = new Size(159, 34);
		this.button_sulje.TabIndex = 4;
		this.button_sulje.Text = "sulje";
		this.button_sulje.UseVisualStyleBackColor = false;
		this.button_sulje.Click += new EventHandler(this.Button_suljeClick);
		// 
		// button_yhteenveto
		// 
		this.button_yhteenveto.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
		this.button_yhteenveto.Location = new Point(693, 350);
		this.button_yhteenveto.Name = "button_yhteenveto";
		this.button_yhteenveto.Size = new Size(88, 34);
		this.button_yhteenveto.TabIndex = 5;
		this.button_yhteenveto.Text = "yhteenveto";
		this.button_yhteenveto.UseVisualStyleBackColor = true;
		this.button_yhteenveto.Click += new EventHandler(this.Button_yhteenvetoClick);
		// 
		// button_valitse_kaikki
		// 
		this.button_valitse_kaikki.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
		this.button_valitse_kaikki.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
		this.button_valitse_kaikki.Location = new Point(787, 350);
		this.button_valitse_kaikki.Name = "button_valitse_kaikki";
		this.button_valitse_kaikki.Size = new Size(65, 34);
		this.button_valitse_kaikki.TabIndex = 6;
		this.button_valitse_kaikki.Text = "valitse kaikki";
		this.button_valitse_kaikki.UseVisualStyleBackColor = true;
		this.button_valitse_kaikki.Click += new EventHandler(this.Button_valitse_kaikkiClick);
		// 
		// pictureBox1
		// 
		this.pictureBox1.Anchor = ((AnchorStyles)((AnchorStyles.Top | AnchorStyles.Right)));
		this.pictureBox1.Image = ((Image)(resources.GetObject("pictureBox1.Image")));
		this.pictureBox1.Location = new Point(840, 2);
		this.pictureBox1.Name = "pictureBox1";
		this.pictureBox1.Size = new Size(20, 20);
		this.pictureBox1.TabIndex = 7;
		this.pictureBox1.TabStop = false;
		this.pictureBox1.Click += new EventHandler(this.PictureBox1Click);
		// 
		// helpProvider1
		// 
		this.helpProvider1.HelpNamespace = "Asiakashallinta.chm";
		// 
		// buttonPoistaValinnat
		// 
		this.buttonPoistaValinnat.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
		this.buttonPoistaValinnat.Location = new Point(693, 390);
		this.buttonPoistaValinnat.Name = "buttonPoistaValinnat";
		this.buttonPoistaValinnat.Size = new Size(159, 23);
		this.buttonPoistaValinnat.TabIndex = 8;
		this.buttonPoistaValinnat.Text = "poista valinnat";
		this.buttonPoistaValinnat.UseVisualStyleBackColor = true;
		this.buttonPoistaValinnat.Click += new EventHandler(this.ButtonPoistaValinnatClick);
		// 
		// Column1
		// 
		this.Column1.HeaderText = "Column1";
		this.Column1.Name = "Column1";
		this.Column1.ReadOnly = true;
		this.Column1.Visible = false;
		// 
		// Column2
		// 
		dataGridViewCellStyle1.Format = "d";
		dataGridViewCellStyle1.NullValue = null;
		this.Column2.DefaultCellStyle = dataGridViewCellStyle1;
		this.Column2.FillWeight = 75F;
		this.Column2.HeaderText = "paivamaara";
		this.Column2.Name = "Column2";
		this.Column2.ReadOnly = true;
		// 
		// Column3
		// 
		dataGridViewCellStyle2.Format = "d";
		dataGridViewCellStyle2.NullValue = null;
		this.Column3.DefaultCellStyle = dataGridViewCellStyle2;
		this.Column3.FillWeight = 75F;
		this.Column3.HeaderText = "erapaiva";
		this.Column3.Name = "Column3";
		this.Column3.ReadOnly = true;
		// 
		// Column4
		// 
		this.Column4.HeaderText = "viitenro";
		this.Column4.Name = "Column4";
		this.Column4.ReadOnly = true;
		// 
		// Column5
		// 
		this.Column5.HeaderText = "tilinro";
		this.Column5.Name = "Column5";
		this.Column5.ReadOnly = true;
		// 
		// Column11
		// 
		this.Column11.FillWeight = 75F;
		this.Column11.HeaderText = "summa";
		this.Column11.Name = "Column11";
		this.Column11.ReadOnly = true;
		// 
		// Column9
		// 
		this.Column9.FillWeight = 75F;
		this.Column9.HeaderText = "maksettu";
		this.Column9.Name = "Column9";
		this.Column9.ReadOnly = true;
		// 
		// Column6
		// 
		this.Column6.HeaderText = "saaja";
		this.Column6.Name = "Column6";
		this.Column6.ReadOnly = true;
		// 
		// Column7
		// 
		this.Column7.HeaderText = "asiakas";
		this.Column7.Name = "Column7";
		this.Column7.ReadOnly = true;
		// 
		// Column12
		// 
		this.Column12.HeaderText = "maksaja";
		this.Column12.Name = "Column12";
		this.Column12.ReadOnly = true;
		// 
		// Column8
		// 
		this.Column8.FillWeight = 75F;
		this.Column8.HeaderText = "lahetetty";
		this.Column8.Name = "Column8";
		this.Column8.ReadOnly = true;
		// 
		// Column13
		// 
		this.Column13.FillWeight = 80F;
		this.Column13.HeaderText = "perinnassa";
		this.Column13.Name = "Column13";
		this.Column13.ReadOnly = true;
		// 
		// Column10
		// 
		this.Column10.FillWeight = 75F;
		this.Column10.HeaderText = "valinta";
		this.Column10.Name = "Column10";
		// 
		// LedgerForm
		// 
		this.AutoScaleDimensions = new SizeF(6F, 13F);
		this.AutoScaleMode = AutoScaleMode.Font;
		this.ClientSize = new Size(864, 505);
		this.Controls.Add(this.buttonPoistaValinnat);
		this.Controls.Add(this.pictureBox1);
		this.Controls.Add(this.button_valitse_kaikki);
		this.Controls.Add(this.button_yhteenveto);
		this.Controls.Add(this.button_sulje);
		this.Controls.Add(this.button_nayta);
		this.Controls.Add(this.group_muokkaa);
		this.Controls.Add(this.group_haku);
		this.Controls.Add(this.dataGridView1);
		this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
		this.MinimizeBox = false;
		this.MinimumSize = new Size(880, 300);
		this.Name = "Laskuhakulomake";
		this.StartPosition = FormStartPosition.Manual;
		this.Text = "Laskuhakulomake";
		this.Shown += new EventHandler(this.LaskuhakulomakeShown);
		((System.ComponentModel.ISupportInitialize)(this.dataGridView1)).EndInit();
		this.group_haku.ResumeLayout(false);
		this.group_haku.PerformLayout();
		this.group_muokkaa.ResumeLayout(false);
		((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
		this.ResumeLayout(false);
	}
}
