partial class ReservationForm
{
    /// <summary>
    /// Designer variable used to keep track of non-visual components.
    /// </summary>
    private System.ComponentModel.IContainer components = null;

    /// <summary>
    /// Disposing of resources.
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
        this.groupBox_asiakas = new System.Windows.Forms.GroupBox();
        this.label_etunimi = new System.Windows.Forms.Label();
        this.textBox_etunimi = new System.Windows.Forms.TextBox();
        this.label_sukunimi = new System.Windows.Forms.Label();
        this.textBox_sukunimi = new System.Windows.Forms.TextBox();
        this.label_puhelin = new System.Windows.Forms.Label();
        this.textBox_puhelin = new System.Windows.Forms.TextBox();
        this.button_hae = new System.Windows.Forms.Button();
        this.button_uusi_asiakas = new System.Windows.Forms.Button();
        this.listBox_asiakkaat = new System.Windows.Forms.ListBox();
        this.label_asiakas = new System.Windows.Forms.Label();
        this.label_saapumatta = new System.Windows.Forms.Label();
        this.label_palvelu = new System.Windows.Forms.Label();
        this.comboBox_palvelu = new System.Windows.Forms.ComboBox();
        this.label_tyontekija = new System.Windows.Forms.Label();
        this.comboBox_tyontekija = new System.Windows.Forms.ComboBox();
        this.label_paiva = new System.Windows.Forms.Label();
        this.dateTimePicker_paiva = new System.Windows.Forms.DateTimePicker();
        this.label_alkaa = new System.Windows.Forms.Label();
        this.comboBox_alkaa = new System.Windows.Forms.ComboBox();
        this.label_loppuu = new System.Windows.Forms.Label();
        this.comboBox_loppuu = new System.Windows.Forms.ComboBox();
        this.label_teksti1 = new System.Windows.Forms.Label();
        this.textBox_teksti1 = new System.Windows.Forms.TextBox();
        this.label_teksti2 = new System.Windows.Forms.Label();
        this.textBox_teksti2 = new System.Windows.Forms.TextBox();
        this.checkBox_toistuva = new System.Windows.Forms.CheckBox();
        this.comboBox_jakso = new System.Windows.Forms.ComboBox();
        this.label_vali = new System.Windows.Forms.Label();
        this.numericUpDown_vali = new System.Windows.Forms.NumericUpDown();
        this.label_kerrat = new System.Windows.Forms.Label();
        this.numericUpDown_kerrat = new System.Windows.Forms.NumericUpDown();
        this.button_tallenna = new System.Windows.Forms.Button();
        this.button_poista = new System.Windows.Forms.Button();
        this.button_peruuta = new System.Windows.Forms.Button();
        this.groupBox_asiakas.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_vali)).BeginInit();
        ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_kerrat)).BeginInit();
        this.SuspendLayout();
        // 
        // groupBox_asiakas
        // 
        this.groupBox_asiakas.Controls.Add(this.label_etunimi);
        this.groupBox_asiakas.Controls.Add(this.textBox_etunimi);
        this.groupBox_asiakas.Controls.Add(this.label_sukunimi);
        this.groupBox_asiakas.Controls.Add(this.textBox_sukunimi);
        this.groupBox_asiakas.Controls.Add(this.label_puhelin);
        this.groupBox_asiakas.Controls.Add(this.textBox_puhelin);
        this.groupBox_asiakas.Controls.Add(this.button_hae);
        this.groupBox_asiakas.Controls.Add(this.button_uusi_asiakas);
        this.groupBox_asiakas.Controls.Add(this.listBox_asiakkaat);
        this.groupBox_asiakas.Controls.Add(this.label_asiakas);
        this.groupBox_asiakas.Controls.Add(this.label_saapumatta);
        this.groupBox_asiakas.Location = new System.Drawing.Point(12, 12);
        this.groupBox_asiakas.Name = "groupBox_asiakas";
        this.groupBox_asiakas.Size = new System.Drawing.Size(456, 196);
        this.groupBox_asiakas.TabIndex = 0;
        this.groupBox_asiakas.Text = "groupBox_asiakas";
        // 
        // label_etunimi
        // 
        this.label_etunimi.Location = new System.Drawing.Point(10, 22);
        this.label_etunimi.Name = "label_etunimi";
        this.label_etunimi.Size = new System.Drawing.Size(90, 20);
        this.label_etunimi.TabIndex = 1;
        this.label_etunimi.Text = "label_etunimi";
        // 
        // textBox_etunimi
        // 
        this.textBox_etunimi.Location = new System.Drawing.Point(100, 20);
        this.textBox_etunimi.Name = "textBox_etunimi";
        this.textBox_etunimi.Size = new System.Drawing.Size(150, 20);
        this.textBox_etunimi.TabIndex = 2;
        // 
        // label_sukunimi
        // 
        this.label_sukunimi.Location = new System.Drawing.Point(10, 48);
        this.label_sukunimi.Name = "label_sukunimi";
        this.label_sukunimi.Size = new System.Drawing.Size(90, 20);
        this.label_sukunimi.TabIndex = 3;
        this.label_sukunimi.Text = "label_sukunimi";
        // 
        // textBox_sukunimi
        // 
        this.textBox_sukunimi.Location = new System.Drawing.Point(100, 46);
        this.textBox_sukunimi.Name = "textBox_sukunimi";
        this.textBox_sukunimi.Size = new System.Drawing.Size(150, 20);
        this.textBox_sukunimi.TabIndex = 4;
        // 
        // label_puhelin
        // 
        this.label_puhelin.Location = new System.Drawing.Point(10, 74);
        this.label_puhelin.Name = "label_puhelin";
        this.label_puhelin.Size = new System.Drawing.Size(90, 20);
        this.label_puhelin.TabIndex = 5;
        this.label_puhelin.Text = "label_puhelin";
        // 
        // textBox_puhelin
        // 
        this.textBox_puhelin.Location = new System.Drawing.Point(100, 72);
        this.textBox_puhelin.Name = "textBox_puhelin";
        this.textBox_puhelin.Size = new System.Drawing.Size(150, 20);
        this.textBox_puhelin.TabIndex = 6;
        // 
        // button_hae
        // 
        this.button_hae.Location = new System.Drawing.Point(260, 18);
        this.button_hae.Name = "button_hae";
        this.button_hae.Size = new System.Drawing.Size(90, 23);
        this.button_hae.TabIndex = 7;
        this.button_hae.Text = "button_hae";
        this.button_hae.UseVisualStyleBackColor = true;
        this.button_hae.Click += new System.EventHandler(this.Button_haeClick);
        // 
        // button_uusi_asiakas
        // 
        this.button_uusi_asiakas.Location = new System.Drawing.Point(356, 18);
        this.button_uusi_asiakas.Name = "button_uusi_asiakas";
        this.button_uusi_asiakas.Size = new System.Drawing.Size(90, 23);
        this.button_uusi_asiakas.TabIndex = 8;
        this.button_uusi_asiakas.Text = "button_uusi_asiakas";
        this.button_uusi_asiakas.UseVisualStyleBackColor = true;
        this.button_uusi_asiakas.Click += new System.EventHandler(this.Button_uusi_asiakasClick);
        // 
        // listBox_asiakkaat
        // 
        this.listBox_asiakkaat.Location = new System.Drawing.Point(260, 46);
        this.listBox_asiakkaat.Name = "listBox_asiakkaat";
        this.listBox_asiakkaat.Size = new System.Drawing.Size(186, 95);
        this.listBox_asiakkaat.TabIndex = 9;
        this.listBox_asiakkaat.SelectedIndexChanged += new System.EventHandler(this.ListBox_asiakkaatSelectedIndexChanged);
        // 
        // label_asiakas
        // 
        this.label_asiakas.Location = new System.Drawing.Point(10, 100);
        this.label_asiakas.Name = "label_asiakas";
        this.label_asiakas.Size = new System.Drawing.Size(240, 20);
        this.label_asiakas.TabIndex = 10;
        this.label_asiakas.Text = "label_asiakas";
        // 
        // label_saapumatta
        // 
        this.label_saapumatta.Location = new System.Drawing.Point(10, 124);
        this.label_saapumatta.Name = "label_saapumatta";
        this.label_saapumatta.Size = new System.Drawing.Size(240, 34);
        this.label_saapumatta.TabIndex = 11;
        this.label_saapumatta.Text = "label_saapumatta";
        this.label_saapumatta.ForeColor = System.Drawing.Color.Red;
        // 
        // label_palvelu
        // 
        this.label_palvelu.Location = new System.Drawing.Point(12, 220);
        this.label_palvelu.Name = "label_palvelu";
        this.label_palvelu.Size = new System.Drawing.Size(100, 20);
        this.label_palvelu.TabIndex = 12;
        this.label_palvelu.Text = "label_palvelu";
        // 
        // comboBox_palvelu
        // 
        this.comboBox_palvelu.Location = new System.Drawing.Point(112, 218);
        this.comboBox_palvelu.Name = "comboBox_palvelu";
        this.comboBox_palvelu.Size = new System.Drawing.Size(200, 21);
        this.comboBox_palvelu.TabIndex = 13;
        this.comboBox_palvelu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.comboBox_palvelu.SelectedIndexChanged += new System.EventHandler(this.ComboBox_palveluSelectedIndexChanged);
        // 
        // label_tyontekija
        // 
        this.label_tyontekija.Location = new System.Drawing.Point(12, 247);
        this.label_tyontekija.Name = "label_tyontekija";
        this.label_tyontekija.Size = new System.Drawing.Size(100, 20);
        this.label_tyontekija.TabIndex = 14;
        this.label_tyontekija.Text = "label_tyontekija";
        // 
        // comboBox_tyontekija
        // 
        this.comboBox_tyontekija.Location = new System.Drawing.Point(112, 245);
        this.comboBox_tyontekija.Name = "comboBox_tyontekija";
        this.comboBox_tyontekija.Size = new System.Drawing.Size(200, 21);
        this.comboBox_tyontekija.TabIndex = 15;
        this.comboBox_tyontekija.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        // 
        // label_paiva
        // 
        this.label_paiva.Location = new System.Drawing.Point(12, 274);
        this.label_paiva.Name = "label_paiva";
        this.label_paiva.Size = new System.Drawing.Size(100, 20);
        this.label_paiva.TabIndex = 16;
        this.label_paiva.Text = "label_paiva";
        // 
        // dateTimePicker_paiva
        // 
        this.dateTimePicker_paiva.Location = new System.Drawing.Point(112, 272);
        this.dateTimePicker_paiva.Name = "dateTimePicker_paiva";
        this.dateTimePicker_paiva.Size = new System.Drawing.Size(200, 20);
        this.dateTimePicker_paiva.TabIndex = 17;
        // 
        // label_alkaa
        // 
        this.label_alkaa.Location = new System.Drawing.Point(12, 301);
        this.label_alkaa.Name = "label_alkaa";
        this.label_alkaa.Size = new System.Drawing.Size(100, 20);
        this.label_alkaa.TabIndex = 18;
        this.label_alkaa.Text = "label_alkaa";
        // 
        // comboBox_alkaa
        // 
        this.comboBox_alkaa.Location = new System.Drawing.Point(112, 299);
        this.comboBox_alkaa.Name = "comboBox_alkaa";
        this.comboBox_alkaa.Size = new System.Drawing.Size(80, 21);
        this.comboBox_alkaa.TabIndex = 19;
        // 
        // label_loppuu
        // 
        this.label_loppuu.Location = new System.Drawing.Point(200, 301);
        this.label_loppuu.Name = "label_loppuu";
        this.label_loppuu.Size = new System.Drawing.Size(40, 20);
        this.label_loppuu.TabIndex = 20;
        this.label_loppuu.Text = "label_loppuu";
        // 
        // comboBox_loppuu
        // 
        this.comboBox_loppuu.Location = new System.Drawing.Point(240, 299);
        this.comboBox_loppuu.Name = "comboBox_loppuu";
        this.comboBox_loppuu.Size = new System.Drawing.Size(72, 21);
        this.comboBox_loppuu.TabIndex = 21;
        // 
        // label_teksti1
        // 
        this.label_teksti1.Location = new System.Drawing.Point(12, 328);
        this.label_teksti1.Name = "label_teksti1";
        this.label_teksti1.Size = new System.Drawing.Size(100, 20);
        this.label_teksti1.TabIndex = 22;
        this.label_teksti1.Text = "label_teksti1";
        // 
        // textBox_teksti1
        // 
        this.textBox_teksti1.Location = new System.Drawing.Point(112, 326);
        this.textBox_teksti1.Name = "textBox_teksti1";
        this.textBox_teksti1.Size = new System.Drawing.Size(356, 20);
        this.textBox_teksti1.TabIndex = 23;
        this.textBox_teksti1.MaxLength = 250;
        // 
        // label_teksti2
        // 
        this.label_teksti2.Location = new System.Drawing.Point(12, 355);
        this.label_teksti2.Name = "label_teksti2";
        this.label_teksti2.Size = new System.Drawing.Size(100, 20);
        this.label_teksti2.TabIndex = 24;
        this.label_teksti2.Text = "label_teksti2";
        // 
        // textBox_teksti2
        // 
        this.textBox_teksti2.Location = new System.Drawing.Point(112, 353);
        this.textBox_teksti2.Name = "textBox_teksti2";
        this.textBox_teksti2.Size = new System.Drawing.Size(356, 40);
        this.textBox_teksti2.TabIndex = 25;
        this.textBox_teksti2.MaxLength = 250;
        this.textBox_teksti2.Multiline = true;
        // 
        // checkBox_toistuva
        // 
        this.checkBox_toistuva.Location = new System.Drawing.Point(12, 402);
        this.checkBox_toistuva.Name = "checkBox_toistuva";
        this.checkBox_toistuva.Size = new System.Drawing.Size(100, 20);
        this.checkBox_toistuva.TabIndex = 26;
        this.checkBox_toistuva.Text = "checkBox_toistuva";
        this.checkBox_toistuva.CheckedChanged += new System.EventHandler(this.CheckBox_toistuvaCheckedChanged);
        // 
        // comboBox_jakso
        // 
        this.comboBox_jakso.Location = new System.Drawing.Point(112, 400);
        this.comboBox_jakso.Name = "comboBox_jakso";
        this.comboBox_jakso.Size = new System.Drawing.Size(100, 21);
        this.comboBox_jakso.TabIndex = 27;
        this.comboBox_jakso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.comboBox_jakso.Enabled = false;
        // 
        // label_vali
        // 
        this.label_vali.Location = new System.Drawing.Point(220, 402);
        this.label_vali.Name = "label_vali";
        this.label_vali.Size = new System.Drawing.Size(50, 20);
        this.label_vali.TabIndex = 28;
        this.label_vali.Text = "label_vali";
        // 
        // numericUpDown_vali
        // 
        this.numericUpDown_vali.Location = new System.Drawing.Point(270, 400);
        this.numericUpDown_vali.Name = "numericUpDown_vali";
        this.numericUpDown_vali.Size = new System.Drawing.Size(50, 20);
        this.numericUpDown_vali.TabIndex = 29;
        this.numericUpDown_vali.Enabled = false;
        this.numericUpDown_vali.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
        this.numericUpDown_vali.Value = new decimal(new int[] { 1, 0, 0, 0 });
        // 
        // label_kerrat
        // 
        this.label_kerrat.Location = new System.Drawing.Point(330, 402);
        this.label_kerrat.Name = "label_kerrat";
        this.label_kerrat.Size = new System.Drawing.Size(70, 20);
        this.label_kerrat.TabIndex = 30;
        this.label_kerrat.Text = "label_kerrat";
        // 
        // numericUpDown_kerrat
        // 
        this.numericUpDown_kerrat.Location = new System.Drawing.Point(400, 400);
        this.numericUpDown_kerrat.Name = "numericUpDown_kerrat";
        this.numericUpDown_kerrat.Size = new System.Drawing.Size(50, 20);
        this.numericUpDown_kerrat.TabIndex = 31;
        this.numericUpDown_kerrat.Enabled = false;
        this.numericUpDown_kerrat.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
        this.numericUpDown_kerrat.Maximum = new decimal(new int[] { 104, 0, 0, 0 });
        this.numericUpDown_kerrat.Value = new decimal(new int[] { 2, 0, 0, 0 });
        // 
        // button_tallenna
        // 
        this.button_tallenna.Location = new System.Drawing.Point(12, 440);
        this.button_tallenna.Name = "button_tallenna";
        this.button_tallenna.Size = new System.Drawing.Size(100, 28);
        this.button_tallenna.TabIndex = 32;
        this.button_tallenna.Text = "button_tallenna";
        this.button_tallenna.UseVisualStyleBackColor = true;
        this.button_tallenna.Click += new System.EventHandler(this.Button_tallennaClick);
        // 
        // button_poista
        // 
        this.button_poista.Location = new System.Drawing.Point(118, 440);
        this.button_poista.Name = "button_poista";
        this.button_poista.Size = new System.Drawing.Size(100, 28);
        this.button_poista.TabIndex = 33;
        this.button_poista.Text = "button_poista";
        this.button_poista.UseVisualStyleBackColor = true;
        this.button_poista.Click += new System.EventHandler(this.Button_poistaClick);
        // 
        // button_peruuta
        // 
        this.button_peruuta.Location = new System.Drawing.Point(368, 440);
        this.button_peruuta.Name = "button_peruuta";
        this.button_peruuta.Size = new System.Drawing.Size(100, 28);
        this.button_peruuta.TabIndex = 34;
        this.button_peruuta.Text = "button_peruuta";
        this.button_peruuta.UseVisualStyleBackColor = true;
        this.button_peruuta.Click += new System.EventHandler(this.Button_peruutaClick);
        // 
        // ReservationForm
        // 
        this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.ClientSize = new System.Drawing.Size(480, 480);
        this.Controls.Add(this.button_peruuta);
        this.Controls.Add(this.button_poista);
        this.Controls.Add(this.button_tallenna);
        this.Controls.Add(this.numericUpDown_kerrat);
        this.Controls.Add(this.label_kerrat);
        this.Controls.Add(this.numericUpDown_vali);
        this.Controls.Add(this.label_vali);
        this.Controls.Add(this.comboBox_jakso);
        this.Controls.Add(this.checkBox_toistuva);
        this.Controls.Add(this.textBox_teksti2);
        this.Controls.Add(this.label_teksti2);
        this.Controls.Add(this.textBox_teksti1);
        this.Controls.Add(this.label_teksti1);
        this.Controls.Add(this.comboBox_loppuu);
        this.Controls.Add(this.label_loppuu);
        this.Controls.Add(this.comboBox_alkaa);
        this.Controls.Add(this.label_alkaa);
        this.Controls.Add(this.dateTimePicker_paiva);
        this.Controls.Add(this.label_paiva);
        this.Controls.Add(this.comboBox_tyontekija);
        this.Controls.Add(this.label_tyontekija);
        this.Controls.Add(this.comboBox_palvelu);
        this.Controls.Add(this.label_palvelu);
        this.Controls.Add(this.groupBox_asiakas);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
        this.MaximizeBox = false;
        this.Name = "Varauslomake";
        this.Text = "Varaus";
        this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.ReservationFormFormClosed);
        this.groupBox_asiakas.ResumeLayout(false);
        this.groupBox_asiakas.PerformLayout();
        ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_vali)).EndInit();
        ((System.ComponentModel.ISupportInitialize)(this.numericUpDown_kerrat)).EndInit();
        this.ResumeLayout(false);
        this.PerformLayout();
    }

    private System.Windows.Forms.GroupBox groupBox_asiakas;
    private System.Windows.Forms.Label label_etunimi;
    private System.Windows.Forms.TextBox textBox_etunimi;
    private System.Windows.Forms.Label label_sukunimi;
    private System.Windows.Forms.TextBox textBox_sukunimi;
    private System.Windows.Forms.Label label_puhelin;
    private System.Windows.Forms.TextBox textBox_puhelin;
    private System.Windows.Forms.Button button_hae;
    private System.Windows.Forms.Button button_uusi_asiakas;
    private System.Windows.Forms.ListBox listBox_asiakkaat;
    private System.Windows.Forms.Label label_asiakas;
    private System.Windows.Forms.Label label_saapumatta;
    private System.Windows.Forms.Label label_palvelu;
    private System.Windows.Forms.ComboBox comboBox_palvelu;
    private System.Windows.Forms.Label label_tyontekija;
    private System.Windows.Forms.ComboBox comboBox_tyontekija;
    private System.Windows.Forms.Label label_paiva;
    private System.Windows.Forms.DateTimePicker dateTimePicker_paiva;
    private System.Windows.Forms.Label label_alkaa;
    private System.Windows.Forms.ComboBox comboBox_alkaa;
    private System.Windows.Forms.Label label_loppuu;
    private System.Windows.Forms.ComboBox comboBox_loppuu;
    private System.Windows.Forms.Label label_teksti1;
    private System.Windows.Forms.TextBox textBox_teksti1;
    private System.Windows.Forms.Label label_teksti2;
    private System.Windows.Forms.TextBox textBox_teksti2;
    private System.Windows.Forms.CheckBox checkBox_toistuva;
    private System.Windows.Forms.ComboBox comboBox_jakso;
    private System.Windows.Forms.Label label_vali;
    private System.Windows.Forms.NumericUpDown numericUpDown_vali;
    private System.Windows.Forms.Label label_kerrat;
    private System.Windows.Forms.NumericUpDown numericUpDown_kerrat;
    private System.Windows.Forms.Button button_tallenna;
    private System.Windows.Forms.Button button_poista;
    private System.Windows.Forms.Button button_peruuta;
}
