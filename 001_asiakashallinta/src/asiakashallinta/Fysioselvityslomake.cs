/*
 * Builds a two-page physiotherapy statement for one customer and one referral, and prints it over
 * stored form images. liitaAsiakas attaches a customer and loads that customer's referrals into
 * the combo box. Button_listaaClick then does four things: it collects the service procedures tied
 * to the chosen referral, matches them to billing events and to visits or additional services,
 * fills the grid, and computes the totals, reimbursement and deductible. Printing reads back the
 * grid rows and the total labels, so a listing must run before printing for the printout to carry
 * data. The tulostusSivu counter is shared by the print click handler and the PrintPage handler,
 * which use it to choose page one or page two.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Windows.Forms;

namespace asiakashallinta
{
	/// <summary>
	/// Fysioterapian selvityslomake, jolla listataan ja tulostetaan lähetteen toimenpiteet.
	/// </summary>
	public class Fysioselvityslomake : BrivavikForm
	{
		#region Määrittelyt

		//selvityslomakkeen sisäinen nimitunniste 
		private string lomake = "Fysioselvityslomake";
		
		//salausavain
		private string salausavain = "ENCRYPTION_KEY_PLACEHOLDER";
		
		//lomakkeen tiedostonimet
		private string lomakeTiedostoSivu1 = "fysioselvitys1.dat";
		/// <summary>
		/// Both page backgrounds are stored encrypted; tulostaSivu1 and tulostaSivu2 decrypt them
		/// in memory with salausavain through BackupManager before drawing them.
		/// </summary>
		private string lomakeTiedostoSivu2 = "fysioselvitys2.dat";
		
		//tulostussivu
		private int tulostusSivu;
		
		//selvitäkseen asakasta täytyy lomakkeen osata toimia yhteistyössä asiakaslomakkeen kanssa
		private CustomerForm asiakaslomake;
		//tieto aksiakkaasta, joka selvityslomakkeelle halutaan tulostaa
		private Asiakas asiakas = null;
		
		//lahetteeseen kuuluvat toimenpiteet
		private List<PalvelunToimenpide> pTpidelista;
		
		//asiakkaan laskutapahtumat
		private List<Laskutapahtuma> laskutapahtumat;
		
		//asiakkaan lähetteet
		private List<Lahete> asiakkaanLahetteet;
		#endregion
		
		/// <summary>
		/// Konstruktori
		/// </summary>
		/// <param name="">tyhjä</param>
		/// <returns>uusi selvityslomake</returns>
		public Fysioselvityslomake()
		{
			InitializeComponent();
			// The remove button appears only once liitaAsiakas attaches a customer, and
			// Nappula_poista_maaritysClick hides it again.
			nappula_poista_maaritys.Visible = false;
			// Runs after InitializeComponent because it overwrites the designer texts and looks up
			// grid columns by name, which must already exist.
			paivitaTekstit();
		}
		
		#region  Tekstien päivitys************************************************************
		/// <summary>
		/// Lomakkeen tekstien päivitys
		/// </summary>
		/// <param name="">tyhjä</param>
		/// <returns>tyhjä</returns>
		private void paivitaTekstit()
		{
			// Each control is translated under this form's key with its own Name as the lookup
			// key, so renaming a control in the designer changes which text it gets.
			this.Text = Translator.Translate(lomake, lomake);
			label_asiakas.Text = Translator.Translate(lomake, label_asiakas.Name);
			label_selvityslomakeInfo.Text = Translator.Translate(lomake, label_selvityslomakeInfo.Name);
			label_korvaus.Text = Translator.Translate(lomake, label_korvaus.Name);
			label_omavastuu.Text = Translator.Translate(lomake, label_omavastuu.Name);
			label_kustannusYht.Text = Translator.Translate(lomake, label_kustannusYht.Name);
			label_korvausYht.Text = Translator.Translate(lomake, label_korvausYht.Name);
			label_lahete.Text = Translator.Translate(lomake, label_lahete.Name);
			
			// The close and print buttons use fixed keys instead of their control names.
			buttonSulje.Text = Translator.Translate(lomake, "button_sulje");
			buttonTulosta.Text = Translator.Translate(lomake, "button_tulosta");
			button_listaa.Text = Translator.Translate(lomake, button_listaa.Name);
			nappula_maarita.Text = Translator.Translate(lomake, nappula_maarita.Name);
			nappula_poista_maaritys.Text = Translator.Translate(lomake, nappula_poista_maaritys.Name);
			// Grid headers use keys with the column_ prefix; the hidden toimenpide_olio column
			// gets no translated header.
			dataGridView1.Columns["kayntipaiva"].HeaderText = Translator.Translate(lomake, "column_kayntipaiva");
			dataGridView1.Columns["koodi"].HeaderText = Translator.Translate(lomake, "column_koodi");
			dataGridView1.Columns["toimenpide"].HeaderText = Translator.Translate(lomake, "column_toimenpide");
			dataGridView1.Columns["kustannus"].HeaderText = Translator.Translate(lomake, "column_kustannus");
			dataGridView1.Columns["korvauksen_peruste"].HeaderText = Translator.Translate(lomake, "column_korvauksen_peruste");
		}
		#endregion //*******************************************************************************
		
		#region Tulostus
		/// <summary>
		/// Tulostaa selvityslomakkeen
		/// </summary>
		/// <param name="PrintPageEventArgs e">Annetaan parametreiksi tulostustiedot</param>
		/// <returns>tyhjä</returns>
		private void tulostaSivu1(PrintPageEventArgs e)
		{
			BackupManager salain = new BackupManager(salausavain);			

			MemoryStream purettu = salain.PuraMuistiin(lomakeTiedostoSivu1);			
			Image image = Image.FromStream(purettu);
			
			Graphics tulostin = e.Graphics;
			// Font sizes are in millimetres: 4 mm for every field, and 2 mm only for procedure
			// names.
			Font font = new Font(FontFamily.GenericSansSerif,4,FontStyle.Regular,GraphicsUnit.Millimeter);
			Font font2 = new Font(FontFamily.GenericSansSerif,2,FontStyle.Regular,GraphicsUnit.Millimeter);
			Brush brush = Brushes.Black;
			
			tulostin.DrawImage(image, 0, 0, e.PageBounds.Width, e.PageBounds.Height);
			// The stream is closed only after DrawImage, since an Image made with FromStream may
			// need its source stream while it is drawn.
			purettu.Close();
			
			// DrawImage uses PageBounds in hundredths of an inch to fill the page. The text
			// coordinates below are millimetres, taken to hundredths of an inch by mm.
			float mm = 100 / 25.4f;
			
			// ButtonTulostaClick returns early when no referral is selected, so this cast has an
			// item to work on.
			Lahete lahete = (Lahete)(comboBox_lahetteet.SelectedItem);
			tulostin.DrawString(asiakas.Etunimi + " " + asiakas.Sukunimi, font, brush, 20 * mm, 63 * mm);
			// Concatenating an empty string turns a null Teksti5 into an empty string before
			// drawing.
			tulostin.DrawString(asiakas.Teksti5 + "" , font, brush, 157 * mm, 63 * mm);
			
			//lähetteen lääkärin tiedot
			if(lahete.Laakari_id != 0)
			{
				// The doctor's number and name are drawn only when the referral carries a nonzero
				// doctor id; otherwise those fields stay blank.
				IDoctorService laakarit = ServiceFactory.GetDoctorService();
				Laakari v_lahete = laakarit.annaLaakari(lahete.Laakari_id);
				
				string lahete_sv_numero = v_lahete.Sv_numero;
				tulostin.DrawString(lahete_sv_numero, font, brush, 20 * mm, 71 * mm);
				
				string lahete_laakariNimi = v_lahete.Nimi;
				tulostin.DrawString(lahete_laakariNimi, font, brush, 55 * mm, 71 * mm);
			}
			
			//lähetteen päivämäärä
			string lahete_date = lahete.Paivamaara.ToShortDateString();
			tulostin.DrawString(lahete_date, font, brush, 149 * mm, 71 * mm);
			
			//asiakkaan tarkastusikä lähetteen päivänä henkilötunnuksesta (ppkkvv-, +, A)
			string ika = "";
			DateTime syntynyt;
			string hetu = (asiakas.Teksti5 == null ? "" : asiakas.Teksti5.Trim());
			// Accepts only an 11-character code whose seventh character is '+', '-' or 'A', giving
			// the century 18, 19 or 20. The parsed text is day and month, then the century, then
			// the two-digit year; day 15, month 07 and year 90 with '-' give 15071990. Any other
			// or unparsable code leaves the age blank.
			if(hetu.Length == 11 && "+-A".IndexOf(hetu[6]) >= 0 && DateTime.TryParseExact(hetu.Substring(0, 4)
				+ (hetu[6] == '+' ? "18" : hetu[6] == '-' ? "19" : "20") + hetu.Substring(4, 2), "ddMMyyyy", null, System.Globalization.DateTimeStyles.None, out syntynyt))
			{
				int vuodet = lahete.Paivamaara.Year - syntynyt.Year;
				// The plain year difference is one too high until the birthday in the referral's
				// year: born 15.7.1990 with a referral dated 1.3.2020 gives 30, which is lowered
				// to 29.
				if(lahete.Paivamaara.Date < syntynyt.AddYears(vuodet).Date) vuodet--;
				ika = vuodet.ToString();
			}
			tulostin.DrawString(ika, font, brush, 172 * mm, 71 * mm);
						
			//toimenpidetaulukon täyttäminen
			int montakokorivia = 0;
			// Y position of the first row in millimetres; each row moves 8.5 mm down, so the 15th
			// row lies at 103 + 14 × 8.5 = 222 mm, above the totals at 235 mm.
			float tmrivinY = 103;
			string kustannusTeksti = "";
			string korvausTeksti = "";
			// Rows print in the order Button_listaaClick added them to the grid, and the break
			// below keeps only the first 15.
			foreach(DataGridViewRow rivi in dataGridView1.Rows)
			{				
				//tulostetaan max 15 riviä
				if(montakokorivia >= 15) break;
				
				// The hidden toimenpide_olio cell holds the procedure object that
				// lisaaToimenpideGridiin stored, and it supplies the date, code, name and
				// reimbursement basis.
				PalvelunToimenpide pTpide = rivi.Cells["toimenpide_olio"].Value as PalvelunToimenpide;
				
				//käynnin päivämäärä
				tulostin.DrawString(pTpide.Aikatunniste.ToShortDateString(), font, brush, 20 * mm, tmrivinY * mm);
				//koodi
				tulostin.DrawString(pTpide.Koodi, font, brush, 45 * mm, tmrivinY * mm);
				//nimi
				tulostin.DrawString(pTpide.Nimi, font2, brush, 60 * mm, tmrivinY * mm);				
				//kustannus
				kustannusTeksti = ((double)(rivi.Cells["kustannus"].Value)).ToString("f2");
				// The unboxing cast needs the cell to hold a double, which lisaaToimenpideGridiin
				// always stores there.
				tulostin.DrawString(kustannusTeksti, font, brush, 163 * mm, tmrivinY * mm);
				//korvaus
				korvausTeksti = (pTpide.Korvaus).ToString("f2");
				tulostin.DrawString(korvausTeksti, font, brush, 186 * mm, tmrivinY * mm);
				
                tmrivinY = tmrivinY + 8.5f;
				montakokorivia++;
			}
			
			//kustannusten ja korvausten yhteismäärät
			tulostin.DrawString(label_kustannusYhtMaara.Text, font, brush, 163 * mm, 235 * mm);
			// Totals are copied from the labels that Button_listaaClick filled, so the printout
			// shows the figures of the last listing.
			tulostin.DrawString(label_korvausYhtMaara.Text, font, brush, 186 * mm, 235 * mm);
			
			tulostin.DrawString(label_omavastuuMaara.Text, font, brush, 163 * mm, 248 * mm);
			tulostin.DrawString(label_korvausMaara.Text, font, brush, 186 * mm, 248 * mm);
			
		}

		private void tulostaSivu2(PrintPageEventArgs e)
		{
			BackupManager salain = new BackupManager(salausavain);
			
			MemoryStream purettu = salain.PuraMuistiin(lomakeTiedostoSivu2);
			Image image = Image.FromStream(salain.PuraMuistiin(lomakeTiedostoSivu2));
			purettu.Close();
			
			Graphics tulostin = e.Graphics;
			Font font = new Font(FontFamily.GenericSansSerif,4,FontStyle.Regular,GraphicsUnit.Millimeter);
			Font font2 = new Font(FontFamily.GenericSansSerif,2,FontStyle.Regular,GraphicsUnit.Millimeter);
			Brush brush = Brushes.Black;
			
			tulostin.DrawImage(image, 0, 0, e.PageBounds.Width, e.PageBounds.Height);
			
			// Same conversion as on page one: millimetre positions are turned into hundredths of
			// an inch.
			float mm = 100 / 25.4f;
			
			//asiakkaan henkilötunnus
			tulostin.DrawString(asiakas.Teksti5,font, brush, 158 * mm, 74 * mm);
			
			//asiakkaan nimi tulostetaan
			string nimi = asiakas.Sukunimi + " " + asiakas.Etunimi;
			// Page two prints the surname first, while page one prints the first name first.
			tulostin.DrawString(nimi, font, brush, 43 * mm, 88 * mm);
				
			//osoite alkaa 96mm alkaen
			string osoite = AppUtilities.GetStreetPart(asiakas.Osoite);
			// AppUtilities splits the address into a street part and a part with the postal code
			// and city.
			string kaupunki = AppUtilities.GetPostalAndCityPart(asiakas.Osoite);
			
			tulostin.DrawString(osoite, font, brush, 43 * mm, 96 * mm);
			
			// The postal part is split on spaces: the first piece goes at 43 mm and the second at
			// 87 mm on the same line. Pieces after the second are not printed, and with no space
			// nothing is printed on this line.
			if(kaupunki.IndexOf(' ') >= 0)
			{
				string[] kaupunki_ja_postinumero = kaupunki.Split(' ');
				
				tulostin.DrawString(kaupunki_ja_postinumero[0], font, brush, 43 * mm, 105 * mm);
				if(kaupunki_ja_postinumero.Length > 1)
				{
					tulostin.DrawString(kaupunki_ja_postinumero[1], font, brush, 87 * mm, 105 * mm);
				}
			}
			
			//puhelinnumero ja sähköposti
			string puhelin = asiakas.Puhelinnumero;
			string meili = asiakas.Sahkoposti;
			tulostin.DrawString(puhelin, font, brush, 43 * mm, 113 * mm);
			tulostin.DrawString(meili, font, brush, 87 * mm, 113 * mm);
		}

		/// <summary>
		/// Tulostaa selvityslomakkeen
		/// </summary>
		/// <param name="object sender">buttonTulosta</param>
		/// <param name="EventArgs e">tapahtuman tiedot</param>
		/// <returns>tyhjä</returns>
		private void ButtonTulostaClick(object sender, EventArgs e)
		{
			// Printing needs both a customer and a selected referral; otherwise the click does
			// nothing.
			if(asiakas == null || comboBox_lahetteet.SelectedIndex < 0) return;
			
			PrintDocument doc = new PrintDocument();
			doc.PrintPage += new PrintPageEventHandler(TulostaFysioselvitys);
			
			PrintDialog printDialog = new PrintDialog();
			printDialog.Document = doc;
			
			// Reset before each job so the PrintPage handler starts with page one.
			tulostusSivu = 1;			
			
			if(printDialog.ShowDialog()== DialogResult.OK)
			{			
				try
				{
					// Any exception raised while printing is caught and ignored here.
					doc.Print();
				}
				catch{}
			}
		}

		private void TulostaFysioselvitys(object sender, PrintPageEventArgs e)

		{
			// The page methods turn millimetres into hundredths of an inch, so their positions
			// depend on the unit set here before each page.
			AppUtilities.asetaTulostusyksikko(e.Graphics);
			// Page one asks for another page and page two ends the job, so each job prints two
			// pages.
			if(tulostusSivu == 1)
			{
				tulostaSivu1(e);
				e.HasMorePages = true;
			}
			else
			{
				tulostaSivu2(e);
				e.HasMorePages = false;
			}
			// Incremented after each page so the second PrintPage event draws page two.
			tulostusSivu++;
		}
			#endregion

		
		#region Lomakkeen sulkeminen
		/// <summary>
		/// Sulkee lomakkeen
		/// </summary>
		/// <param name="button1">sulje</param>
		/// <returns>tyhjä</returns>
		private void ButtonSuljeClick(object sender, EventArgs e)
		{
			this.Close();
		}
        #endregion
        
		#region Yleisiä metodeja
        /// <summary>
		/// Lomakkeelle liitetään asiakas, eli asiakasiin määritetään selvityslomakkeelle tulostettava asiakas
		/// </summary>
		/// <param name="Asiakas asiakas">Lomakkeelle määritettävä asiakas</param>
		/// <returns>tyhjä</returns>
		public void liitaAsiakas(Asiakas asiakas)
		{
			// The field is set even for null, so passing null detaches the customer without
			// touching any control.
			this.asiakas = asiakas;
			
			if(asiakas == null) return;
			
			textBox_asiakas.Text = asiakas.ToString();
			nappula_poista_maaritys.Visible = true;
			
			// Clears earlier procedures, billing events and grid rows so the new customer starts
			// with an empty listing.
			tyhjennaTiedot();
			
			IReferralService lt = ServiceFactory.GetReferralService();
			asiakkaanLahetteet = lt.haeAsiakkaanLahetteet(asiakas.Asiakas_id);
			
			// With no referrals the combo box is unbound and shows a translated notice instead.
			if(asiakkaanLahetteet.Count > 0)
			{
				comboBox_lahetteet.DataSource = asiakkaanLahetteet;
			}
			else
			{
				comboBox_lahetteet.Text = Translator.Translate(lomake, "asiakas_ei_lahetteita");
				comboBox_lahetteet.DataSource = null;
			}
			
			nappula_poista_maaritys.Visible = true;
		}
        #endregion
        
		

		#region Lomakkeen toiminta
		#region Apumetodeja*******************************************************************
		/// <summary>
		/// Tyhjentää lomakkeelta kaikki tiedot
		/// </summary>
		/// <param name="">tyhjä</param>
		/// <returns>tyhjä</returns>
		
		private void tyhjennaTiedot()
		{
			// New lists are created so haeLaskutetutToimenpiteet appends to empty ones. Only the
			// two total labels are reset; the reimbursement and deductible labels keep their
			// values until the next listing.
			laskutapahtumat = new List<Laskutapahtuma>();
			pTpidelista = new List<PalvelunToimenpide>();			
			dataGridView1.Rows.Clear();
			label_korvausYhtMaara.Text = "0,00";
			label_kustannusYhtMaara.Text = "0,00";
		}
		
		/// <summary>
		/// Hakee asiakkaan palvelun toimenpiteistä ne, jotka on määritetty valitun lähetteen
		/// toimenpiteiksi, ja liittää niihin asiakkaan laskutapahtumat, joiden tapahtuma
		/// viittaa löydettyyn toimenpiteeseen.
		/// </summary>
		/// <param name="Lahete lahete">Valittu lähete comboboxista</param>
		/// <returns>tyhjä</returns>
		private void haeLaskutetutToimenpiteet(Lahete lahete)
		{
			// Without a customer nothing is loaded and the lists stay empty.
			if(asiakas == null) return;
			
			//Haetaan ja liitetään laskutapahtumiin toimenpiteet jotka ovat määritetty lähetteeseen
			IPalvelunToimenpideDAO pt = ServiceFactory.annaPalvelunToimenpideDAO();
			IBillingTransactionService t = ServiceFactory.GetBillingTransactionService();
			ILahetteenToimenpideDAO lt = ServiceFactory.annaLahetteenToimenpideDAO();
			
			List<PalvelunToimenpide> pTpidet = pt.annaAsiakkaanPalvelunToimenpiteet(asiakas.Asiakas_id);
			List<LahetteenToimenpide> lToimenpiteet = lt.annaAsiakkaanLahetteenToimenpiteet(asiakas.Asiakas_id);
			
			// A procedure belongs to the referral when a referral-procedure row has this
			// referral's id and the id the procedure points to through LahetteenToimenpide_id. The
			// break stops at the first match, so each procedure is added once.
			foreach(PalvelunToimenpide pTpide in pTpidet)
			{
				foreach(LahetteenToimenpide lToimenpide in lToimenpiteet)
				{					
					if(lToimenpide.Lahete_id == lahete.Lahete_id && lToimenpide.Id == pTpide.LahetteenToimenpide_id)
					{
						pTpidelista.Add(pTpide);
						break;
					}
				}
			}
			
			//Käydään läpi asiakkaan laskutapahtumat ja otetaan talteen ne,
			//jotka liittyvät lähetteen toimenpiteisiin.
			List<Laskutapahtuma> al = t.haeAsiakkaalla(asiakas.Asiakas_id);
							
			foreach(Laskutapahtuma laskutapahtuma in al)
			{
				// Only billing events of type 7 with a nonzero Tapahtuma_id are considered; that
				// id is compared with the procedure ids.
				if(laskutapahtuma.Tyyppi != 7 || laskutapahtuma.Tapahtuma_id == 0) continue;
				
				foreach(PalvelunToimenpide pTp in pTpidelista)
				{
					if(laskutapahtuma.Tapahtuma_id == pTp.Id)
					{						
						// The matched procedure is stored on the billing event and the event is
						// kept; the break keeps an event from being added twice.
						laskutapahtuma.palvelunToimenpide = pTp;
						laskutapahtumat.Add(laskutapahtuma);
						break;
					}
				}
			}
		}

		/// <summary>
		/// Käydään läpi lähetteen toimenpiteet ja kyseisen laskutettavat Palvelunhallintatapahtumat.
		/// Tämän jälkeen toimenpiteet näytetään taulukossa, jossa näkyy käyntipäivä, koodi,
		/// toimenpide, kustannus ja korvauksen peruste.
		/// </summary>
		/// <param name="object sender">button_listaa</param>
		/// <param name="EventArgs e">tapahtuman tiedot</param>
		/// <returns>tyhjä</returns>
		private void Button_listaaClick(object sender, EventArgs e)
		{
			if(comboBox_lahetteet.SelectedItem == null || asiakas == null) return;
			// Clearing first replaces the lists that haeLaskutetutToimenpiteet appends to and
			// empties the grid; without it, a second listing would double the rows.
			tyhjennaTiedot();
			
			haeLaskutetutToimenpiteet(comboBox_lahetteet.SelectedItem as Lahete);
			IKayntiDAO ks = ServiceFactory.annaKayntiDAO();
			IAdditionalServiceManager ls = ServiceFactory.annaLisapalveluDAO();
						
            List<Lisapalvelu> lisapalvelut = ls.annaKaikki();
            List<Kaynti> kaynnit = ks.haeAsiakkaalla(asiakas.Asiakas_id);
			
			// For each procedure, the first billing event whose Tapahtuma_id equals the
			// procedure's id decides the row. The break after either branch ends the search, so a
			// procedure gives at most one row.
			foreach(PalvelunToimenpide pTpide in pTpidelista)
			{
				foreach(Laskutapahtuma lTapahtuma in laskutapahtumat)
				{
					if(lTapahtuma.Tapahtuma_id != pTpide.Id) continue;
					
					// A procedure on a visit takes that visit's date and service price; if the
					// visit is not among the customer's visits, no row is added.
					if(pTpide.Kaynti_id != 0)
					{
						foreach(Kaynti kaynti in kaynnit)
						{
							if(kaynti.Kaynti_id == pTpide.Kaynti_id)
							{
								lisaaToimenpideGridiin(kaynti, null, pTpide, lTapahtuma);
								break;
							}
						}
						
						break;
					}
					else if(pTpide.Lisapalvelu_id != 0)
					{
						// A procedure on an additional service takes that service's price. The
						// date comes from the visit whose id equals the service's Tapahtuma_id;
						// when several match, the last one is used, and when none matches the date
						// stays empty.
						foreach(Lisapalvelu lisapalvelu in lisapalvelut)
						{
							if(lisapalvelu.Lisapalvelu_id == pTpide.Lisapalvelu_id)
							{
								Kaynti mistaKaynnista = null;
								foreach(Kaynti kaynti in kaynnit)
								{
									if(kaynti.Kaynti_id == lisapalvelu.Tapahtuma_id)
									{
										mistaKaynnista = kaynti;
									}
								}
								
								lisaaToimenpideGridiin(mistaKaynnista, lisapalvelu, pTpide, lTapahtuma);
								break;
							}
						}
						
						break;
					}
				}
			}
			
			double korvausYht = 0;
			double kustannusYht = 0;
			
			// Totals are summed from the grid rows, so they match what is shown and printed; a
			// procedure with neither a visit nor an additional service has no row and adds
			// nothing.
			foreach(DataGridViewRow rivi in dataGridView1.Rows)
			{
				kustannusYht += Convert.ToDouble(rivi.Cells["kustannus"].Value);
				
				PalvelunToimenpide pTpide = rivi.Cells["toimenpide_olio"].Value as PalvelunToimenpide;
				korvausYht += pTpide.Korvaus;
			}
			
			//Lasketaan omavastuumäärä ja korvausten määrä lähetteellä
			IReferralService al = ServiceFactory.GetReferralService();
			// The referral service returns the deductible still unpaid (deductible less the
			// reimbursements already billed, at least 0). For example, 50 − 20 leaves 30.
			double jaljellaOlevaOmavastuu = (double)al.annaMaksamatonOmavastuu((comboBox_lahetteet.SelectedItem as Lahete).Lahete_id);
			
			//laskutetun määrä toimenpiteiden hinnasta (korvausYht) = 100% ja omavastuun määrä = 0%
			double korvausminus = (korvausYht - jaljellaOlevaOmavastuu)*(double)Settings.Korvausprosentti;
			//maksettu määrä ei voi olla pienempi kuin 0
			if(korvausminus < 0)
			{
				// For example, a reimbursement basis of 100, an unpaid deductible of 30 and a
				// setting of 0.6 give (100 − 30) × 0.6 = 42. An unpaid deductible of 120 would
				// make the result negative, so it becomes 0.
				korvausminus = 0;
			}
			
			//näytetään korvauksen määrä
			label_korvausMaara.Text = korvausminus.ToString("f2");
			
			//omavastuu = koko hinta (kustannusYht laskun korvausmäärä (korvausMinus)
			double maksettavaa = kustannusYht - korvausminus;
			// Continuing the example, a total cost of 120 less the 42 reimbursed leaves 78 as the
			// customer's share.
			label_omavastuuMaara.Text = maksettavaa.ToString("f2");
			
			// These labels are what tulostaSivu1 prints as the page totals.
			label_kustannusYhtMaara.Text = kustannusYht.ToString("f2");
			label_korvausYhtMaara.Text = korvausYht.ToString("f2");
		}
		#endregion //*******************************************************************************
		
		#region Taulukon tietojen lisääminen******************************************************
		/// <summary>
		/// Lisää toimenpiteen taulukkoon
		/// </summary>
		/// <param name="Kaynti kaynti">Käynti, jos haetaan lääkärin tekemä toimenpide</param>
		/// <param name="Lisapalvelu lisapalvelu">Lisäpalvelu, jos haetaan fysioterapeutin tekemä toimenpide</param>
		/// <param name="PalvelunToimenpide pTpide">Kyseisen palvelun toimenpide, jos samalla palvelualueella on useampi toimenpide olemassa</param>
		/// <param name="Laskutapahtuma lt">Laskutapahtuma, joka kertoo toimenpiteen hinnan</param>
		/// <returns>tyhjä</returns>
		private void lisaaToimenpideGridiin(Kaynti kaynti, Lisapalvelu lisapalvelu, PalvelunToimenpide pTpide, Laskutapahtuma lt)
		{
			// Rows.Add() returns the new row's index, and the row is then filled cell by cell
			// using the column names.
			int rowIndex = dataGridView1.Rows.Add();
			DataGridViewRow uusirivi = dataGridView1.Rows[rowIndex];
			
			string pvm = "";
			double kustannus = 0;
			// When both a visit and an additional service are given, the service price overrides
			// the visit price and the visit only supplies the date; with a null visit the date
			// cell is an empty string.
			if(kaynti != null)
			{
				pvm = kaynti.Paivamaara.ToShortDateString();
				kustannus = kaynti.Palvelun_hinta;
			}
			if(lisapalvelu != null)
			{
				kustannus = lisapalvelu.Hinta;
			}
			
			uusirivi.Cells["kayntipaiva"].Value = pvm;
			// The totals and the printout read Korvaus from the stored object, not from this cell.
			uusirivi.Cells["korvauksen_peruste"].Value = pTpide.Korvaus;
			uusirivi.Cells["toimenpide"].Value = pTpide.Nimi;
			uusirivi.Cells["koodi"].Value = pTpide.Koodi;
			// Stored as a double, which the unboxing cast in tulostaSivu1 depends on.
			uusirivi.Cells["kustannus"].Value = kustannus;
			// Keeps the procedure object in the hidden column so the totals and printing can read
			// it back.
			uusirivi.Cells["toimenpide_olio"].Value = pTpide;
		}
		#endregion //*******************************************************************************
		
		#region Asiakkaan määritys sekä poistaminen käytöstä******************************************
		/// <summary>
		/// Määrittää lomakkeelle asiakkaan
		/// </summary>
		/// <param name="Button nappula_maarita">määrittää lomakkeelle asiakkaan</param>
		/// <returns>tyhjä</returns>
		private void Nappula_maaritaClick(object sender, EventArgs e)
		{
			// A new customer form is made on each click and given this form; it starts a fresh
			// choice when there is no customer or when Poistettu is 1, and otherwise opens with
			// the current customer.
			asiakaslomake = new CustomerForm();
			asiakaslomake.MdiParent = ServiceFactory.GetMainForm();
			
			if(asiakas == null || asiakas.Poistettu == 1)
			{
				asiakaslomake.alustaSelvitykseen(this);
			}
			else
			{
				asiakaslomake.alustaVanhaSelvitykseen(this, asiakas);
			}
		}
		
		/// <summary>
		/// Poistaa asiakkaan lomakkeelta
		/// </summary>
		/// <param name="Button nappula_poista_maaritys">poistaa asiakkaan lomakkeelta</param>
		/// <returns>tyhjä</returns>
		private void Nappula_poista_maaritysClick(object sender, EventArgs e)
		{
			// Only the customer field, its text and this button change; the referral list, grid
			// and totals keep their contents, while listing and printing stop because both need a
			// customer.
			asiakas = null;
            textBox_asiakas.Text = Translator.Translate("Fysioselvityslomake", "ei_asiakasta");
			nappula_poista_maaritys.Visible = false;
		}
        #endregion
		#endregion

		#region Lomakkeen komponentit
		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.Label label_korvausMaara;
		private System.Windows.Forms.Label label_omavastuuMaara;
		private System.Windows.Forms.Label label_korvaus;
		private System.Windows.Forms.Label label_omavastuu;
		/// <summary>
		/// Hidden column holding each row's PalvelunToimenpide object.
		/// </summary>
		private System.Windows.Forms.DataGridViewTextBoxColumn toimenpide_olio;
		private System.Windows.Forms.Label labelBeta;
		private System.Windows.Forms.Button button_listaa;
		private System.Windows.Forms.Label label_lahete;
		private System.Windows.Forms.ComboBox comboBox_lahetteet;
		private System.Windows.Forms.Label label_korvausYhtMaara;
		private System.Windows.Forms.Label label_korvausYht;
		private System.Windows.Forms.Label label_kustannusYhtMaara;
		private System.Windows.Forms.Label label_kustannusYht;
		private System.Windows.Forms.DataGridViewTextBoxColumn koodi;
		private System.Windows.Forms.Label label_selvityslomakeInfo;
		private System.Windows.Forms.DataGridViewTextBoxColumn korvauksen_peruste;
		private System.Windows.Forms.DataGridViewTextBoxColumn kustannus;
		private System.Windows.Forms.DataGridViewTextBoxColumn toimenpide;
		private System.Windows.Forms.DataGridViewTextBoxColumn kayntipaiva;
		private System.Windows.Forms.DataGridView dataGridView1;
		private System.Windows.Forms.Button nappula_poista_maaritys;
		private System.Windows.Forms.Label label_asiakas;
		private System.Windows.Forms.TextBox textBox_asiakas;
		private System.Windows.Forms.Button nappula_maarita;
		private System.Windows.Forms.Button buttonTallenna;
		private System.Windows.Forms.Button buttonSulje;
		private System.Windows.Forms.Button buttonTulosta;

		/// <summary>
		/// Releases the designer components before the base form is disposed.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// The control names set here are the keys paivitaTekstit translates by, and the column
		/// names are the keys every grid cell lookup in this class uses.
		/// </summary>
		private void InitializeComponent()
		{
			System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
			System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Fysioselvityslomake));
			this.buttonTulosta = new System.Windows.Forms.Button();
			this.buttonSulje = new System.Windows.Forms.Button();
			this.buttonTallenna = new System.Windows.Forms.Button();
			this.nappula_maarita = new System.Windows.Forms.Button();
			this.textBox_asiakas = new System.Windows.Forms.TextBox();
			this.label_asiakas = new System.Windows.Forms.Label();
			this.nappula_poista_maaritys = new System.Windows.Forms.Button();
			this.dataGridView1 = new System.Windows.Forms.DataGridView();
			this.label_selvityslomakeInfo = new System.Windows.Forms.Label();
			this.label_kustannusYht = new System.Windows.Forms.Label();
			this.label_kustannusYhtMaara = new System.Windows.Forms.Label();
			this.label_korvausYht = new System.Windows.Forms.Label();
			this.label_korvausYhtMaara = new System.Windows.Forms.Label();
			this.comboBox_lahetteet = new System.Windows.Forms.ComboBox();
			this.label_lahete = new System.Windows.Forms.Label();
			this.button_listaa = new System.Windows.Forms.Button();
			this.labelBeta = new System.Windows.Forms.Label();
			this.label_omavastuu = new System.Windows.Forms.Label();
			this.label_korvaus = new System.Windows.Forms.Label();
			this.label_omavastuuMaara = new System.Windows.Forms.Label();
			this.label_korvausMaara = new System.Windows.Forms.Label();
			this.kayntipaiva = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.toimenpide_olio = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.koodi = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.toimenpide = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.kustannus = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.korvauksen_peruste = new System.Windows.Forms.DataGridViewTextBoxColumn();
			((System.ComponentModel.ISupportInitialize)(this.dataGridView1)).BeginInit();
			this.SuspendLayout();
			// 
			// buttonTulosta
			// 
			this.buttonTulosta.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonTulosta.BackColor = System.Drawing.Color.DeepSkyBlue;
			this.buttonTulosta.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.buttonTulosta.ForeColor = System.Drawing.Color.Black;
			this.buttonTulosta.Location = new System.Drawing.Point(564, 418);
			this.buttonTulosta.Name = "buttonTulosta";
			this.buttonTulosta.Size = new System.Drawing.Size(88, 32);
			this.buttonTulosta.TabIndex = 0;
			this.buttonTulosta.Text = "tulosta";
			this.buttonTulosta.UseVisualStyleBackColor = false;
			this.buttonTulosta.Click += new System.EventHandler(this.ButtonTulostaClick);
			// 
			// buttonSulje
			// 
			this.buttonSulje.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonSulje.BackColor = System.Drawing.Color.RoyalBlue;
			this.buttonSulje.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.buttonSulje.ForeColor = System.Drawing.Color.Black;
			this.buttonSulje.Location = new System.Drawing.Point(658, 418);
			this.buttonSulje.Name = "buttonSulje";
			this.buttonSulje.Size = new System.Drawing.Size(88, 32);
			this.buttonSulje.TabIndex = 1;
			this.buttonSulje.Text = "sulje";
			this.buttonSulje.UseVisualStyleBackColor = false;
			this.buttonSulje.Click += new System.EventHandler(this.ButtonSuljeClick);
			// 
			// buttonTallenna
			// 
			this.buttonTallenna.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonTallenna.BackColor = System.Drawing.Color.Lime;
			this.buttonTallenna.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.buttonTallenna.Location = new System.Drawing.Point(470, 418);
			this.buttonTallenna.Name = "buttonTallenna";
			this.buttonTallenna.Size = new System.Drawing.Size(88, 32);
			this.buttonTallenna.TabIndex = 2;
			this.buttonTallenna.Text = "tallenna";
			this.buttonTallenna.UseVisualStyleBackColor = false;
			this.buttonTallenna.Visible = false;
			// 
			// nappula_maarita
			// 
			this.nappula_maarita.BackColor = System.Drawing.Color.DeepSkyBlue;
			this.nappula_maarita.FlatAppearance.BorderColor = System.Drawing.Color.White;
			this.nappula_maarita.Location = new System.Drawing.Point(256, 12);
			this.nappula_maarita.Name = "nappula_maarita";
			this.nappula_maarita.Size = new System.Drawing.Size(105, 23);
			this.nappula_maarita.TabIndex = 4;
			this.nappula_maarita.Text = "_Määritä/Vaihda";
			this.nappula_maarita.UseVisualStyleBackColor = false;
			this.nappula_maarita.Click += new System.EventHandler(this.Nappula_maaritaClick);
			// 
			// textBox_asiakas
			// 
			this.textBox_asiakas.BackColor = System.Drawing.SystemColors.ControlDark;
			this.textBox_asiakas.Location = new System.Drawing.Point(13, 13);
			this.textBox_asiakas.Name = "textBox_asiakas";
			this.textBox_asiakas.Size = new System.Drawing.Size(158, 20);
			this.textBox_asiakas.TabIndex = 5;
			this.textBox_asiakas.Text = "ASIAKASTA EI MÄÄRITETTY";
			// 
			// label_asiakas
			// 
			this.label_asiakas.Location = new System.Drawing.Point(177, 13);
			this.label_asiakas.Name = "label_asiakas";
			this.label_asiakas.Size = new System.Drawing.Size(73, 20);
			this.label_asiakas.TabIndex = 6;
			this.label_asiakas.Text = "_asiakas";
			this.label_asiakas.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// nappula_poista_maaritys
			// 
			this.nappula_poista_maaritys.BackColor = System.Drawing.Color.Red;
			this.nappula_poista_maaritys.FlatAppearance.BorderColor = System.Drawing.Color.White;
			this.nappula_poista_maaritys.Location = new System.Drawing.Point(367, 12);
			this.nappula_poista_maaritys.Name = "nappula_poista_maaritys";
			this.nappula_poista_maaritys.Size = new System.Drawing.Size(93, 23);
			this.nappula_poista_maaritys.TabIndex = 7;
			this.nappula_poista_maaritys.Text = "_Poista määritys";
			this.nappula_poista_maaritys.UseVisualStyleBackColor = false;
			this.nappula_poista_maaritys.Click += new System.EventHandler(this.Nappula_poista_maaritysClick);
			// 
			// dataGridView1
			// 
			this.dataGridView1.AllowUserToAddRows = false;
			this.dataGridView1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
									| System.Windows.Forms.AnchorStyles.Left) 
									| System.Windows.Forms.AnchorStyles.Right)));
			this.dataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
			this.dataGridView1.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
									this.kayntipaiva,
									this.toimenpide_olio,
									this.koodi,
									this.toimenpide,
									this.kustannus,
									this.korvauksen_peruste});
			this.dataGridView1.Location = new System.Drawing.Point(12, 62);
			this.dataGridView1.Name = "dataGridView1";
			this.dataGridView1.ReadOnly = true;
			this.dataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
			this.dataGridView1.Size = new System.Drawing.Size(734, 305);
			this.dataGridView1.TabIndex = 8;
			// 
			// label_selvityslomakeInfo
			// 
			this.label_selvityslomakeInfo.Location = new System.Drawing.Point(14, 36);
			this.label_selvityslomakeInfo.Name = "label_selvityslomakeInfo";
			this.label_selvityslomakeInfo.Size = new System.Drawing.Size(447, 23);
			this.label_selvityslomakeInfo.TabIndex = 9;
			this.label_selvityslomakeInfo.Text = "selvityslomake info";
			this.label_selvityslomakeInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// label_kustannusYht
			// 
			this.label_kustannusYht.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.label_kustannusYht.Location = new System.Drawing.Point(342, 370);
			this.label_kustannusYht.Name = "label_kustannusYht";
			this.label_kustannusYht.Size = new System.Drawing.Size(118, 22);
			this.label_kustannusYht.TabIndex = 10;
			this.label_kustannusYht.Text = "_kustannusYht";
			this.label_kustannusYht.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// label_kustannusYhtMaara
			// 
			this.label_kustannusYhtMaara.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.label_kustannusYhtMaara.Location = new System.Drawing.Point(466, 370);
			this.label_kustannusYhtMaara.Name = "label_kustannusYhtMaara";
			this.label_kustannusYhtMaara.Size = new System.Drawing.Size(60, 22);
			this.label_kustannusYhtMaara.TabIndex = 11;
			this.label_kustannusYhtMaara.Text = "0,00";
			this.label_kustannusYhtMaara.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// label_korvausYht
			// 
			this.label_korvausYht.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.label_korvausYht.Location = new System.Drawing.Point(532, 370);
			this.label_korvausYht.Name = "label_korvausYht";
			this.label_korvausYht.Size = new System.Drawing.Size(168, 22);
			this.label_korvausYht.TabIndex = 12;
			this.label_korvausYht.Text = "_korvausYht";
			this.label_korvausYht.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// label_korvausYhtMaara
			// 
			this.label_korvausYhtMaara.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.label_korvausYhtMaara.Location = new System.Drawing.Point(706, 370);
			this.label_korvausYhtMaara.Name = "label_korvausYhtMaara";
			this.label_korvausYhtMaara.Size = new System.Drawing.Size(40, 23);
			this.label_korvausYhtMaara.TabIndex = 13;
			this.label_korvausYhtMaara.Text = "0,00";
			this.label_korvausYhtMaara.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// comboBox_lahetteet
			// 
			this.comboBox_lahetteet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBox_lahetteet.FormattingEnabled = true;
			this.comboBox_lahetteet.Location = new System.Drawing.Point(531, 14);
			this.comboBox_lahetteet.Name = "comboBox_lahetteet";
			this.comboBox_lahetteet.Size = new System.Drawing.Size(121, 21);
			this.comboBox_lahetteet.TabIndex = 14;
			// 
			// label_lahete
			// 
			this.label_lahete.Location = new System.Drawing.Point(467, 12);
			this.label_lahete.Name = "label_lahete";
			this.label_lahete.Size = new System.Drawing.Size(58, 23);
			this.label_lahete.TabIndex = 15;
			this.label_lahete.Text = "_lahete";
			this.label_lahete.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// button_listaa
			// 
			this.button_listaa.Location = new System.Drawing.Point(658, 13);
			this.button_listaa.Name = "button_listaa";
			this.button_listaa.Size = new System.Drawing.Size(88, 22);
			this.button_listaa.TabIndex = 16;
			this.button_listaa.Text = "listaa";
			this.button_listaa.UseVisualStyleBackColor = true;
			this.button_listaa.Click += new System.EventHandler(this.Button_listaaClick);
			// 
			// labelBeta
			// 
			this.labelBeta.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.labelBeta.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.labelBeta.Location = new System.Drawing.Point(13, 430);
			this.labelBeta.Name = "labelBeta";
			this.labelBeta.Size = new System.Drawing.Size(324, 23);
			this.labelBeta.TabIndex = 17;
			this.labelBeta.Text = "Beta (anna palautetta Malliyritys Ab:lle)";
			this.labelBeta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// label_omavastuu
			// 
			this.label_omavastuu.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.label_omavastuu.Location = new System.Drawing.Point(342, 392);
			this.label_omavastuu.Name = "label_omavastuu";
			this.label_omavastuu.Size = new System.Drawing.Size(118, 22);
			this.label_omavastuu.TabIndex = 18;
			this.label_omavastuu.Text = "_omavastuu";
			this.label_omavastuu.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// label_korvaus
			// 
			this.label_korvaus.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.label_korvaus.Location = new System.Drawing.Point(532, 392);
			this.label_korvaus.Name = "label_korvaus";
			this.label_korvaus.Size = new System.Drawing.Size(168, 22);
			this.label_korvaus.TabIndex = 19;
			this.label_korvaus.Text = "_korvaus";
			this.label_korvaus.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// label_omavastuuMaara
			// 
			this.label_omavastuuMaara.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.label_omavastuuMaara.Location = new System.Drawing.Point(466, 392);
			this.label_omavastuuMaara.Name = "label_omavastuuMaara";
			this.label_omavastuuMaara.Size = new System.Drawing.Size(60, 22);
			this.label_omavastuuMaara.TabIndex = 20;
			this.label_omavastuuMaara.Text = "0,00";
			this.label_omavastuuMaara.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// label_korvausMaara
			// 
			this.label_korvausMaara.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.label_korvausMaara.Location = new System.Drawing.Point(706, 393);
			this.label_korvausMaara.Name = "label_korvausMaara";
			this.label_korvausMaara.Size = new System.Drawing.Size(40, 22);
			this.label_korvausMaara.TabIndex = 21;
			this.label_korvausMaara.Text = "0,00";
			this.label_korvausMaara.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// kayntipaiva
			// 
			this.kayntipaiva.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
			this.kayntipaiva.FillWeight = 15F;
			this.kayntipaiva.HeaderText = "käyntipäivä";
			this.kayntipaiva.Name = "kayntipaiva";
			this.kayntipaiva.ReadOnly = true;
			// 
			// toimenpide_olio
			// 
			this.toimenpide_olio.HeaderText = "toimenpide_olio";
			this.toimenpide_olio.Name = "toimenpide_olio";
			this.toimenpide_olio.ReadOnly = true;
			this.toimenpide_olio.Visible = false;
			// 
			// koodi
			// 
			this.koodi.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
			this.koodi.FillWeight = 10F;
			this.koodi.HeaderText = "koodi";
			this.koodi.Name = "koodi";
			this.koodi.ReadOnly = true;
			// 
			// toimenpide
			// 
			this.toimenpide.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
			this.toimenpide.FillWeight = 25F;
			this.toimenpide.HeaderText = "toimenpide";
			this.toimenpide.Name = "toimenpide";
			this.toimenpide.ReadOnly = true;
			// 
			// kustannus
			// 
			this.kustannus.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
			dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
			dataGridViewCellStyle1.Format = "N2";
			dataGridViewCellStyle1.NullValue = null;
			this.kustannus.DefaultCellStyle = dataGridViewCellStyle1;
			this.kustannus.FillWeight = 15F;
			this.kustannus.HeaderText = "kustannus";
			this.kustannus.Name = "kustannus";
			this.kustannus.ReadOnly = true;
			// 
			// korvauksen_peruste
			// 
			this.korvauksen_peruste.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill;
			dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
			dataGridViewCellStyle2.Format = "N2";
			dataGridViewCellStyle2.NullValue = null;
			this.korvauksen_peruste.DefaultCellStyle = dataGridViewCellStyle2;
			this.korvauksen_peruste.FillWeight = 15F;
			this.korvauksen_peruste.HeaderText = "korvauksen peruste";
			this.korvauksen_peruste.Name = "korvauksen_peruste";
			this.korvauksen_peruste.ReadOnly = true;
			// 
			// Fysioselvityslomake
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(758, 462);
			this.Controls.Add(this.label_korvausMaara);
			this.Controls.Add(this.label_omavastuuMaara);
			this.Controls.Add(this.label_korvaus);
			this.Controls.Add(this.label_omavastuu);
			this.Controls.Add(this.labelBeta);
			this.Controls.Add(this.button_listaa);
			this.Controls.Add(this.label_lahete);
			this.Controls.Add(this.comboBox_lahetteet);
			this.Controls.Add(this.label_korvausYhtMaara);
			this.Controls.Add(this.label_korvausYht);
			this.Controls.Add(this.label_kustannusYhtMaara);
			this.Controls.Add(this.label_kustannusYht);
			this.Controls.Add(this.label_selvityslomakeInfo);
			this.Controls.Add(this.dataGridView1);
			this.Controls.Add(this.nappula_poista_maaritys);
			this.Controls.Add(this.label_asiakas);
			this.Controls.Add(this.textBox_asiakas);
			this.Controls.Add(this.nappula_maarita);
			this.Controls.Add(this.buttonTallenna);
			this.Controls.Add(this.buttonSulje);
			this.Controls.Add(this.buttonTulosta);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(774, 500);
			this.Name = "Fysioselvityslomake";
			this.Text = "Fysioselvityslomake";
			((System.ComponentModel.ISupportInitialize)(this.dataGridView1)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();
		}
		#endregion
	}
}
