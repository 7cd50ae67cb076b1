/*
 * Edits and prints a Suorakorvaus: header fields plus a grid of rows, each tied to a customer. The
 * constructor either shows a given claim and adds its rows, or fills the payer fields from company
 * settings and leaves suorakorvaus null until the first save. Rows enter the grid only through
 * lisaaRivit, from the loaded claim or from waiting rows fetched via the DAO, and every added row
 * object is kept in ladatutRivit. Saving reads the fields and grid back into suorakorvaus, stores
 * the header and then each row, and unlinks loaded rows no longer in the grid. Printing draws only
 * from suorakorvaus, over at most two pages laid over template images.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Windows.Forms;
using log4net;
using Utils;
using Utils.MessageBoxExLib;

namespace asiakashallinta
{
	/// <summary>
	/// Suorakorvauslomake-ikkuna.
	/// </summary>
	public partial class Suorakorvauslomake : BrivavikForm
	{
        /// <summary>
        /// Logs the full exception text before each error dialog this form shows.
        /// </summary>
        private static readonly ILog log = LogManager.GetLogger(typeof(Suorakorvauslomake));

        /// <summary>
        /// Handed to BackupManager when printing, so it can unpack each page's template image from
        /// its .dat file.
        /// </summary>
        private string salausavain = "ENCRYPTION_KEY_PLACEHOLDER";

        /// <summary>
        /// The row objects shown in the grid, so that saving keeps what the grid does not show
        /// (type, invoice or visit link) and can release rows removed from the claim.
        /// </summary>
        private List<SuorakorvausRivi> ladatutRivit = new List<SuorakorvausRivi>();
        
        /// <summary>
        /// Rows that fit on the first printed page; any rows beyond this go to page two.
        /// </summary>
        private int RivejaSivulla1 = 19;
		/// <summary>
		/// Most rows a claim may have when saved; with 19 on page one, page two holds at most 15.
		/// </summary>
		private int RivejaYhteensa = 34;

		/// <summary>
		/// Current page while printing, reset to 1 before each job and advanced by
		/// tulostaSuorakorvaus; it picks both the template file and the layout.
		/// </summary>
		private int TulostusSivu;
		
		/// <summary>
		/// The claim being edited; null for a new form until the first save creates it, which is
		/// why printing refuses to run before then.
		/// </summary>
		Suorakorvaus suorakorvaus;
		
		public Suorakorvauslomake(Suorakorvaus sk)
		{
			suorakorvaus = sk;
			
			// The controls must exist before their texts are translated or the fields are filled.
			InitializeComponent();
            paivitaTekstit();
						
			// With a claim, its header is shown and its rows added, which also records them in
			// ladatutRivit so a later save can unlink removed ones.
			if(sk != null)
			{
				taytaKentat();
				lisaaRivit(sk.Rivit);
			}
			else
			{
				// A new claim starts with the company's name, phone, address and first account as
				// payer details; the other fields stay blank.
				alustaYrityksenTiedot();
			}
		}
        
        private void paivitaTekstit()
        {
            Text = Translator.Translate("Suorakorvauslomake", "form_otsikko");
            label_antaja_nimi_puh.Text = Translator.Translate("Suorakorvauslomake", "label_antaja_nimi_puh");
            label_osoite.Text = Translator.Translate("Suorakorvauslomake", "label_osoite");
            label_iban_tilinro.Text = Translator.Translate("Suorakorvauslomake", "label_iban_tilinumero");
            label_tunniste.Text = Translator.Translate("Suorakorvauslomake", "label_tunniste");
            label_laatija_nimi_puh.Text = Translator.Translate("Suorakorvauslomake", "label_laatija_nimi_puh");
            label_bic_pankkitunniste.Text = Translator.Translate("Suorakorvauslomake", "label_bic_pankkitunniste");
            label_viitenro.Text = Translator.Translate("Suorakorvauslomake", "label_viitenro");
            label_paivamaara.Text = Translator.Translate("Suorakorvauslomake", "label_paiva");
            label_vaaka.Text = Translator.Translate("Suorakorvauslomake", "label_vaaka");
            button_tallenna.Text = Translator.Translate("Suorakorvauslomake", "button_tallenna");
            button_sulje.Text = Translator.Translate("Suorakorvauslomake", "button_sulje");
            button_tulosta.Text = Translator.Translate("Suorakorvauslomake", "button_tulosta");
            button_lisaa_odottavat.Text = Translator.Translate("Suorakorvauslomake", "button_lisaa_odottavat");
            // Column 0 holds the delete buttons, whose text comes from each row's cell value, so
            // its header stays empty; hidden columns 9 to 11 keep their designer headers.
            dataGridView1.Columns[0].HeaderText = "";
            dataGridView1.Columns[1].HeaderText = Translator.Translate("Suorakorvauslomake", "column_nro");
            dataGridView1.Columns[2].HeaderText = Translator.Translate("Suorakorvauslomake", "column_asiakas_nimi");
            dataGridView1.Columns[3].HeaderText = Translator.Translate("Suorakorvauslomake", "column_htunnus");
            dataGridView1.Columns[4].HeaderText = Translator.Translate("Suorakorvauslomake", "column_paiva");
            dataGridView1.Columns[5].HeaderText = Translator.Translate("Suorakorvauslomake", "column_erapaiva");
            dataGridView1.Columns[6].HeaderText = Translator.Translate("Suorakorvauslomake", "column_kustannukset");
            dataGridView1.Columns[7].HeaderText = Translator.Translate("Suorakorvauslomake", "column_korvaus");
            dataGridView1.Columns[8].HeaderText = Translator.Translate("Suorakorvauslomake", "column_omavastuu");
        }
			
		/// <summary>
		/// Copies the stored header into the controls; lueKentat writes the same eight fields back,
		/// so the two must stay in step.
		/// </summary>
		private void taytaKentat()
		{
			text_antaja_nimi_puh.Text = suorakorvaus.Antaja_nimi_puh;
			text_osoite.Text = suorakorvaus.Osoite;
			text_iban_tilinro.Text = suorakorvaus.Iban_tilinro;
			text_tunniste.Text = suorakorvaus.Tunniste;
			text_laatija_nimi_puh.Text = suorakorvaus.Laatija_nimi_puh;
			text_bic_pankkitunniste.Text = suorakorvaus.Bic_pankkitunniste;
			text_viitenro.Text = suorakorvaus.Viitenro;
			date_paivamaara.Value = suorakorvaus.Paivamaara;
		}
		
		private void alustaYrityksenTiedot()
		{
			text_antaja_nimi_puh.Text = Settings.CompanyName + " " + Settings.CompanyPhone;
			// Address parts are joined with single spaces into one line.
			text_osoite.Text = Settings.CompanyAddress + " " + Settings.CompanyPostCode + " " + Settings.CompanyPostPlace;
			text_iban_tilinro.Text = Settings.Account1Number;
			text_bic_pankkitunniste.Text = Settings.Tili1_bic;
		}
		
		/// <summary>
		/// Overwrites the header of suorakorvaus from the controls; it runs before the rows are
		/// checked, so the object keeps the new header even if the save stops on a row error.
		/// </summary>
		private void lueKentat()
		{
			suorakorvaus.Antaja_nimi_puh = text_antaja_nimi_puh.Text;
			suorakorvaus.Osoite = text_osoite.Text;
			suorakorvaus.Iban_tilinro = text_iban_tilinro.Text;
			suorakorvaus.Tunniste = text_tunniste.Text;
			suorakorvaus.Laatija_nimi_puh = text_laatija_nimi_puh.Text;
			suorakorvaus.Bic_pankkitunniste = text_bic_pankkitunniste.Text;
			suorakorvaus.Viitenro = text_viitenro.Text;
			suorakorvaus.Paivamaara = date_paivamaara.Value;
		}
		
		/// <summary>
		/// Rebuilds suorakorvaus.Rivit from the grid in display order and returns false at the
		/// first row whose cells fail to convert, leaving Rivit with only the rows read so far.
		/// </summary>
		private bool lueRivit()
		{
			if(suorakorvaus.Rivit != null)
			{
				suorakorvaus.Rivit.Clear();
			}
			else
			{
				suorakorvaus.Rivit = new List<SuorakorvausRivi>();
			}
			
			foreach (DataGridViewRow row in dataGridView1.Rows)
			{
				SuorakorvausRivi rivi = null;
				
				try
				{
					// The hidden id links a grid row back to its loaded object, so fields the grid
					// does not show survive the save; an id of 0 never matches, so such rows get a
					// new object.
					int rivi_id = Convert.ToInt32(row.Cells[9].Value);
					rivi = ladatutRivit.Find(r => r.Suorakorvausrivi_id != 0 && r.Suorakorvausrivi_id == rivi_id);
					if (rivi == null)
					{
						rivi = new SuorakorvausRivi();
					}
					rivi.Numero = Convert.ToInt32(row.Cells[1].Value); //hae integer-arvo TableCell Value propertysta
					rivi.Kateismaksu_paiva = Convert.ToDateTime(row.Cells[4].Value); //hae datetime-arvo TableCell Value propertysta
					rivi.Tilisiirron_erapaiva = Convert.ToDateTime(row.Cells[5].Value); //hae datetime-arvo TableCell Value propertysta
					rivi.Kustannukset = Convert.ToDouble(row.Cells[6].Value); //hae double-arvo TableCell Value propertysta
					rivi.Korvaus = Convert.ToDouble(row.Cells[7].Value); //hae double-arvo TableCell Value propertysta
					rivi.Omavastuu = Convert.ToDouble(row.Cells[8].Value); //hae double-arvo TableCell Value propertysta
					// Written back even for reused objects; it stays 0 for rows never stored, so
					// the save inserts them.
					rivi.Suorakorvausrivi_id = Convert.ToInt32(row.Cells[9].Value);
					rivi.Asiakas_id = Convert.ToInt32(row.Cells[10].Value);
					// Column 11 holds the Asiakas object placed there by lisaaRivit; a null cell
					// gives a null customer.
					rivi.Asiakas = (Asiakas)(row.Cells[11].Value);
					
					suorakorvaus.Rivit.Add(rivi);
				}
				catch(Exception)
				{
					return false;
				}
			}
			
			return true;
		}

		/// <summary>
		/// Adds rows to the grid in Numero order, skipping any whose id is already shown, so
		/// fetching waiting rows twice does not duplicate them.
		/// </summary>
		private void lisaaRivit(List<SuorakorvausRivi> rivit)
        {
            // Sorts the caller's list in place; the grid numbers assigned below still continue
            // from the grid's current count.
            rivit.Sort((r1, r2) => r1.Numero.CompareTo(r2.Numero));

            Asiakas[] asiakkaat;

            // All customers are looked up before any row is added, so a lookup error leaves the
            // grid unchanged.
            try
            {
                asiakkaat = new Asiakas[rivit.Count];

                CustomerRepository2 memdb = ServiceFactory.GetCustomerRepository();

                // haetaan kaikkien suorakorvausrivien asiakkaiden tiedot ja talletetaan
                // asiakkaat-taulukkoon
                for (int i = 0; i < rivit.Count; i++)
                {
                    asiakkaat[i] = memdb.annaAsiakas(rivit[i].Asiakas_id);
                }
            }
            catch (Exception ex)
            {
                log.Error(ex.ToString());
                Huomiolomake huomiolomake = new Huomiolomake(ex);
                huomiolomake.ShowDialog();
                return;
            }

            for (int i = 0; i < rivit.Count; ++i)
            {
                SuorakorvausRivi rivi = rivit[i];
                Asiakas asiakas = asiakkaat[i];
                bool loydetty = false;
                foreach (DataGridViewRow row in dataGridView1.Rows)
                {
                    // Convert.ToInt32 turns a null cell into 0; the match is by row id alone.
                    if (rivi.Suorakorvausrivi_id == Convert.ToInt32(row.Cells[9].Value))
                    {
                        loydetty = true;
                        break;
                    }
                }
                if (!loydetty)
                {
                    Object[] rivi_data = new Object[12];
                    rivi_data[0] = Translator.Translate("Suorakorvauslomake", "column_poista");
                    // Numbers continue from the grid: with 3 rows shown the next row gets 4,
                    // whatever its stored Numero was.
                    rivi_data[1] = (dataGridView1.Rows.Count + 1);
                    if (asiakas != null)
                    {
                        rivi_data[2] = asiakas.Sukunimi + " " + asiakas.Etunimi;
                        rivi_data[3] = asiakas.Teksti5;
                        rivi_data[10] = asiakas.Asiakas_id;
                    }
                    else
                    {
                        rivi_data[2] = "";
                        rivi_data[3] = "";
                        // Without a customer the name and identity cells stay blank and the hidden
                        // customer id is 0.
                        rivi_data[10] = 0;
                    }
                    rivi_data[4] = rivi.Kateismaksu_paiva;
                    rivi_data[5] = rivi.Tilisiirron_erapaiva;
                    rivi_data[6] = rivi.Kustannukset;
                    rivi_data[7] = rivi.Korvaus;
                    rivi_data[8] = rivi.Omavastuu;
                    rivi_data[9] = rivi.Suorakorvausrivi_id;
                    // The object itself goes into the hidden column so lueRivit can restore
                    // rivi.Asiakas and printing can draw the name and Teksti5.
                    rivi_data[11] = asiakas;
                    // Every row object ever shown stays in this list, even after its grid row is
                    // removed, so the save can find rows to unlink.
                    ladatutRivit.Add(rivi);
                    rivi.Asiakas = asiakas;
                    dataGridView1.Rows.Add(rivi_data);
                }
            }

		}
		
		/// <summary>
		/// Sulje ikkuna.
		/// </summary>
		void Button_suljeClick(object sender, EventArgs e)
		{
			Close();
		}
		
		/// <summary>
		/// Tallenna suorakorvauslomake ja suorakorvausrivit
		/// </summary>
		void Button_tallennaClick(object sender, EventArgs e)
		{
			// An empty grid is refused before anything is created or read.
			if(dataGridView1.Rows.Count == 0)
			{
				MessageBoxEx msgBoxEx = ServiceFactory.CreateMessageBox();
				msgBoxEx.Caption = Translator.Translate("Suorakorvauslomake", "ei_riveja_otsikko");
				msgBoxEx.Text = Translator.Translate("Suorakorvauslomake", "ei_riveja_teksti");
				msgBoxEx.Show();
				return;
			}
			
			if(suorakorvaus == null)
			{
				// First save of a new form; its Suorakorvaus_id is then 0, so the header is
				// inserted below.
				suorakorvaus = new Suorakorvaus();
			}
			
			lueKentat();
			if(!lueRivit())
			{
				MessageBoxEx msgBoxEx = ServiceFactory.CreateMessageBox();
				msgBoxEx.Caption = Translator.Translate("Suorakorvauslomake", "virheita_otsikko");
				msgBoxEx.Text = Translator.Translate("Suorakorvauslomake", "virheita_teksti");
				msgBoxEx.Show();
				return;
			}
			// Checked after reading, so the count matches what would be stored; for example 35
			// rows are refused and nothing is written.
			if(suorakorvaus.Rivit.Count > RivejaYhteensa)
			{
				MessageBoxEx msgBoxEx = ServiceFactory.CreateMessageBox();
				msgBoxEx.Caption = Translator.Translate("Suorakorvauslomake", "liikaa_riveja_otsikko");
				msgBoxEx.Text = Translator.Translate("Suorakorvauslomake", "liikaa_riveja_1") + RivejaYhteensa + Translator.Translate("Suorakorvauslomake", "liikaa_riveja_2");
				msgBoxEx.Show();
				return;
			}

            try
            {
                ISuorakorvausDAO skdao = ServiceFactory.annaSuorakorvausDAO();
                ISuorakorvausRiviDAO skrividao = ServiceFactory.annaSuorakorvausriviDAO();

                // An id of 0 means the header was never stored, so it is inserted; otherwise it is
                // updated.
                if (suorakorvaus.Suorakorvaus_id == 0)
                {
                    skdao.tallenna(suorakorvaus);
                }
                else
                {
                    skdao.paivita(suorakorvaus);
                }

                foreach (SuorakorvausRivi rivi in suorakorvaus.Rivit)
                {
                    // Each row takes the header's id only after the header is stored, so the
                    // header must be written first; rows with id 0 are inserted, others updated.
                    rivi.Suorakorvaus_id = suorakorvaus.Suorakorvaus_id;
                    if (rivi.Suorakorvausrivi_id == 0)
                    {
                        skrividao.tallenna(rivi);
                    }
                    else
                    {
                        skrividao.paivita(rivi);
                    }
                }
                // Rows removed from the grid leave the claim and wait for a claim again.
                foreach (SuorakorvausRivi rivi in ladatutRivit)
                {
                    // Only stored rows still linked to this claim's id are unlinked; Contains
                    // finds kept rows because lueRivit puts the same objects from ladatutRivit
                    // into Rivit.
                    if (rivi.Suorakorvaus_id == suorakorvaus.Suorakorvaus_id && rivi.Suorakorvausrivi_id != 0 && !suorakorvaus.Rivit.Contains(rivi))
                    {
                        rivi.Suorakorvaus_id = 0;
                        skrividao.paivita(rivi);
                    }
                }

                MessageBoxEx msgBoxEx = ServiceFactory.CreateMessageBox();
                msgBoxEx.Caption = Translator.Translate("Suorakorvauslomake", "tallennus_otsikko");
                msgBoxEx.Text = Translator.Translate("Suorakorvauslomake", "tallennus_teksti");
                msgBoxEx.Show();
            }
            catch (Exception ex)
            {
                // Any failure of the DAO calls ends the save here; it is logged and shown in
                // Huomiolomake.
                log.Error(ex.ToString());
                Huomiolomake huomiolomake = new Huomiolomake(ex);
                huomiolomake.ShowDialog();
            }
		}
		
		/// <summary>
		/// Tulosta suorakorvauslomake
		/// </summary>
        void Button_tulostaClick(object sender, EventArgs e)
        {
            // Demo licences cannot print at all.
            if (LicenseForm.IsDemo)
            {
                MessageBoxEx msgBoxEx = ServiceFactory.CreateMessageBox();
                msgBoxEx.Caption = Translator.Translate("Suorakorvauslomake", "demo_tulostus_otsikko");
                msgBoxEx.Text = Translator.Translate("Suorakorvauslomake", "demo_tulostus");
                msgBoxEx.Show();
                return;
            }

            // The page handler reads only from suorakorvaus, which exists for a loaded claim or
            // after a save; field or grid edits made since then are not printed.
            if (suorakorvaus == null)
            {
                MessageBoxEx msgBoxEx = ServiceFactory.CreateMessageBox();
                msgBoxEx.Caption = Translator.Translate("Suorakorvauslomake", "tulostus_tallenna_otsikko");
                msgBoxEx.Text = Translator.Translate("Suorakorvauslomake", "tulostus_tallenna");
                msgBoxEx.Show();
                return;
            }

            PrintDocument pd = new PrintDocument();
            // tulostaSuorakorvaus runs once per page until it sets HasMorePages to false.
            pd.PrintPage += new PrintPageEventHandler(tulostaSuorakorvaus);
            PrintDialog pdialog = new PrintDialog();
            pdialog.Document = pd;
            // The form and its coordinates are laid out for landscape A4.
            pd.DefaultPageSettings.Landscape = true;
            // Reset before every job so a second print starts again from page one's template and
            // layout.
            TulostusSivu = 1;

            if (pdialog.ShowDialog() == DialogResult.OK)
            {
                pd.Print();
            }
        }

        /// <summary>
        /// Draws one page: the template for TulostusSivu, the page counter, header fields, a slice
        /// of rows and totals, then asks for page two only when on page one with more than
        /// RivejaSivulla1 rows.
        /// </summary>
        private void tulostaSuorakorvaus(object sender, System.Drawing.Printing.PrintPageEventArgs e)
        {
            Graphics g = e.Graphics;
            AppUtilities.asetaTulostusyksikko(g);
            Font myFont = new Font("Arial", 10);

            BackupManager decXml = new BackupManager(salausavain);
            // Each page has its own template, unpacked into memory: page 1 reads
            // lomake_suorakorvaus1.dat and page 2 lomake_suorakorvaus2.dat.
            MemoryStream ms = decXml.PuraMuistiin("lomake_suorakorvaus" + TulostusSivu + ".dat");
            // Rewinds the stream so Image.FromStream reads it from the start.
            ms.Position = 0;

            Image image = Image.FromStream(ms);

            // The template is stretched over the page, 30 units narrower than its full width;
            // every fixed coordinate below is drawn on top of it.
            g.DrawImage(image, 0, 0, e.PageBounds.Width - 30, e.PageBounds.Height);
            image.Dispose();
            ms.Close();

            int SivujaYhteensa;
            // For example 19 rows print as 1 / 1, while 20 rows print as 1 / 2 and 2 / 2.
            if (suorakorvaus.Rivit.Count <= RivejaSivulla1)
                SivujaYhteensa = 1;
            else
                SivujaYhteensa = 2;
            g.DrawString(TulostusSivu + "  /  " + SivujaYhteensa, myFont, Brushes.Black, 1060, 64);

            // Page one carries the full header and the row count; page two repeats only the payer
            // and Tunniste, higher up.
            if (TulostusSivu == 1)
            {
                g.DrawString(suorakorvaus.Rivit.Count.ToString(), myFont, Brushes.Black, 746, 98);
                g.DrawString(suorakorvaus.Antaja_nimi_puh, myFont, Brushes.Black, 10, 140);
                g.DrawString(suorakorvaus.Osoite, myFont, Brushes.Black, 10, 172);
                g.DrawString(suorakorvaus.Iban_tilinro, myFont, Brushes.Black, 10, 203);
                g.DrawString(suorakorvaus.Tunniste, myFont, Brushes.Black, 736, 140);
                g.DrawString(suorakorvaus.Laatija_nimi_puh, myFont, Brushes.Black, 736, 172);
                g.DrawString(suorakorvaus.Bic_pankkitunniste, myFont, Brushes.Black, 578, 203);
                g.DrawString(suorakorvaus.Viitenro, myFont, Brushes.Black, 814, 203);
            }
            else
            {
                g.DrawString(suorakorvaus.Antaja_nimi_puh, myFont, Brushes.Black, 10, 107);
                g.DrawString(suorakorvaus.Tunniste, myFont, Brushes.Black, 736, 107);
            }

            int RiviIncrementti = 24;
            int SivullaTaulukossa = 0;
            double summaKust = 0;
            double summaKorv = 0;
            double summaOmav = 0;

            int aloitaRivi, lukuRiveja;
            int Ytunniste;
            // Page one shows rows 0 to 18 from y 260; page two the rest from y 196. With 25 rows,
            // page two shows rows 19 to 24, six lines ending at 196 + 5 × 24 = 316.
            if (TulostusSivu == 1)
            {
                aloitaRivi = 0;
                if (RivejaSivulla1 >= suorakorvaus.Rivit.Count)
                    lukuRiveja = suorakorvaus.Rivit.Count;
                else
                    lukuRiveja = RivejaSivulla1;
                Ytunniste = 260;
            }
            else
            {
                aloitaRivi = RivejaSivulla1;
                lukuRiveja = suorakorvaus.Rivit.Count - RivejaSivulla1;
                Ytunniste = 196;
            }

            int rivinro = aloitaRivi;
            while (SivullaTaulukossa < lukuRiveja)
            {
                SuorakorvausRivi temprivi = suorakorvaus.Rivit[rivinro];
                int x;

                g.DrawString(temprivi.Numero.ToString(), myFont, Brushes.Black, 20, Ytunniste);
                if (temprivi.Asiakas != null)
                {
                    g.DrawString(temprivi.Asiakas.Sukunimi + " " + temprivi.Asiakas.Etunimi, myFont, Brushes.Black, 60, Ytunniste);
                    g.DrawString(temprivi.Asiakas.Teksti5, myFont, Brushes.Black, 350, Ytunniste);
                }
                g.DrawString(temprivi.Kateismaksu_paiva.ToString("d"), myFont, Brushes.Black, 505, Ytunniste);
                g.DrawString(temprivi.Tilisiirron_erapaiva.ToString("d"), myFont, Brushes.Black, 620, Ytunniste);
                // Amounts are right-aligned: each is drawn at its column's right edge (870, 1005
                // or 1125) minus its measured width, so a wider number starts further left.
                x = (int)g.MeasureString(temprivi.Kustannukset.ToString("f2"), myFont).Width;
                g.DrawString(temprivi.Kustannukset.ToString("f2"), myFont, Brushes.Black, 870 - x, Ytunniste);
                x = (int)g.MeasureString(temprivi.Korvaus.ToString("f2"), myFont).Width;
                g.DrawString(temprivi.Korvaus.ToString("f2"), myFont, Brushes.Black, 1005 - x, Ytunniste);
                x = (int)g.MeasureString(temprivi.Omavastuu.ToString("f2"), myFont).Width;
                g.DrawString(temprivi.Omavastuu.ToString("f2"), myFont, Brushes.Black, 1125 - x, Ytunniste);

                // The page sums gather only the rows drawn on this page.
                Ytunniste += RiviIncrementti;
                summaKust += temprivi.Kustannukset;
                summaKorv += temprivi.Korvaus;
                summaOmav += temprivi.Omavastuu;

                rivinro++;
                SivullaTaulukossa++;
            }

            int x1;
            // On page one the totals at y 740 sit below the lowest possible row, 260 + 18 × 24 =
            // 692.
            if (TulostusSivu == 1)
            {
                x1 = (int)g.MeasureString(summaKust.ToString("f2"), myFont).Width;
                g.DrawString(summaKust.ToString("f2"), myFont, Brushes.Black, 870 - x1, 740);
                x1 = (int)g.MeasureString(summaKorv.ToString("f2"), myFont).Width;
                g.DrawString(summaKorv.ToString("f2"), myFont, Brushes.Black, 1005 - x1, 740);
                x1 = (int)g.MeasureString(summaOmav.ToString("f2"), myFont).Width;
                g.DrawString(summaOmav.ToString("f2"), myFont, Brushes.Black, 1125 - x1, 740);
            }
            else
            {
                // Page two first shows page one's sums at y 170, then adds them to its own for the
                // grand total at y 578; page-one costs of 1000.00 and page-two costs of 250.00
                // print as 1000.00 and 1250.00.
                double summaKustSivu1 = 0;
                double summaKorvSivu1 = 0;
                double summaOmavSivu1 = 0;
                for (int i = 0; i < RivejaSivulla1; i++)
                {
                    summaKustSivu1 += suorakorvaus.Rivit[i].Kustannukset;
                    summaKorvSivu1 += suorakorvaus.Rivit[i].Korvaus;
                    summaOmavSivu1 += suorakorvaus.Rivit[i].Omavastuu;
                }
                x1 = (int)g.MeasureString(summaKustSivu1.ToString("f2"), myFont).Width;
                g.DrawString(summaKustSivu1.ToString("f2"), myFont, Brushes.Black, 870 - x1, 170);
                x1 = (int)g.MeasureString(summaKorvSivu1.ToString("f2"), myFont).Width;
                g.DrawString(summaKorvSivu1.ToString("f2"), myFont, Brushes.Black, 1005 - x1, 170);
                x1 = (int)g.MeasureString(summaOmavSivu1.ToString("f2"), myFont).Width;
                g.DrawString(summaOmavSivu1.ToString("f2"), myFont, Brushes.Black, 1125 - x1, 170);
                summaKust += summaKustSivu1;
                summaKorv += summaKorvSivu1;
                summaOmav += summaOmavSivu1;
                x1 = (int)g.MeasureString(summaKust.ToString("f2"), myFont).Width;
                g.DrawString(summaKust.ToString("f2"), myFont, Brushes.Black, 870 - x1, 578);
                x1 = (int)g.MeasureString(summaKorv.ToString("f2"), myFont).Width;
                g.DrawString(summaKorv.ToString("f2"), myFont, Brushes.Black, 1005 - x1, 578);
                x1 = (int)g.MeasureString(summaOmav.ToString("f2"), myFont).Width;
                g.DrawString(summaOmav.ToString("f2"), myFont, Brushes.Black, 1125 - x1, 578);
            }

            // Only page one can ask for another page, so a claim never prints more than two pages.
            if (suorakorvaus.Rivit.Count > RivejaSivulla1 && TulostusSivu == 1)
            {
                TulostusSivu++;
                e.HasMorePages = true;
            } 
            else
            {
                e.HasMorePages = false;
            }
        }

		
		/// <summary>
		/// Hae edellisen jakson odottavat suorakorvausrivit ja lisää ne taulukkoon
		/// </summary>
		void Button_lisaa_odottavatClick(object sender, EventArgs e)
		{
			List<SuorakorvausRivi> rivit;
			try
			{
				ISuorakorvausRiviDAO rividao = ServiceFactory.annaSuorakorvausriviDAO();
				
				// The DAO decides which rows count as waiting; any error here leaves the grid
				// unchanged.
				rivit = rividao.annaOdottavat();
			}
			catch(Exception ex)
			{
				log.Error(ex.ToString());
				Huomiolomake huomiolomake = new Huomiolomake(ex);
				huomiolomake.ShowDialog();
				return;
			}
				
			// An empty result shows a notice instead of adding rows.
			if(rivit.Count == 0)
			{
                MessageBoxEx msgBoxEx = ServiceFactory.CreateMessageBox();
				msgBoxEx.Caption = Translator.Translate("Suorakorvauslomake", "mene_kayntil_otsikko");
				msgBoxEx.Text = Translator.Translate("Suorakorvauslomake", "mene_kayntil_teksti");
				msgBoxEx.Show();
				return;
			}
				
			// lisaaRivit skips rows already in the grid, so pressing the button again adds only
			// new waiting rows.
			lisaaRivit(rivit);
		}
		
		/// <summary>
		/// Poista objektilta yksi rivi, jos sitä on klikattu
		/// </summary>
		void DataGridView1CellContentClick(object sender, DataGridViewCellEventArgs e)
		{
			if(e.ColumnIndex == 0) //eli poisto-sarakkeita on klikattu
			{
				// Removing the grid row leaves the database untouched; the next save drops it from
				// Rivit and, if it was stored in this claim, unlinks it.
				dataGridView1.Rows.RemoveAt(e.RowIndex);
				
				foreach (DataGridViewRow row in dataGridView1.Rows)
				{
					// Numbers are redone from grid order: with rows 1, 2, 3 and the second
					// removed, the rest become 1 and 2, and the save stores these numbers.
					row.Cells[1].Value = row.Index + 1; //päivitetään numero-kenttään uusi numero
				}
			}
		}

	}
}
