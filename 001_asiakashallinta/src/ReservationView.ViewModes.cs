/*
 * Arranges and tears down the child controls of the reservation calendar control.
 * alustaVaakanakyma places the navigation buttons, date picker, worker grid and reservation grid
 * at fixed pixel positions, and their anchors decide how each one moves or stretches when the
 * control is resized. alustaViikkonakyma only shows the customer-service selector and hides its
 * label. VapautaKaikki disposes the menus, grids, buttons, timer and tooltip, so none of them can
 * be used afterwards. Static fields hold the cell size taken from settings and lists shared by
 * every instance, and CompareByEndDate supplies a descending sort order for shift lists.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using System.Xml.Serialization;
using Microsoft.VisualBasic;
using asiakashallinta;
	/// <summary>
	/// Kalenterinäkymän muodostava komponentti
	/// </summary>
	public partial class ReservationView : UserControl
	{
		#region muuttujat

		private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(ReservationView));

		/// <summary>
		/// Static initializers copy Settings.CellWidth and CellHeight once, when the type is first
		/// initialized, so later changes to those settings do not reach these fields.
		/// </summary>
		private static int solunLeveys=Settings.CellWidth;
		private static int solunKorkeus=Settings.CellHeight;

		/// <summary>Lista työryhmistä joita varauslistoilla/kalenterilla on voitu valita. Resetoidaan kun tultiin varauskalenteriin tai painettiin uudelleenhaun nappia.</summary>
		private static List<Tyoryhma> tryhmat=null;

		/// <summary>Lista työvuorolistoista joita varauskalenterilla on voitu valita. Resetoidaan kun tultiin varauskalenteriin tai painettiin uudelleenhaun nappia.</summary>
		private static List<Tyovuorolista> tlistat = null;

		/// <summary>Lista työvuorovaihtoehdoista joita varauslistalla on voitu valita. Resetoidaan kun tultiin varauskalenteriin tai painettiin uudelleenhaun nappia.</summary>
		private static List<Tyovuorovaihtoehto> tvaihtoehdot = null;

		/// <summary>
		/// Static and initially true, so the flag is shared by every ReservationView instance and a
		/// change made through one instance is seen by all of them.
		/// </summary>
		private static bool PaivitaTyovuorot=true;

		#endregion
		#region funktiot

		private void alustaVaakanakyma()
		{
			// Bottom and Right anchors keep these three buttons at a fixed distance from the lower
			// right corner on resize. They start 30 pixels apart (x 133, 163, 193) and are 24
			// wide, which leaves a 6-pixel gap between them.
			nappula_taakse.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
			nappula_taakse.Location = new System.Drawing.Point(133, 419);
			nappula_taakse.Size = new System.Drawing.Size(24, 21);

			nappula_eteen.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
			nappula_eteen.Location = new System.Drawing.Point(163, 419);
			nappula_eteen.Size = new System.Drawing.Size(24, 21);

			nappula_vaihda_nykyhetkeen.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
			nappula_vaihda_nykyhetkeen.Location = new System.Drawing.Point(193, 419);
			nappula_vaihda_nykyhetkeen.Size = new System.Drawing.Size(24, 21);

			check_automaattivieritys.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left;
			check_automaattivieritys.Location = new System.Drawing.Point(13, 409);
			check_automaattivieritys.Size = new System.Drawing.Size(144, 43);

			label_paivamaara.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
			label_paivamaara.Location = new System.Drawing.Point(223, 398);
			label_paivamaara.Size = new System.Drawing.Size(100, 14);

			// Anchored top, bottom and left, so the worker grid grows only in height when the
			// control is resized.
			dataGridView_Tekijat.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left)));
			dataGridView_Tekijat.Location = new System.Drawing.Point(13, 26);
			dataGridView_Tekijat.RowHeadersVisible=false;
			dataGridView_Tekijat.ColumnHeadersVisible=true;
			dataGridView_Tekijat.Size = new System.Drawing.Size(144, 384);
			// Fill mode makes the grid's columns share its 144-pixel width instead of sizing to
			// their content.
			dataGridView_Tekijat.AutoSizeColumnsMode=DataGridViewAutoSizeColumnsMode.Fill;

			// Adding the Right anchor lets the reservation grid stretch in both directions. Its x
			// of 163 is the worker grid's x 13 plus its width 144 plus a 6-pixel gap.
			dataGridView_Varaukset.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
			dataGridView_Varaukset.Location = new System.Drawing.Point(163, 26);
			dataGridView_Varaukset.Size = new System.Drawing.Size(416, 384);
			dataGridView_Varaukset.ColumnHeadersVisible=true;
			dataGridView_Varaukset.RowHeadersVisible=false;

			nappula_paivita.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
			nappula_paivita.Location = new System.Drawing.Point(445, 412);
			nappula_paivita.Size = new System.Drawing.Size(134, 31);

			dateTimePicker1.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
			dateTimePicker1.Location = new System.Drawing.Point(223, 419);
			dateTimePicker1.Size = new System.Drawing.Size(200, 20);

			// A negative x places the print button 85 pixels to the left of the control's client
			// area, outside the visible region.
			button_tulosta.Location = new System.Drawing.Point(-85, 417);
			button_nakyma.Location = new System.Drawing.Point(5, 415);

			// The label is positioned above the date picker and then hidden, so the placement only
			// matters if it is made visible again.
			label_paivamaara.Visible=false;
		}
		private void alustaViikkonakyma()
		{
			comboBox_Asiakaspalvelija.Visible=true;
			label_asiakaspalvelija.Visible=false;
		}

		private void VapautaKaikki()
		{
			varausvalikko_vahvistaNettivaraus.Dispose();
			Varausvalikko_varaa_tauko.Dispose();
			nappula_pikavaraus_vanha.Dispose();
			varausvalikko_varaa_ruokatauko.Dispose();
			boxi_liitetaanko_korttiin.Dispose();
			ennusteBoxi.Dispose();
			nappula_eteen.Dispose();
			nappula_taakse.Dispose();
			label_eiauki.Dispose();
			label_paiva.Dispose();
			toolStripSeparator4.Dispose();
			toolStripSeparator5.Dispose();
			toolStripSeparator7.Dispose();
			toolStripSeparator6.Dispose();
			toolStripSeparator3.Dispose();
			toolStripSeparator2.Dispose();
			toolStripSeparator1.Dispose();
			nappula_vaihda_nykyhetkeen.Dispose();
			varausvalikko_eisaapunut.Dispose();
			varaaPikavarausToolStripMenuItem.Dispose();
			pikaVarausValikko.Dispose();
			pikaVaraus.Dispose();
			check_automaattivieritys.Dispose();
			// Disposing the Windows Forms timer also stops it, so no further Tick events are
			// raised.
			timer1.Dispose();
			Varausvalikko_leikkaa.Dispose();
			Varausvalikko_liimaa.Dispose();
			Varausvalikko_poista.Dispose();
			Varausvalikko_avaa.Dispose();
			toolTip1.Dispose();
			Varausvalikko_varaa_valittuihin.Dispose();
			Varausvalikko.Dispose();
			dataGridView_Tekijat.Dispose();
			dataGridView_Varaukset.Dispose();
			nappula_paivita.Dispose();
			label_paivamaara.Dispose();
			dateTimePicker1.Dispose();
			label_aika.Dispose();
			label_asiakaspalvelija.Dispose();
			comboBox_Asiakaspalvelija.Dispose();
			button_tulosta.Dispose();
			button_nakyma.Dispose();
		}
		/// <summary>
		/// l2 is compared against l1, the reverse of the usual order, so List.Sort with this
		/// comparison puts the latest end date first. For example, lists ending earlier (A) and
		/// later (B) sort as B, A.
		/// </summary>
		private static int CompareByEndDate(Tyovuorolista l1, Tyovuorolista l2)
		{
			return l2.Voimassaolo_paattyy.CompareTo(l1.Voimassaolo_paattyy);
		}
		#endregion
	}
