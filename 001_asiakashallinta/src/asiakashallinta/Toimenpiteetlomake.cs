/*
 * Maintains a list of Toimenpide records: the constructor loads every record through the DAO,
 * drops those whose Poistettu is 1, and binds the rest to the list box through the shared
 * BindingList lista. Selecting an entry copies its fields into the three text boxes. The add, save
 * and delete buttons check that input, write through the DAO and then change lista, which every
 * handler indexes with listBox1.SelectedIndex. Deleting sets Poistettu to 1 and updates the row
 * instead of removing it from storage. The import button reads standard entries from an XML file
 * and sends each one through the same add path, so names already present are skipped.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.Windows.Forms;
using System.ComponentModel;
using Utils;
using Utils.MessageBoxExLib;
using System.Xml;
using System.Drawing;

namespace asiakashallinta
{
	public class Toimenpiteetlomake : BrivavikForm
	{
		/// <summary>
		/// Every Translator lookup in this form uses this as its section key.
		/// </summary>
		private string formNimi = "Toimenpiteetlomake";
		/// <summary>
		/// The list box is bound to this list, so list box index n is lista[n]; handlers rely on
		/// that when they read lista[listBox1.SelectedIndex].
		/// </summary>
		private BindingList<Toimenpide> lista;
		private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(Toimenpiteetlomake));
		
		private IContainer components;
		private Button button_tuoVakiot;
		private Button button_sulje;
		private TextBox textBox_nimi;
		private Label label_nimi;
		private TextBox textBox_korvaus;
		private Label label_korvaus;
		private TextBox textBox_koodi;
		private Label label_koodi;
		private GroupBox groupBox1;
		private Button button_lisaa;
		private Button button_poista;
		private Button button_tallenna;
		private ListBox listBox1;
		
		public Toimenpiteetlomake() 
		{
			// This must run first, because populoiListBox and paivitaTekstit use the controls it
			// creates.
			InitializeComponent();
			IToimenpideDAO tpideDAO = ServiceFactory.annaToimenpideDAO();
			lista = new BindingList<Toimenpide>(tpideDAO.annaKaikki());
			populoiListBox();
			paivitaTekstit();
		}
		
		/// <summary>
		/// Soft-deleted rows are collected first and removed afterwards, because removing from a
		/// BindingList while enumerating it throws InvalidOperationException. Setting SelectedIndex
		/// to -1 after binding clears the automatic first-row selection, so the text boxes start
		/// empty.
		/// </summary>
		private void populoiListBox()
		{	
			listBox1.Items.Clear();
			List<Toimenpide> poistettavat = new List<Toimenpide>();
			foreach (Toimenpide tpide in lista)
			{
				if (tpide.Poistettu == 1)
				{
					poistettavat.Add(tpide);
				}			
			}				
			foreach (Toimenpide tpide in poistettavat)							
			{
				lista.Remove(tpide);
			}
			
			listBox1.DataSource = lista;
			listBox1.SelectedIndex = -1;
		}
		
		/// <summary>
		/// DataSource is set to null before Items.Clear, because Items cannot be modified while a
		/// data source is set. Rebinding then makes the list box read every item's display text
		/// again.
		/// </summary>
		private void virkistaListBox()
		{	
			listBox1.DataSource = null;
			listBox1.Items.Clear();
			listBox1.DataSource = lista;
		}
		
		void Button_lisaaClick(object sender, EventArgs e)
		{
			string nimi = textBox_nimi.Text.Trim();
			string koodi = textBox_koodi.Text.Trim();			
			// An empty korvaus box means 0. Text that cannot be parsed with the current culture
			// returns focus to the box and shows no message.
			double korvaus = 0;			
			if (textBox_korvaus.Text.Trim().Length > 0)
			{
				if (!double.TryParse(textBox_korvaus.Text.Trim(), out korvaus))
				{
					textBox_korvaus.Focus();
					return;
				}
			}
			
			if (nimi.Length == 0)
			{
				MessageBoxEx msgBox = ServiceFactory.CreateMessageBox();
				msgBox.Caption = Translator.Translate(formNimi, "ei_nimea_otsikko");
				msgBox.Text = Translator.Translate(formNimi, "ei_nimea"); 
				msgBox.Show();
				return;
			}
			
			Toimenpide uusiToimenpide = new Toimenpide();
			uusiToimenpide.Nimi = nimi;
			uusiToimenpide.Korvaus = korvaus;
			uusiToimenpide.Koodi = koodi;
			uusiToimenpide.Poistettu = 0;
			// Exists is returned only when a listed Toimenpide has exactly the same Nimi; case
			// matters, so "A" and "a" can both be added.
			ErrorType rs = lisaaToimenpide(uusiToimenpide);
			
			// Samanniminen toimenpide on jo listassa.
			if (rs == ErrorType.Exists)
			{		
				MessageBoxEx msgBox = ServiceFactory.CreateMessageBox();
				msgBox.Caption = Translator.Translate(formNimi, "sama_nimi_otsikko");
				msgBox.Text = Translator.Translate(formNimi, "sama_nimi"); 
				msgBox.Show();			
			}
		}
		
		/// <summary>
		/// The duplicate check walks listBox1.Items, which are the items of lista. The record is
		/// saved through the DAO before it is added to lista, so a failed save logs the exception,
		/// shows Huomiolomake and leaves lista unchanged.
		/// </summary>
		private ErrorType lisaaToimenpide(Toimenpide tpide)
		{
		  foreach (Toimenpide tp in listBox1.Items)
		  {
		  	if (tpide.Nimi.Equals(tp.Nimi))
		  	{
		  		return ErrorType.Exists;
		  	}		  
		  }
		  try
		  {
		  	tpide.Poistettu = 0;
		  	IToimenpideDAO tpDAO = ServiceFactory.annaToimenpideDAO();
		  	tpDAO.tallenna(tpide);
		  	lista.Add(tpide);
		  }
		  catch (Exception ex)
		  {
		  	log.Error(ex.ToString());
		  	Huomiolomake huomioLomake = new Huomiolomake(ex);
		  	huomioLomake.ShowDialog();		  	
		  }	
		  return ErrorType.NoError;			
		}
		
		/// <summary>
		/// Apart from the caption and the group box, each control's Name is its translation key, so
		/// renaming a control changes the key that is looked up.
		/// </summary>
		private void paivitaTekstit()
		{
			this.Text = Translator.Translate(formNimi, "form_otsikko");
			label_nimi.Text = Translator.Translate(formNimi, label_nimi.Name);
			label_korvaus.Text = Translator.Translate(formNimi, label_korvaus.Name);
			label_koodi.Text = Translator.Translate(formNimi, label_koodi.Name);
			button_lisaa.Text = Translator.Translate(formNimi, button_lisaa.Name);
			button_poista.Text = Translator.Translate(formNimi, button_poista.Name);
			button_tallenna.Text = Translator.Translate(formNimi, button_tallenna.Name);
			button_sulje.Text = Translator.Translate(formNimi, button_sulje.Name);		
			groupBox1.Text = Translator.Translate(formNimi, "groupWrapper");	
			button_tuoVakiot.Text = Translator.Translate(formNimi, button_tuoVakiot.Name);	
		}

		/// <summary>
		/// A selection fills the boxes from lista at the same index and enables save and delete.
		/// Korvaus is shown with "f2", so 12.5 appears as 12.50, or 12,50 in a culture that uses a
		/// comma.
		/// </summary>
		void ListBox1SelectedIndexChanged(object sender, EventArgs e)
		{			
		  if (listBox1.SelectedItem != null)
		  {
		  	int index = listBox1.SelectedIndex;
		  	Toimenpide tpide = lista[index];
		  	textBox_nimi.Text = tpide.Nimi;
		  	textBox_korvaus.Text = tpide.Korvaus.ToString("f2");
		  	textBox_koodi.Text = tpide.Koodi;		  	
		  	button_tallenna.Enabled = true;
		  	button_poista.Enabled = true;
		  }
		  else
		  {
		  	// With no selection, save and delete are disabled and all three boxes are cleared.
		  	button_tallenna.Enabled = false;
		  	button_poista.Enabled = false;
		  	textBox_nimi.Text = "";
		  	textBox_korvaus.Text = "";
		  	textBox_koodi.Text = "";
		  }
		}

		void Button_poistaClick(object sender, EventArgs e)
		{
			// Merkitään toimenpide poistetuksi kanta tulevaisuutta varten. 
			// Muuten jos koskaan laitetaan samanniminen uudestaan se ei ole enää bindausten listassa vaan se pitää lisätä erikseen
			if (listBox1.SelectedItem != null)
		    {
		  		// The DAO update runs before the entry is removed from lista, while the same
		  		// object is still selected.
		  		Toimenpide valittuToimenpide = lista[listBox1.SelectedIndex];
		  		valittuToimenpide.Poistettu = 1;
		  		paivitaToimenpiteenTiedotKantaan(valittuToimenpide);	
				lista.Remove(valittuToimenpide);
				textBox_nimi.Text = "";
		  		textBox_korvaus.Text = "";
		  		textBox_koodi.Text = "";
		    }
		}

		/// <summary>
		/// The validation matches the add handler, but there is no duplicate-name check; the
		/// selected object is changed in place and written with paivita.
		/// </summary>
		void Button_tallennaClick(object sender, EventArgs e)
		{
			if (listBox1.SelectedIndex == -1)
			{
				return;	
			}
			string nimi = textBox_nimi.Text.Trim();
			string koodi = textBox_koodi.Text.Trim();
			double korvaus = 0;
			if (textBox_korvaus.Text.Trim().Length > 0)
			{
				if (!double.TryParse(textBox_korvaus.Text.Trim(), out korvaus))
				{
					textBox_korvaus.Focus();
					return;
				}
			}
			if (nimi.Length == 0)
			{
				MessageBoxEx msgBox = ServiceFactory.CreateMessageBox();
				msgBox.Caption = Translator.Translate(formNimi, "ei_nimea_otsikko");
				msgBox.Text = Translator.Translate(formNimi, "ei_nimea"); 
				msgBox.Show();
				return;
			}
			Toimenpide tp = lista[listBox1.SelectedIndex];
			tp.Nimi = nimi;
			tp.Koodi = koodi;
			tp.Korvaus = korvaus;		
			tp.Poistettu = 0;						
			paivitaToimenpiteenTiedotKantaan(tp);
			// Rebinding makes the list box show the edited name.
			virkistaListBox();
		}			
		
		/// <summary>
		/// The selection is cleared whether or not the update succeeded. This raises
		/// SelectedIndexChanged when an item was selected, which empties the boxes and disables
		/// save and delete.
		/// </summary>
		private void paivitaToimenpiteenTiedotKantaan(Toimenpide tpide)
		{
			try
		  	{		  	
		  		IToimenpideDAO tpDAO = ServiceFactory.annaToimenpideDAO();
		  	 	tpDAO.paivita(tpide);	
		  	}	
		  	catch (Exception ex)
		  	{
		  		log.Error(ex.ToString());
		  		Huomiolomake huomioLomake = new Huomiolomake(ex);
		  		huomioLomake.ShowDialog();
		  	}				
		  	listBox1.SelectedIndex = -1;
		}

		void Button_suljeClick(object sender, EventArgs e)
		{
			Close();
		}
				
		void Button_tuoVakiotClick(object sender, EventArgs e)
		{
			MessageBoxEx msgBox = ServiceFactory.CreateConfirmMessageBox();
			msgBox.Caption =  Translator.Translate(formNimi, "tuonti_info_caption");
			msgBox.Text = Translator.Translate(formNimi, "tuonti_info");
			
			// If the confirmation box returns "ei", nothing is read or imported.
			if (msgBox.Show() == "ei")
			{
				return;
			}
			
			bool loytyiSamat = false;
			List<Toimenpide> vakiot = annaVakiotoimenpiteetTiedostosta();
			// Every file entry goes through lisaaToimenpide, so a name that matches an existing
			// entry, or an earlier entry in the same file, is skipped. One message is shown after
			// the loop, however many duplicates were found.
			foreach (Toimenpide vakioTp in vakiot)
			{
				ErrorType rs = lisaaToimenpide(vakioTp);
				if (rs == ErrorType.Exists)
				{
					loytyiSamat = true;
				}
			}
			
			// Jos löytyi samannimisiä toimenpiteitä
			if (loytyiSamat)
			{
				msgBox = ServiceFactory.CreateMessageBox();
				msgBox.Caption = Translator.Translate(formNimi, "samoja_nimia_otsikko");
				msgBox.Text = Translator.Translate(formNimi, "samoja_nimia");
				msgBox.Show();
			}			
						
			virkistaListBox();
		}	
		
		/// <summary>
		/// A forward-only parser: an element start tag sets currMode, and the next text node is
		/// stored in the matching field. For example, Toimenpide, Id "A1", Name "X" and Reimb "10"
		/// give Koodi "A1", Nimi "X" and Korvaus 10. The file name is relative, so it is resolved
		/// against the current working directory. A missing file shows a message and returns an
		/// empty list.
		/// </summary>
		public static List<Toimenpide> annaVakiotoimenpiteetTiedostosta()
		{
			string timpTiedosto = "toimenpiteet.zml";
			Toimenpide currTpide = new Toimenpide();
			XmlElementKind currMode = XmlElementKind.None;
			List<Toimenpide> tpList = new List<Toimenpide>();
			if (File.Exists(timpTiedosto))
			{
				Stream asiakasFileStream = null;
                try
                {
				asiakasFileStream = new FileStream(timpTiedosto, FileMode.Open);
				XmlTextReader reader = new XmlTextReader(asiakasFileStream);
				// With no resolver, external DTDs and entities are not fetched.
				reader.XmlResolver = null;
				string currNode = "";
				while (reader.Read())
				{
						if (reader.NodeType  == XmlNodeType.Element)
						{
							if (reader.Name.Equals("Toimenpiteet"))
							{														
								currMode = XmlElementKind.None;
							}
							else if (reader.Name.Equals("Toimenpide"))
							{															
								// The entry is added to tpList when its start tag is read, and its
								// fields are filled in by the text nodes that follow.
								currTpide = new Toimenpide();
								tpList.Add(currTpide);
								currMode = XmlElementKind.None;
							}
							else if (reader.Name.Equals("Id"))
							{
								currMode = XmlElementKind.Id;
							}
							else if (reader.Name.Equals("Name"))
							{
								currMode = XmlElementKind.Name;
							}
							else if (reader.Name.Equals("Reimb"))
							{
								currMode = XmlElementKind.Reimbursement;
							}							
							else
							{
								currMode = XmlElementKind.Unknown;
								currNode = reader.Name;
							}
						}						
						else if (reader.NodeType == XmlNodeType.Text)
						{							
							if (currMode == XmlElementKind.Id)
							{															
								currTpide.Koodi = reader.Value;
							}
							else if (currMode == XmlElementKind.Name)
			                {							
								currTpide.Nimi = reader.Value;
			                }
			                else if (currMode == XmlElementKind.Reimbursement)
							{
			                	currTpide.Korvaus = Convert.ToDouble(AppUtilities.yritaMuuttaaStringDecimaliksiTaiNaytaVirhe(reader.Value));
							}				                							
							else if (currMode == XmlElementKind.Unknown)
							{
								// An unknown element's text is only logged, and the reported line
								// is the reader's line number minus 1.
								log.Warn("Tuntematon node tiedostossa " + timpTiedosto + ". Noden nimi " + currNode + " rivillä " + (reader.LineNumber-1));
							}
						}						
				}
				}
				catch
				{
					// On any read or parse error, the entries parsed so far are still returned,
					// and the message ends with the name of the element kind being read.
					MessageBoxEx msgBox = ServiceFactory.CreateMessageBox();
					msgBox.Text = Translator.Translate("Toimenpiteetlomake", "toimenpiteet_tiedosto_lukuvirhe") + " " + currMode.ToString();
					msgBox.Show();
				}
				finally
				{
					if (asiakasFileStream != null)
					{
						asiakasFileStream.Close();
					}
				}
			}
			else
			{
				MessageBoxEx msgBox = ServiceFactory.CreateMessageBox();
				msgBox.Text = Translator.Translate("Toimenpiteetlomake", "toimenpiteet_tiedosto_puuttuu");
				msgBox.Show();
			}
			return tpList;
		}
		
		/// <summary>
		/// The standard WinForms dispose pattern: designer components are released only when
		/// disposing is true.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}
		
		private void InitializeComponent()
		{
			ComponentResourceManager resources = new ComponentResourceManager(typeof(Toimenpiteetlomake));
			this.listBox1 = new ListBox();
			this.textBox_nimi = new TextBox();
			this.button_tallenna = new Button();
			this.button_poista = new Button();
			this.button_lisaa = new Button();
			this.groupBox1 = new GroupBox();
			this.label_koodi = new Label();
			this.textBox_koodi = new TextBox();
			this.label_korvaus = new Label();
			this.textBox_korvaus = new TextBox();
			this.label_nimi = new Label();
			this.button_sulje = new Button();
			this.button_tuoVakiot = new Button();
			this.groupBox1.SuspendLayout();
			this.SuspendLayout();
			
			this.listBox1.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			this.listBox1.FormattingEnabled = true;
			this.listBox1.Location = new Point(6, 148);
			this.listBox1.Name = "listBox1";
			this.listBox1.Size = new Size(268, 212);
			this.listBox1.TabIndex = 4;
			this.listBox1.SelectedIndexChanged += new EventHandler(this.ListBox1SelectedIndexChanged);
			
			this.textBox_nimi.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
			this.textBox_nimi.Location = new Point(6, 113);
			this.textBox_nimi.Name = "textBox_nimi";
			this.textBox_nimi.Size = new Size(265, 20);
			this.textBox_nimi.TabIndex = 3;
			
			this.button_tallenna.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			this.button_tallenna.BackColor = Color.Lime;
			this.button_tallenna.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
			this.button_tallenna.Location = new Point(199, 49);
			this.button_tallenna.Name = "button_tallenna";
			this.button_tallenna.Size = new Size(75, 23);
			this.button_tallenna.TabIndex = 9;
			this.button_tallenna.Text = "tallenna";
			this.button_tallenna.UseVisualStyleBackColor = false;
			this.button_tallenna.Click += new EventHandler(this.Button_tallennaClick);
			
			this.button_poista.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			this.button_poista.BackColor = Color.Red;
			this.button_poista.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
			this.button_poista.Location = new Point(199, 79);
			this.button_poista.Name = "button_poista";
			this.button_poista.Size = new Size(75, 23);
			this.button_poista.TabIndex = 11;
			this.button_poista.Text = "poista";
			this.button_poista.UseVisualStyleBackColor = false;
			this.button_poista.Click += new EventHandler(this.Button_poistaClick);
			
			this.button_lisaa.Anchor = AnchorStyles.Top | AnchorStyles.Right;
			this.button_lisaa.BackColor = Color.Yellow;
			this.button_lisaa.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
			this.button_lisaa.Location = new Point(199, 19);
			this.button_lisaa.Name = "button_lisaa";
			this.button_lisaa.Size = new Size(75, 23);
			this.button_lisaa.TabIndex = 7;
			this.button_lisaa.Text = "lisää";
			this.button_lisaa.UseVisualStyleBackColor = false;
			this.button_lisaa.Click += new EventHandler(this.Button_lisaaClick);
			
			this.groupBox1.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
			this.groupBox1.Controls.Add(this.label_koodi);
			this.groupBox1.Controls.Add(this.textBox_koodi);
			this.groupBox1.Controls.Add(this.label_korvaus);
			this.groupBox1.Controls.Add(this.textBox_korvaus);
			this.groupBox1.Controls.Add(this.label_nimi);
			this.groupBox1.Controls.Add(this.listBox1);
			this.groupBox1.Controls.Add(this.textBox_nimi);
			this.groupBox1.Controls.Add(this.button_tallenna);
			this.groupBox1.Controls.Add(this.button_poista);
			this.groupBox1.Controls.Add(this.button_lisaa);
			this.groupBox1.Location = new Point(12, 12);
			this.groupBox1.Name = "groupBox1";
			this.groupBox1.Size = new Size(280, 387);
			this.groupBox1.TabIndex = 10;
			this.groupBox1.TabStop = false;
			this.groupBox1.Text = "lisaa ja poista";
			
			this.label_koodi.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
			this.label_koodi.Location = new Point(6, 16);
			this.label_koodi.Name = "label_koodi";
			this.label_koodi.Size = new Size(171, 14);
			this.label_koodi.TabIndex = 14;
			this.label_koodi.Text = "koodi";
			
			this.textBox_koodi.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
			this.textBox_koodi.Location = new Point(6, 30);
			this.textBox_koodi.Name = "textBox_koodi";
			this.textBox_koodi.Size = new Size(183, 20);
			this.textBox_koodi.TabIndex = 1;
			
			this.label_korvaus.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
			this.label_korvaus.Location = new Point(6, 56);
			this.label_korvaus.Name = "label_korvaus";
			this.label_korvaus.Size = new Size(171, 14);
			this.label_korvaus.TabIndex = 12;
			this.label_korvaus.Text = "korvaus";
			
			this.textBox_korvaus.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
			this.textBox_korvaus.Location = new Point(6, 73);
			this.textBox_korvaus.Name = "textBox_korvaus";
			this.textBox_korvaus.Size = new Size(183, 20);
			this.textBox_korvaus.TabIndex = 2;
			
			this.label_nimi.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
			this.label_nimi.Location = new Point(6, 96);
			this.label_nimi.Name = "label_nimi";
			this.label_nimi.Size = new Size(91, 14);
			this.label_nimi.TabIndex = 10;
			this.label_nimi.Text = "nimi";
			
			this.button_sulje.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
			this.button_sulje.BackColor = Color.RoyalBlue;
			this.button_sulje.Location = new Point(211, 405);
			this.button_sulje.Name = "button_sulje";
			this.button_sulje.Size = new Size(81, 25);
			this.button_sulje.TabIndex = 12;
			this.button_sulje.Text = "_Sulje";
			this.button_sulje.UseVisualStyleBackColor = false;
			this.button_sulje.Click += new EventHandler(this.Button_suljeClick);
			
			this.button_tuoVakiot.Anchor = AnchorStyles.Bottom | AnchorStyles.Left;
			this.button_tuoVakiot.BackColor = SystemColors.ControlLight;
			this.button_tuoVakiot.Font = new Font("Tahoma", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
			this.button_tuoVakiot.Location = new Point(12, 407);
			this.button_tuoVakiot.Name = "button_tuoVakiot";
			this.button_tuoVakiot.Size = new Size(113, 23);
			this.button_tuoVakiot.TabIndex = 15;
			this.button_tuoVakiot.Text = "tuoVakiot";
			this.button_tuoVakiot.UseVisualStyleBackColor = false;
			this.button_tuoVakiot.Click += new EventHandler(this.Button_tuoVakiotClick);
			
			this.AutoScaleDimensions = new SizeF(6F, 13F);
			this.AutoScaleMode = AutoScaleMode.Font;
			this.ClientSize = new Size(304, 442);
			this.Controls.Add(this.button_tuoVakiot);
			this.Controls.Add(this.button_sulje);
			this.Controls.Add(this.groupBox1);
			this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.MinimumSize = new Size(320, 480);
			this.Name = "Toimenpiteetlomake";
			this.Text = "Toimenpiteetlomake";
			this.groupBox1.ResumeLayout(false);
			this.groupBox1.PerformLayout();
			this.ResumeLayout(false);
		}
		
		/// <summary>
		/// The code in this form returns only Exists and NoError.
		/// </summary>
		private enum ErrorType {Exists, DatabaseError, Other, NoError};	
		/// <summary>
		/// This is the parser state. With None, text nodes are ignored; with Unknown, they are
		/// logged.
		/// </summary>
		private enum XmlElementKind { Name, Id, Reimbursement, Unknown, None}
	}
}
