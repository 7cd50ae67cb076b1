/*
 * Lets the user pick a delimited text file and turns its rows into Pankkitapahtuma objects, which
 * are then shown in a new KonekTapahtumatlomake. ButtonValitseClick puts the chosen path in the
 * read-only box and enables the read button. ButtonLueClick reads the first line as column names
 * and each later line as one transaction, splitting on the separator picked in the combo box. If
 * the license flag is off, the file controls are hidden and only the instruction text is shown.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.IO;
using log4net;

namespace asiakashallinta
{
	public class KonekTiedostolomake : BrivavikForm
	{
		private static ILog log = LogManager.GetLogger(typeof(KonekTiedostolomake));
		private System.ComponentModel.IContainer components;
		
		private System.Windows.Forms.Label labelOhje;
		private System.Windows.Forms.Label labelTiedosto;
		private System.Windows.Forms.Button buttonLue;
		private System.Windows.Forms.TextBox textBoxTiedosto;
		private System.Windows.Forms.ComboBox comboBoxEroitin;
		private System.Windows.Forms.Label labelEroitin;
		private System.Windows.Forms.Button buttonValitse;

		/// <summary>
		/// The combo box's selected index picks the separator from this array, so its order must
		/// match the order in which paivitaTekstit adds the items.
		/// </summary>
		private static char[] sarakeEroitin = new char[]{';', '\t', ','};
		
		
		public KonekTiedostolomake()
		{
			InitializeComponent();
			paivitaTekstit();
			
		}
		
		private void paivitaTekstit()
		{
			this.Text = Translator.Translate("KonekTiedostolomake", "form_otsikko");
			labelTiedosto.Text = Translator.Translate("KonekTiedostolomake", "label_tiedosto");
			labelEroitin.Text = Translator.Translate("KonekTiedostolomake", "label_erotin");
			buttonValitse.Text = Translator.Translate("KonekTiedostolomake", "button_valitse");
			buttonLue.Text = Translator.Translate("KonekTiedostolomake", "button_lue");

			// buttonLue is not hidden here, but it stays disabled because only ButtonValitseClick
			// enables it.
			if (!LicenseForm.SalliKonekTilioteTiedostosta)
			{
				labelOhje.Text = Translator.Translate("KonekTiedostolomake", "label_ohje_mainos");
				labelTiedosto.Visible = false;
				labelEroitin.Visible = false;
				textBoxTiedosto.Visible = false;
				buttonValitse.Visible = false;
				comboBoxEroitin.Visible = false;
			} else {
				labelOhje.Text = Translator.Translate("KonekTiedostolomake", "label_ohje");
			}
			
			comboBoxEroitin.Items.Add(Translator.Translate("KonekTiedostolomake", "erotin_puolipiste"));
			comboBoxEroitin.Items.Add(Translator.Translate("KonekTiedostolomake", "erotin_sarkain"));
			comboBoxEroitin.Items.Add(Translator.Translate("KonekTiedostolomake", "erotin_pilkku"));
			// Index 0 selects the semicolon by default.
			comboBoxEroitin.SelectedIndex = 0;

		}
		
		void ButtonLueClick(object sender, EventArgs e)
		{
			List<Pankkitapahtuma> lista = new List<Pankkitapahtuma>();
			TextReader tr = null;
			bool virheita = false;
			
			try {
				tr = new StreamReader(this.textBoxTiedosto.Text);
				string rivi = tr.ReadLine();
				if (rivi == null) throw new Exception("Tyhjä tiedosto.");
				// The header row names the columns, and the recognised names are "nimi", "paiva",
				// "viite" and "summa".
				string[] sarakkeet = rivi.Split(sarakeEroitin[this.comboBoxEroitin.SelectedIndex]);
				rivi = tr.ReadLine();
				while(rivi != null)
				{
					Pankkitapahtuma pt = new Pankkitapahtuma();
					string[] datat = rivi.Split(sarakeEroitin[this.comboBoxEroitin.SelectedIndex]);
					// A row with more fields than the header makes sarakkeet[i] throw, and the
					// catch below reports that like any other error.
					for (int i=0; i<datat.Length; i++)
					{
						string data = datat[i].Trim();
						
						// Empty values are skipped before the column name is checked, so an
						// unknown column only throws on a row that has a value in it.
						if (data.Length == 0 ) continue;
						if (sarakkeet[i].Length == 0) continue;

						if (sarakkeet[i] == "nimi")
						{
							pt.Saaja_maksaja_nimi = data;
						} else if(sarakkeet[i] == "paiva") {
							// Parts are read as day, month and year in that order, and fewer than
							// three parts throws.
							string[] ppk = data.Split('.');
							DateTime aika = new DateTime(Convert.ToInt32(ppk[2]), Convert.ToInt32(ppk[1]), Convert.ToInt32(ppk[0]));
							pt.Kirjauspaiva = aika;
							pt.Arvopaiva = aika;
							pt.Maksupaiva = aika;
						} else if(sarakkeet[i] == "viite") {						
							pt.Viite = data;
						} else if(sarakkeet[i] == "summa") {
							pt.Tapahtuman_rahamaara = Convert.ToDouble(data);
						} else {
							throw new Exception("Tuntematon sarake: " + sarakkeet[i]);
						}
					}
					
					// Rows with a zero or negative amount are dropped.
					if (pt.Tapahtuman_rahamaara > 0) lista.Add(pt);
					rivi = tr.ReadLine();
				}
			} catch (Exception ex) {
				// Any exception stops the whole file, and the rows parsed so far are discarded.
				virheita = true;
				log.Error(ex.ToString());
				MessageBox.Show(ex.Message);
			} finally {
				// Closing in finally releases the file even when parsing throws.
				if (tr != null) tr.Close();
			}
			
			// If there are errors or no rows, this form stays open for another try.
			if (!virheita && lista.Count > 0)
			{
				KonekTapahtumatlomake ktl = new KonekTapahtumatlomake(lista);
				ktl.MdiParent = this.MdiParent;
				ktl.Show();
				this.Close();
			}
			
		}
		
		void ButtonValitseClick(object sender, EventArgs e)
		{
			MainForm.Instance.Suspend();
			OpenFileDialog ofd = new OpenFileDialog();
			ofd.RestoreDirectory = true;
			ofd.Filter = "Csv-tiedostot (*.csv)|*.csv|Tekstitiedostot (*.txt)|*.txt|Kaikki tiedostot (*.*)|*.*";
			if (ofd.ShowDialog() == DialogResult.OK)
			{
				this.textBoxTiedosto.Text = ofd.FileName;
				// Cancelling the dialog leaves the previous path and the button state unchanged.
				buttonLue.Enabled = true;
			}
			MainForm.Instance.Resume();
		}
		
		
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing) {
				if (components != null) {
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}
		
		/// <summary>
		/// This method is required for Windows Forms designer support.
		/// Do not change the method contents inside the source code editor. The Forms designer might
		/// not be able to load this method if it was changed manually.
		/// </summary>
		private void InitializeComponent() {
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(KonekTiedostolomake));
			this.buttonValitse = new System.Windows.Forms.Button();
			this.labelEroitin = new System.Windows.Forms.Label();
			this.comboBoxEroitin = new System.Windows.Forms.ComboBox();
			this.textBoxTiedosto = new System.Windows.Forms.TextBox();
			this.buttonLue = new System.Windows.Forms.Button();
			this.labelTiedosto = new System.Windows.Forms.Label();
			this.labelOhje = new System.Windows.Forms.Label();
			this.SuspendLayout();
			// 
			// buttonValitse
			// 
			this.buttonValitse.Location = new System.Drawing.Point(197, 129);
			this.buttonValitse.Name = "buttonValitse";
			this.buttonValitse.Size = new System.Drawing.Size(75, 23);
			this.buttonValitse.TabIndex = 0;
			this.buttonValitse.Text = "valitse";
			this.buttonValitse.UseVisualStyleBackColor = true;
			this.buttonValitse.Click += new System.EventHandler(this.ButtonValitseClick);
			// 
			// labelEroitin
			// 
			this.labelEroitin.Location = new System.Drawing.Point(12, 177);
			this.labelEroitin.Name = "labelEroitin";
			this.labelEroitin.Size = new System.Drawing.Size(260, 23);
			this.labelEroitin.TabIndex = 2;
			this.labelEroitin.Text = "eroitin";
			this.labelEroitin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// comboBoxEroitin
			// 
			this.comboBoxEroitin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBoxEroitin.FormattingEnabled = true;
			this.comboBoxEroitin.Location = new System.Drawing.Point(12, 203);
			this.comboBoxEroitin.Name = "comboBoxEroitin";
			this.comboBoxEroitin.Size = new System.Drawing.Size(107, 21);
			this.comboBoxEroitin.TabIndex = 3;
			// 
			// textBoxTiedosto
			// 
			this.textBoxTiedosto.Location = new System.Drawing.Point(12, 131);
			this.textBoxTiedosto.Name = "textBoxTiedosto";
			this.textBoxTiedosto.ReadOnly = true;
			this.textBoxTiedosto.Size = new System.Drawing.Size(179, 20);
			this.textBoxTiedosto.TabIndex = 4;
			// 
			// buttonLue
			// 
			this.buttonLue.Enabled = false;
			this.buttonLue.Location = new System.Drawing.Point(12, 251);
			this.buttonLue.Name = "buttonLue";
			this.buttonLue.Size = new System.Drawing.Size(260, 29);
			this.buttonLue.TabIndex = 5;
			this.buttonLue.Text = "lue";
			this.buttonLue.UseVisualStyleBackColor = true;
			this.buttonLue.Click += new System.EventHandler(this.ButtonLueClick);
			// 
			// labelTiedosto
			// 
			this.labelTiedosto.Location = new System.Drawing.Point(12, 105);
			this.labelTiedosto.Name = "labelTiedosto";
			this.labelTiedosto.Size = new System.Drawing.Size(260, 23);
			this.labelTiedosto.TabIndex = 6;
			this.labelTiedosto.Text = "tiedosto";
			this.labelTiedosto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// labelOhje
			// 
			this.labelOhje.Location = new System.Drawing.Point(12, 9);
			this.labelOhje.Name = "labelOhje";
			this.labelOhje.Size = new System.Drawing.Size(260, 96);
			this.labelOhje.TabIndex = 7;
			this.labelOhje.Text = "ohje";
			// 
			// KonekTiedostolomake
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(288, 292);
			this.Controls.Add(this.labelOhje);
			this.Controls.Add(this.buttonLue);
			this.Controls.Add(this.textBoxTiedosto);
			this.Controls.Add(this.comboBoxEroitin);
			this.Controls.Add(this.labelEroitin);
			this.Controls.Add(this.buttonValitse);
			this.Controls.Add(this.labelTiedosto);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "KonekTiedostolomake";
			this.Text = "KonekTiedostolomake";
			this.ResumeLayout(false);
			this.PerformLayout();

		}
	}
}
