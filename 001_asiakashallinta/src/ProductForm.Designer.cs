using System;
using System.Drawing;
using System.Windows.Forms;
using asiakashallinta;

public partial class ProductForm: BrivavikForm
{
	private System.ComponentModel.IContainer components;

	protected override void Dispose(bool disposing)
	{
		if (disposing && components != null) {
			components.Dispose();
		}
		base.Dispose(disposing);
	}

	void InitializeComponent()
	{
		System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ProductForm));
		this.labelTuote = new System.Windows.Forms.Label();
		this.labelNimi = new System.Windows.Forms.Label();
		this.textNimi = new System.Windows.Forms.TextBox();
		this.labelHinta = new System.Windows.Forms.Label();
		this.textHinta = new System.Windows.Forms.TextBox();
		this.comboTuote = new System.Windows.Forms.ComboBox();
		this.labelLisatiedot = new System.Windows.Forms.Label();
		this.textLisatiedot = new System.Windows.Forms.TextBox();
		this.buttonPoista = new System.Windows.Forms.Button();
		this.buttonTallenna = new System.Windows.Forms.Button();
		this.buttonLisaa = new System.Windows.Forms.Button();
		this.buttonEdellinen = new System.Windows.Forms.Button();
		this.buttonSeuraava = new System.Windows.Forms.Button();
		this.buttonSulje = new System.Windows.Forms.Button();
		this.groupTiedot = new System.Windows.Forms.GroupBox();
		this.textVerotonHinta = new System.Windows.Forms.TextBox();
		this.label_veroton_hinta = new System.Windows.Forms.Label();
		this.radio_aineellinen_2 = new System.Windows.Forms.RadioButton();
		this.radio_aineellinen_1 = new System.Windows.Forms.RadioButton();
		this.radio_aineellinen_0 = new System.Windows.Forms.RadioButton();
		this.numericAlv = new System.Windows.Forms.NumericUpDown();
		this.labelAlv = new System.Windows.Forms.Label();
		this.pictureBox1 = new System.Windows.Forms.PictureBox();
		this.groupTiedot.SuspendLayout();
		((System.ComponentModel.ISupportInitialize)(this.numericAlv)).BeginInit();
		((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
		this.SuspendLayout();
		// 
		// labelTuote
		// 
		this.labelTuote.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.labelTuote.Location = new System.Drawing.Point(12, 47);
		this.labelTuote.Name = "labelTuote";
		this.labelTuote.Size = new System.Drawing.Size(100, 23);
		this.labelTuote.TabIndex = 0;
		this.labelTuote.Text = "tuote";
		// 
		// labelNimi
		// 
		this.labelNimi.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.labelNimi.Location = new System.Drawing.Point(6, 22);
		this.labelNimi.Name = "labelNimi";
		this.labelNimi.Size = new System.Drawing.Size(100, 23);
		this.labelNimi.TabIndex = 1;
		this.labelNimi.Text = "nimi";
		// 
		// textNimi
		// 
		this.textNimi.Location = new System.Drawing.Point(124, 19);
		this.textNimi.Name = "textNimi";
		this.textNimi.Size = new System.Drawing.Size(223, 20);
		this.textNimi.TabIndex = 4;
		// 
		// labelHinta
		// 
		this.labelHinta.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.labelHinta.Location = new System.Drawing.Point(6, 48);
		this.labelHinta.Name = "labelHinta";
		this.labelHinta.Size = new System.Drawing.Size(100, 23);
		this.labelHinta.TabIndex = 3;
		this.labelHinta.Text = "hinta";
		// 
		// textHinta
		// 
		this.textHinta.Location = new System.Drawing.Point(124, 45);
		this.textHinta.Name = "textHinta";
		this.textHinta.Size = new System.Drawing.Size(224, 20);
		this.textHinta.TabIndex = 5;
		this.textHinta.TextChanged += new System.EventHandler(this.TextHintaTextChanged);
		// 
		// comboTuote
		// 
		this.comboTuote.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		this.comboTuote.FormattingEnabled = true;
		this.comboTuote.Location = new System.Drawing.Point(12, 12);
		this.comboTuote.Name = "comboTuote";
		this.comboTuote.Size = new System.Drawing.Size(327, 21);
		this.comboTuote.TabIndex = 1;
		this.comboTuote.SelectedIndexChanged += new System.EventHandler(this.ComboTuoteIndeksiVaihdettu);
		// 
		// labelLisatiedot
		// 
		this.labelLisatiedot.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.labelLisatiedot.Location = new System.Drawing.Point(6, 123);
		this.labelLisatiedot.Name = "labelLisatiedot";
		this.labelLisatiedot.Size = new System.Drawing.Size(100, 23);
		this.labelLisatiedot.TabIndex = 6;
		this.labelLisatiedot.Text = "lisatiedot";
		// 
		// textLisatiedot
		// 
		this.textLisatiedot.Location = new System.Drawing.Point(124, 120);
		this.textLisatiedot.Multiline = true;
		this.textLisatiedot.Name = "textLisatiedot";
		this.textLisatiedot.Size = new System.Drawing.Size(223, 74);
		this.textLisatiedot.TabIndex = 6;
		// 
		// buttonPoista
		// 
		this.buttonPoista.BackColor = System.Drawing.Color.Red;
		this.buttonPoista.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.buttonPoista.Location = new System.Drawing.Point(12, 409);
		this.buttonPoista.Name = "buttonPoista";
		this.buttonPoista.Size = new System.Drawing.Size(100, 30);
		this.buttonPoista.TabIndex = 7;
		this.buttonPoista.Text = "poista";
		this.buttonPoista.UseVisualStyleBackColor = false;
		this.buttonPoista.Click += new System.EventHandler(this.ButtonPoistaPainettu);
		// 
		// buttonTallenna
		// 
		this.buttonTallenna.BackColor = System.Drawing.Color.Lime;
		this.buttonTallenna.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.buttonTallenna.Location = new System.Drawing.Point(265, 409);
		this.buttonTallenna.Name = "buttonTallenna";
		this.buttonTallenna.Size = new System.Drawing.Size(100, 30);
		this.buttonTallenna.TabIndex = 8;
		this.buttonTallenna.Text = "tallenna";
		this.buttonTallenna.UseVisualStyleBackColor = false;
		this.buttonTallenna.Click += new System.EventHandler(this.ButtonTallennaPainettu);
		// 
		// buttonLisaa
		// 
		this.buttonLisaa.BackColor = System.Drawing.Color.Yellow;
		this.buttonLisaa.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.buttonLisaa.Location = new System.Drawing.Point(12, 445);
		this.buttonLisaa.Name = "buttonLisaa";
		this.buttonLisaa.Size = new System.Drawing.Size(100, 30);
		this.buttonLisaa.TabIndex = 9;
		this.buttonLisaa.Text = "lisaa";
		this.buttonLisaa.UseVisualStyleBackColor = false;
		this.buttonLisaa.Click += new System.EventHandler(this.ButtonLisaaPainettu);
		// 
		// buttonEdellinen
		// 
		this.buttonEdellinen.BackColor = System.Drawing.Color.DeepSkyBlue;
		this.buttonEdellinen.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.buttonEdellinen.Location = new System.Drawing.Point(158, 38);
		this.buttonEdellinen.Name = "buttonEdellinen";
		this.buttonEdellinen.Size = new System.Drawing.Size(100, 30);
		this.buttonEdellinen.TabIndex = 2;
		this.buttonEdellinen.Text = "edellinen";
		this.buttonEdellinen.UseVisualStyleBackColor = false;
		this.buttonEdellinen.Click += new System.EventHandler(this.ButtonEdellinenPainettu);
		// 
		// buttonSeuraava
		// 
		this.buttonSeuraava.BackColor = System.Drawing.Color.DeepSkyBlue;
		this.buttonSeuraava.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.buttonSeuraava.Location = new System.Drawing.Point(265, 38);
		this.buttonSeuraava.Name = "buttonSeuraava";
		this.buttonSeuraava.Size = new System.Drawing.Size(100, 30);
		this.buttonSeuraava.TabIndex = 3;
		this.buttonSeuraava.Text = "seuraava";
		this.buttonSeuraava.UseVisualStyleBackColor = false;
		this.buttonSeuraava.Click += new System.EventHandler(this.ButtonSeuraavaPainettu);
		// 
		// buttonSulje
		// 
		this.buttonSulje.BackColor = System.Drawing.Color.RoyalBlue;
		this.buttonSulje.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.buttonSulje.Location = new System.Drawing.Point(265, 445);
		this.buttonSulje.Name = "buttonSulje";
		this.buttonSulje.Size = new System.Drawing.Size(100, 30);
		this.buttonSulje.TabIndex = 10;
		this.buttonSulje.Text = "sulje";
		this.buttonSulje.UseVisualStyleBackColor = false;
		this.buttonSulje.Click += new System.EventHandler(this.ButtonSuljePainettu);
		// 
		// groupTiedot
		// 
		this.groupTiedot.BackColor = System.Drawing.Color.Lavender;
		this.groupTiedot.Controls.Add(this.textVerotonHinta);
		this.groupTiedot.Controls.Add(this.label_veroton_hinta);
		this.groupTiedot.Controls.Add(this.radio_aineellinen_2);
		this.groupTiedot.Controls.Add(this.radio_aineellinen_1);
		this.groupTiedot.Controls.Add(this.radio_aineellinen_0);
		this.groupTiedot.Controls.Add(this.numericAlv);
		this.groupTiedot.Controls.Add(this.labelAlv);
		this.groupTiedot.Controls.Add(this.textNimi);
		this.groupTiedot.Controls.Add(this.labelNimi);
		this.groupTiedot.Controls.Add(this.labelHinta);
		this.groupTiedot.Controls.Add(this.labelLisatiedot);
		this.groupTiedot.Controls.Add(this.textHinta);
		this.groupTiedot.Controls.Add(this.textLisatiedot);
		this.groupTiedot.Location = new System.Drawing.Point(12, 91);
		this.groupTiedot.Name = "groupTiedot";
		this.groupTiedot.Size = new System.Drawing.Size(353, 298);
		this.groupTiedot.TabIndex = 4;
		this.groupTiedot.TabStop = false;
		this.groupTiedot.Text = "tiedot";
		// 
		// textVerotonHinta
		// 
		this.textVerotonHinta.Location = new System.Drawing.Point(124, 68);
		this.textVerotonHinta.Name = "textVerotonHinta";
		this.textVerotonHinta.Size = new System.Drawing.Size(223, 20);
		this.textVerotonHinta.TabIndex = 14;
		this.textVerotonHinta.TextChanged += new System.EventHandler(this.TextVerotonHintaTextChanged);
		// 
		// label_veroton_hinta
		// 
		this.label_veroton_hinta.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.label_veroton_hinta.Location = new System.Drawing.Point(6, 71);
		this.label_veroton_hinta.Name = "label_veroton_hinta";
		this.label_veroton_hinta.Size = new System.Drawing.Size(100, 23);
		this.label_veroton_hinta.TabIndex = 13;
		this.label_veroton_hinta.Text = "veroton";
		// 
		// radio_aineellinen_2
		// 
		this.radio_aineellinen_2.Location = new System.Drawing.Point(124, 272);
		this.radio_aineellinen_2.Name = "radio_aineellinen_2";
		this.radio_aineellinen_2.Size = new System.Drawing.Size(223, 20);
		this.radio_aineellinen_2.TabIndex = 12;
		this.radio_aineellinen_2.Text = "Aineellinen 2";
		this.radio_aineellinen_2.UseVisualStyleBackColor = true;
		// 
		// radio_aineellinen_1
		// 
		this.radio_aineellinen_1.Checked = true;
		this.radio_aineellinen_1.Location = new System.Drawing.Point(124, 249);
		this.radio_aineellinen_1.Name = "radio_aineellinen_1";
		this.radio_aineellinen_1.Size = new System.Drawing.Size(223, 20);
		this.radio_aineellinen_1.TabIndex = 11;
		this.radio_aineellinen_1.TabStop = true;
		this.radio_aineellinen_1.Text = "Aineellinen 1";
		this.radio_aineellinen_1.UseVisualStyleBackColor = true;
		// 
		// radio_aineellinen_0
		// 
		this.radio_aineellinen_0.Location = new System.Drawing.Point(124, 208);
		this.radio_aineellinen_0.Name = "radio_aineellinen_0";
		this.radio_aineellinen_0.Size = new System.Drawing.Size(223, 35);
		this.radio_aineellinen_0.TabIndex = 10;
		this.radio_aineellinen_0.Text = "Aineellinen 0";
		this.radio_aineellinen_0.UseVisualStyleBackColor = true;
		// 
		// numericAlv
		// 
		this.numericAlv.Location = new System.Drawing.Point(124, 94);
		this.numericAlv.Maximum = new decimal(new int[] {
            99,
            0,
            0,
            0});
		this.numericAlv.Name = "numericAlv";
		this.numericAlv.Size = new System.Drawing.Size(223, 20);
		this.numericAlv.TabIndex = 9;
		// 
		// labelAlv
		// 
		this.labelAlv.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.labelAlv.Location = new System.Drawing.Point(6, 97);
		this.labelAlv.Name = "labelAlv";
		this.labelAlv.Size = new System.Drawing.Size(100, 23);
		this.labelAlv.TabIndex = 8;
		this.labelAlv.Text = "alv";
		// 
		// pictureBox1
		// 
		this.pictureBox1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
		this.pictureBox1.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox1.Image")));
		this.pictureBox1.InitialImage = ((System.Drawing.Image)(resources.GetObject("pictureBox1.InitialImage")));
		this.pictureBox1.Location = new System.Drawing.Point(345, 13);
		this.pictureBox1.Name = "pictureBox1";
		this.pictureBox1.Size = new System.Drawing.Size(20, 20);
		this.pictureBox1.TabIndex = 104;
		this.pictureBox1.TabStop = false;
		this.pictureBox1.Click += new System.EventHandler(this.PictureBox1Click);
		// 
		// Tuotteidenhallintalomake
		// 
		this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
		this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
		this.ClientSize = new System.Drawing.Size(377, 487);
		this.Controls.Add(this.pictureBox1);
		this.Controls.Add(this.groupTiedot);
		this.Controls.Add(this.buttonSulje);
		this.Controls.Add(this.buttonSeuraava);
		this.Controls.Add(this.buttonEdellinen);
		this.Controls.Add(this.buttonLisaa);
		this.Controls.Add(this.buttonTallenna);
		this.Controls.Add(this.buttonPoista);
		this.Controls.Add(this.comboTuote);
		this.Controls.Add(this.labelTuote);
		this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
		this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
		this.MaximizeBox = false;
		this.MinimizeBox = false;
		this.Name = "Tuotteidenhallintalomake";
		this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
		this.Text = "Tuotteidenhallintalomake";
		this.groupTiedot.ResumeLayout(false);
		this.groupTiedot.PerformLayout();
		((System.ComponentModel.ISupportInitialize)(this.numericAlv)).EndInit();
		((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
		this.ResumeLayout(false);
	}
}
