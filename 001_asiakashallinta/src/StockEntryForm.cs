/*
 * A stock adjustment dialog that lets the user pick a location and a product, shows how many units
 * are in stock for that pair and adds a positive change to it. The constructor fills both combos
 * from the lists it is given. It also loads every stock record once into varastot. paivitaTiedot
 * redraws the quantity field and clears the input fields whenever either selection changes and
 * after each save. Saving changes the matching record in varastot, or adds a new one, and then
 * registers a journal row through SaleService.RegisterSale.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using asiakashallinta;

public class StockEntryForm : BrivavikForm {
	private static log4net.ILog log = log4net.LogManager.GetLogger(typeof(StockEntryForm));
	List<Toimipiste> toimipisteet;
	List<Tuote> tuotteet;
	List<Varasto> varastot;
	System.Drawing.Color tekstin_vari;
	
	private System.ComponentModel.IContainer components;
	private PictureBox pictureBox1;
	private Button buttonTallenna;
	private Button buttonSulje;
	private ComboBox comboToimipiste;
	private ComboBox comboTuote;
	private TextBox textSelite;
	private NumericUpDown numericMuutos;
	private TextBox textVarastossa;
	private TextBox textHinta;
	private GroupBox groupMuutos;
	private Label labelMuutos;
	private Label labelHinta;
	private Label labelSelite;
	private Label labelVarastossa;
	private Label labelToimipiste;
	private Label labelTuote;
	
	public StockEntryForm(List<Toimipiste> tplista, List<Tuote> tlista) {
		toimipisteet = tplista;
		// The list is kept by reference and sorted in place, so the caller's list is reordered
		// too. Combo index i must map to tuotteet[i], so the sort has to happen before the combo
		// is filled.
		tuotteet = tlista;
		
		// järjestetään tuotteet nimen mukaan
		tuotteet.Sort(delegate(Tuote t1, Tuote t2) { return t1.Nimi.CompareTo(t2.Nimi); });

		InitializeComponent();
		
		// Saves the default colour before anything can turn the price text red, so a refresh or a
		// valid save can put it back.
		tekstin_vari = textHinta.ForeColor;
		
		paivitaTekstit();
		
		alkuhommat();
		
		// While the security level is above zero and the license is not a demo, saving is disabled
		// and the form only displays stock.
		if (Settings.SecurityLevel > 0 && !LicenseForm.IsDemo) {
			buttonTallenna.Enabled = false;
		}
	}
	
	/// <summary>
	/// Päivitetään kaikki tekstit.
	/// </summary>
	private void paivitaTekstit() {
		Text = Translator.Translate("Varastonhallintalomake", "form_otsikko");
		
		labelToimipiste.Text = Translator.Translate("Varastonhallintalomake", "label_toimipiste");
		labelTuote.Text = Translator.Translate("Varastonhallintalomake", "label_tuote");
		labelVarastossa.Text = Translator.Translate("Varastonhallintalomake", "label_varastossa");
		
		labelMuutos.Text = Translator.Translate("Varastonhallintalomake", "label_muutos");
		labelHinta.Text = Translator.Translate("Varastonhallintalomake", "label_hinta");
		labelSelite.Text = Translator.Translate("Varastonhallintalomake", "label_selite");
		
		buttonTallenna.Text = Translator.Translate("Varastonhallintalomake", "button_tallenna");
		buttonSulje.Text = Translator.Translate("Varastonhallintalomake", "button_sulje");
		
		groupMuutos.Text = Translator.Translate("Varastonhallintalomake", "group_muutos");
	}
	
	/// <summary>
	/// Each SelectedIndex assignment raises SelectedIndexChanged, which runs paivitaTiedot. At the
	/// first assignment the product combo is still empty, so its index is -1 and 0 is shown. Both
	/// lists must be non-empty, because setting index 0 on an empty combo throws.
	/// </summary>
	private void alkuhommat() {
		// ladataan varasto-objektit kannasta
		try {
			IVarastoDAO v = ServiceFactory.GetVarastoDAO();
			varastot = v.annaKaikki();
		}
		catch (Exception e) {
			SaleService.ShowError(e);
		}
		
		// ladataan toimipisteet comboon
		foreach(Toimipiste tp in toimipisteet) {
			comboToimipiste.Items.Add(tp.Nimi);
		}
		
		comboToimipiste.SelectedIndex = 0;
		
		// ladataan tuotteet comboon
		foreach(Tuote t in tuotteet) {
			comboTuote.Items.Add(t.Nimi);
		}
		
		comboTuote.SelectedIndex = 0;
	}

	/// <summary>
	/// Päivitetään kaikki tietokentät.
	/// </summary>
	private void paivitaTiedot() {
		
		// These indices are positions in toimipisteet and tuotteet, because the combos were filled
		// in list order.
		int osstin = comboToimipiste.SelectedIndex;
		int tuotein = comboTuote.SelectedIndex;
		
		// varastomäärä
		int varasto_maara;
		
		if (osstin < 0 || tuotein < 0) {
			varasto_maara = 0;
		}
		else {
			Toimipiste o = toimipisteet[osstin];
			Tuote t = tuotteet[tuotein];
			
			// A pair with no stock record yet is shown as 0 units.
			Varasto va = Varasto.haeVarasto(o.Toimipiste_id, t.Tuote_id, varastot);
			if (va == null) {
				varasto_maara = 0;
			}
			else {
				varasto_maara = va.Varastossa;
			}
		}
		
		textVarastossa.Text = varasto_maara.ToString() + " " + Translator.Translate("Varastonhallintalomake", "teksti_kappaleita");
		
		// lisäysmäärä alas numerosta nollaksi
		numericMuutos.Value = 0;
		
		// hinta takaisin nollaksi
		textHinta.Text = "0";
		
		// ja hinnan väri takaisin alkuperäiseksi
		textHinta.ForeColor = tekstin_vari;
	}
	
	private void ComboTuoteIndeksiMuuttunut(object sender, EventArgs e) {
		paivitaTiedot();
	}
	
	private void ComboToimipisteIndeksiMuuttunut(object sender, EventArgs e) {
		paivitaTiedot();
	}
	
	private void ButtonTallennaPainettu(object sender, EventArgs e) {
		int osstin = comboToimipiste.SelectedIndex;
		int tuotein = comboTuote.SelectedIndex;
		
		// NumericUpDown defaults to a minimum of 0 and the designer sets a maximum of 1000000, so
		// muutos is 0 to 1000000. A zero change is ignored.
		if (osstin < 0 || tuotein < 0) { return; }
		
		int muutos = (int)numericMuutos.Value;
		
		if (muutos == 0) { return; }
		
		double hinta;
		
		try {
			// The parse uses the current culture. An empty or non-numeric text throws
			// FormatException, which turns the field red and skips the save.
			hinta = Convert.ToDouble(textHinta.Text.Trim());
		}
		catch (System.FormatException) {
			textHinta.ForeColor = System.Drawing.Color.Red;
			return;
		}
		
		textHinta.ForeColor = tekstin_vari;
		
		Toimipiste o = toimipisteet[osstin];
		Tuote t = tuotteet[tuotein];
		
		// The record in varastot is changed before the journal row is written. A later error or
		// nonzero result from RegisterSale shows a message but leaves this change in place.
		Varasto va = Varasto.haeVarasto(o.Toimipiste_id, t.Tuote_id, varastot);
		if (va == null) {
			// muutos oli todellakin positiivinen
			va = new Varasto(o.Toimipiste_id, t.Tuote_id, muutos);
			
			varastot.Add(va);
		}
		else {
			// lisätään uusi määrä varastoon
			va.Varastossa += muutos;
		}
		
		// muutos varastoon onnistui
		
		string s = textSelite.Text.Trim();
		
		// luodaan varastopäiväkirjaan uusi muutosrivi
		try {
			int tulos = SaleService.RegisterSale(t, o, null, null, null, muutos, s, hinta);
			
			// A nonzero result from RegisterSale is treated as a failure and shown in a message
			// box.
			if (tulos != 0) {
				Utils.MessageBoxExLib.MessageBoxEx viesti = ServiceFactory.CreateMessageBox();
				viesti.Caption = Translator.Translate("Varastonhallinta", "varasto_virhe_otsikko");
				viesti.Text = Translator.Translate("Varastonhallinta", "varasto_virhe");
				viesti.Show();
			}
		}
		catch (Exception f) {
			SaleService.ShowError(f);
		}
		
		// Shows the updated quantity and resets the change, the price and the price colour.
		paivitaTiedot();
	}
	
	private void ButtonSuljePainettu(object sender, EventArgs e) {
		Close();
	}
	
	void PictureBox1Click(object sender, EventArgs e) {
		// Opens the help topic for this form from the compiled help file.
		Help.ShowHelp(this, "Asiakashallinta.chm", HelpNavigator.Topic, "varastoHallinta.htm");
	}
	
	protected override void Dispose(bool disposing) {
		if (disposing && components != null) {
			components.Dispose();
		}
		base.Dispose(disposing);
	}
	
	/// <summary>
	/// Both combos use DropDownList, so only listed items can be chosen. Each SelectedIndexChanged
	/// and Click handler is connected here.
	/// </summary>
	private void InitializeComponent() {
		System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(StockEntryForm));
		this.labelToimipiste = new System.Windows.Forms.Label();
		this.comboToimipiste = new System.Windows.Forms.ComboBox();
		this.labelTuote = new System.Windows.Forms.Label();
		this.comboTuote = new System.Windows.Forms.ComboBox();
		this.textSelite = new System.Windows.Forms.TextBox();
		this.numericMuutos = new System.Windows.Forms.NumericUpDown();
		this.labelVarastossa = new System.Windows.Forms.Label();
		this.labelMuutos = new System.Windows.Forms.Label();
		this.buttonTallenna = new System.Windows.Forms.Button();
		this.buttonSulje = new System.Windows.Forms.Button();
		this.textVarastossa = new System.Windows.Forms.TextBox();
		this.labelHinta = new System.Windows.Forms.Label();
		this.textHinta = new System.Windows.Forms.TextBox();
		this.labelSelite = new System.Windows.Forms.Label();
		this.groupMuutos = new System.Windows.Forms.GroupBox();
		this.pictureBox1 = new System.Windows.Forms.PictureBox();
		((System.ComponentModel.ISupportInitialize)(this.numericMuutos)).BeginInit();
		this.groupMuutos.SuspendLayout();
		((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
		this.SuspendLayout();
		// 
		// labelToimipiste
		// 
		this.labelToimipiste.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.labelToimipiste.Location = new System.Drawing.Point(13, 36);
		this.labelToimipiste.Name = "labelToimipiste";
		this.labelToimipiste.Size = new System.Drawing.Size(79, 23);
		this.labelToimipiste.TabIndex = 0;
		this.labelToimipiste.Text = "toimipiste";
		// 
		// comboToimipiste
		// 
		this.comboToimipiste.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		this.comboToimipiste.FormattingEnabled = true;
		this.comboToimipiste.Location = new System.Drawing.Point(98, 33);
		this.comboToimipiste.Name = "comboToimipiste";
		this.comboToimipiste.Size = new System.Drawing.Size(178, 21);
		this.comboToimipiste.TabIndex = 1;
		this.comboToimipiste.SelectedIndexChanged += new System.EventHandler(this.ComboToimipisteIndeksiMuuttunut);
		// 
		// labelTuote
		// 
		this.labelTuote.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.labelTuote.Location = new System.Drawing.Point(13, 63);
		this.labelTuote.Name = "labelTuote";
		this.labelTuote.Size = new System.Drawing.Size(79, 23);
		this.labelTuote.TabIndex = 2;
		this.labelTuote.Text = "tuote";
		// 
		// comboTuote
		// 
		this.comboTuote.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		this.comboTuote.FormattingEnabled = true;
		this.comboTuote.Location = new System.Drawing.Point(98, 60);
		this.comboTuote.Name = "comboTuote";
		this.comboTuote.Size = new System.Drawing.Size(178, 21);
		this.comboTuote.TabIndex = 2;
		this.comboTuote.SelectedIndexChanged += new System.EventHandler(this.ComboTuoteIndeksiMuuttunut);
		// 
		// textSelite
		// 
		this.textSelite.Location = new System.Drawing.Point(135, 74);
		this.textSelite.Multiline = true;
		this.textSelite.Name = "textSelite";
		this.textSelite.Size = new System.Drawing.Size(122, 91);
		this.textSelite.TabIndex = 5;
		// 
		// numericMuutos
		// 
		this.numericMuutos.Location = new System.Drawing.Point(135, 19);
		this.numericMuutos.Maximum = new decimal(new int[] {
			1000000,
			0,
			0,
			0});
		this.numericMuutos.Name = "numericMuutos";
		this.numericMuutos.Size = new System.Drawing.Size(122, 20);
		this.numericMuutos.TabIndex = 3;
		// 
		// labelVarastossa
		// 
		this.labelVarastossa.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.labelVarastossa.Location = new System.Drawing.Point(13, 90);
		this.labelVarastossa.Name = "labelVarastossa";
		this.labelVarastossa.Size = new System.Drawing.Size(80, 23);
		this.labelVarastossa.TabIndex = 6;
		this.labelVarastossa.Text = "varastossa";
		// 
		// labelMuutos
		// 
		this.labelMuutos.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.labelMuutos.Location = new System.Drawing.Point(14, 21);
		this.labelMuutos.Name = "labelMuutos";
		this.labelMuutos.Size = new System.Drawing.Size(115, 23);
		this.labelMuutos.TabIndex = 7;
		this.labelMuutos.Text = "muutos";
		// 
		// buttonTallenna
		// 
		this.buttonTallenna.BackColor = System.Drawing.Color.Lime;
		this.buttonTallenna.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.buttonTallenna.Location = new System.Drawing.Point(12, 324);
		this.buttonTallenna.Name = "buttonTallenna";
		this.buttonTallenna.Size = new System.Drawing.Size(100, 30);
		this.buttonTallenna.TabIndex = 6;
		this.buttonTallenna.Text = "tallenna";
		this.buttonTallenna.UseVisualStyleBackColor = false;
		this.buttonTallenna.Click += new System.EventHandler(this.ButtonTallennaPainettu);
		// 
		// buttonSulje
		// 
		this.buttonSulje.BackColor = System.Drawing.Color.RoyalBlue;
		this.buttonSulje.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.buttonSulje.Location = new System.Drawing.Point(175, 324);
		this.buttonSulje.Name = "buttonSulje";
		this.buttonSulje.Size = new System.Drawing.Size(100, 30);
		this.buttonSulje.TabIndex = 7;
		this.buttonSulje.Text = "sulje";
		this.buttonSulje.UseVisualStyleBackColor = false;
		this.buttonSulje.Click += new System.EventHandler(this.ButtonSuljePainettu);
		// 
		// textVarastossa
		// 
		this.textVarastossa.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.textVarastossa.Location = new System.Drawing.Point(98, 87);
		this.textVarastossa.Name = "textVarastossa";
		this.textVarastossa.ReadOnly = true;
		this.textVarastossa.Size = new System.Drawing.Size(177, 20);
		this.textVarastossa.TabIndex = 50;
		this.textVarastossa.TabStop = false;
		// 
		// labelHinta
		// 
		this.labelHinta.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.labelHinta.Location = new System.Drawing.Point(14, 34);
		this.labelHinta.Name = "labelHinta";
		this.labelHinta.Size = new System.Drawing.Size(115, 40);
		this.labelHinta.TabIndex = 11;
		this.labelHinta.Text = "hinta";
		this.labelHinta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
		// 
		// textHinta
		// 
		this.textHinta.Location = new System.Drawing.Point(135, 45);
		this.textHinta.Name = "textHinta";
		this.textHinta.Size = new System.Drawing.Size(122, 20);
		this.textHinta.TabIndex = 4;
		this.textHinta.Text = "0";
		// 
		// labelSelite
		// 
		this.labelSelite.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.labelSelite.Location = new System.Drawing.Point(14, 77);
		this.labelSelite.Name = "labelSelite";
		this.labelSelite.Size = new System.Drawing.Size(115, 23);
		this.labelSelite.TabIndex = 13;
		this.labelSelite.Text = "selite";
		// 
		// groupMuutos
		// 
		this.groupMuutos.BackColor = System.Drawing.Color.Lavender;
		this.groupMuutos.Controls.Add(this.textSelite);
		this.groupMuutos.Controls.Add(this.labelHinta);
		this.groupMuutos.Controls.Add(this.textHinta);
		this.groupMuutos.Controls.Add(this.labelSelite);
		this.groupMuutos.Controls.Add(this.labelMuutos);
		this.groupMuutos.Controls.Add(this.numericMuutos);
		this.groupMuutos.Location = new System.Drawing.Point(13, 134);
		this.groupMuutos.Name = "groupMuutos";
		this.groupMuutos.Size = new System.Drawing.Size(263, 184);
		this.groupMuutos.TabIndex = 3;
		this.groupMuutos.TabStop = false;
		this.groupMuutos.Text = "muutos";
		// 
		// pictureBox1
		// 
		this.pictureBox1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
		this.pictureBox1.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox1.Image")));
		this.pictureBox1.InitialImage = ((System.Drawing.Image)(resources.GetObject("pictureBox1.InitialImage")));
		this.pictureBox1.Location = new System.Drawing.Point(256, 7);
		this.pictureBox1.Name = "pictureBox1";
		this.pictureBox1.Size = new System.Drawing.Size(20, 20);
		this.pictureBox1.TabIndex = 106;
		this.pictureBox1.TabStop = false;
		this.pictureBox1.Click += new System.EventHandler(this.PictureBox1Click);
		// 
		// StockEntryForm
		// 
		this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
		this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
		this.ClientSize = new System.Drawing.Size(287, 367);
		this.Controls.Add(this.pictureBox1);
		this.Controls.Add(this.groupMuutos);
		this.Controls.Add(this.textVarastossa);
		this.Controls.Add(this.buttonSulje);
		this.Controls.Add(this.buttonTallenna);
		this.Controls.Add(this.labelVarastossa);
		this.Controls.Add(this.comboTuote);
		this.Controls.Add(this.labelTuote);
		this.Controls.Add(this.comboToimipiste);
		this.Controls.Add(this.labelToimipiste);
		this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
		this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
		this.MaximizeBox = false;
		this.MinimizeBox = false;
		this.Name = "Varastonhallintalomake";
		this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
		this.Text = "Varastonhallintalomake";
		((System.ComponentModel.ISupportInitialize)(this.numericMuutos)).EndInit();
		this.groupMuutos.ResumeLayout(false);
		this.groupMuutos.PerformLayout();
		((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
		this.ResumeLayout(false);
		this.PerformLayout();
	}
}
