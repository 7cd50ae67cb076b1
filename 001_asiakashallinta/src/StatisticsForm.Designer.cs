using System.Windows.Forms;

partial class StatisticsForm
{
    private System.ComponentModel.IContainer components = null;
    private System.Windows.Forms.GroupBox group_haku;
    private System.Windows.Forms.Label label_alku;
    private System.Windows.Forms.DateTimePicker date_alku;
    private System.Windows.Forms.Label label_loppu;
    private System.Windows.Forms.DateTimePicker date_loppu;
    private System.Windows.Forms.RadioButton radio_paivittain;
    private System.Windows.Forms.RadioButton radio_kuukausittain;
    private System.Windows.Forms.CheckBox check_edistynyt;
    private System.Windows.Forms.Button button_hae;
    private System.Windows.Forms.Label label_tyontekija;
    private System.Windows.Forms.ComboBox combo_tyontekija;
    private System.Windows.Forms.Label label_toimipiste;
    private System.Windows.Forms.ComboBox combo_toimipiste;
    private System.Windows.Forms.Label label_palvelutyyppi;
    private System.Windows.Forms.ComboBox combo_palvelutyyppi;
    private System.Windows.Forms.Label label_palvelu;
    private System.Windows.Forms.ComboBox combo_palvelu;
    private System.Windows.Forms.Label label_tuote;
    private System.Windows.Forms.ComboBox combo_tuote;
    private System.Windows.Forms.Label label_asiakasryhma;
    private System.Windows.Forms.ComboBox combo_asiakasryhma;
    public System.Windows.Forms.DataGridView taulukko;
    private System.Windows.Forms.Label label_tila;
    private System.Windows.Forms.Button button_sulje;
    private System.Windows.Forms.DataGridViewTextBoxColumn column_0;
    private System.Windows.Forms.DataGridViewTextBoxColumn column_1;
    private System.Windows.Forms.DataGridViewTextBoxColumn column_2;
    private System.Windows.Forms.DataGridViewTextBoxColumn column_3;
    private System.Windows.Forms.DataGridViewTextBoxColumn column_4;
    private System.Windows.Forms.DataGridViewTextBoxColumn column_5;
    private System.Windows.Forms.DataGridViewTextBoxColumn column_6;
    private System.Windows.Forms.DataGridViewTextBoxColumn column_7;
    private System.Windows.Forms.DataGridViewTextBoxColumn column_8;
    private System.Windows.Forms.DataGridViewTextBoxColumn column_9;
    private System.Windows.Forms.DataGridViewTextBoxColumn column_10;
    private System.Windows.Forms.DataGridViewTextBoxColumn column_11;

    protected override void Dispose(bool disposing)
    {
        if (disposing && (components != null))
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    private void InitializeComponent()
    {
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(StatisticsForm));
        System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
        this.group_haku = new System.Windows.Forms.GroupBox();
        this.label_alku = new System.Windows.Forms.Label();
        this.date_alku = new System.Windows.Forms.DateTimePicker();
        this.label_loppu = new System.Windows.Forms.Label();
        this.date_loppu = new System.Windows.Forms.DateTimePicker();
        this.radio_paivittain = new System.Windows.Forms.RadioButton();
        this.radio_kuukausittain = new System.Windows.Forms.RadioButton();
        this.check_edistynyt = new System.Windows.Forms.CheckBox();
        this.button_hae = new System.Windows.Forms.Button();
        this.label_tyontekija = new System.Windows.Forms.Label();
        this.combo_tyontekija = new System.Windows.Forms.ComboBox();
        this.label_toimipiste = new System.Windows.Forms.Label();
        this.combo_toimipiste = new System.Windows.Forms.ComboBox();
        this.label_palvelutyyppi = new System.Windows.Forms.Label();
        this.combo_palvelutyyppi = new System.Windows.Forms.ComboBox();
        this.label_palvelu = new System.Windows.Forms.Label();
        this.combo_palvelu = new System.Windows.Forms.ComboBox();
        this.label_tuote = new System.Windows.Forms.Label();
        this.combo_tuote = new System.Windows.Forms.ComboBox();
        this.label_asiakasryhma = new System.Windows.Forms.Label();
        this.combo_asiakasryhma = new System.Windows.Forms.ComboBox();
        this.taulukko = new System.Windows.Forms.DataGridView();
        this.label_tila = new System.Windows.Forms.Label();
        this.button_sulje = new System.Windows.Forms.Button();
        this.column_0 = new System.Windows.Forms.DataGridViewTextBoxColumn();
        this.column_1 = new System.Windows.Forms.DataGridViewTextBoxColumn();
        this.column_2 = new System.Windows.Forms.DataGridViewTextBoxColumn();
        this.column_3 = new System.Windows.Forms.DataGridViewTextBoxColumn();
        this.column_4 = new System.Windows.Forms.DataGridViewTextBoxColumn();
        this.column_5 = new System.Windows.Forms.DataGridViewTextBoxColumn();
        this.column_6 = new System.Windows.Forms.DataGridViewTextBoxColumn();
        this.column_7 = new System.Windows.Forms.DataGridViewTextBoxColumn();
        this.column_8 = new System.Windows.Forms.DataGridViewTextBoxColumn();
        this.column_9 = new System.Windows.Forms.DataGridViewTextBoxColumn();
        this.column_10 = new System.Windows.Forms.DataGridViewTextBoxColumn();
        this.column_11 = new System.Windows.Forms.DataGridViewTextBoxColumn();
        this.group_haku.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)(this.taulukko)).BeginInit();
        this.SuspendLayout();
        // 
        // group_haku
        // 
        this.group_haku.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
        this.group_haku.Controls.Add(this.label_alku);
        this.group_haku.Controls.Add(this.date_alku);
        this.group_haku.Controls.Add(this.label_loppu);
        this.group_haku.Controls.Add(this.date_loppu);
        this.group_haku.Controls.Add(this.radio_paivittain);
        this.group_haku.Controls.Add(this.radio_kuukausittain);
        this.group_haku.Controls.Add(this.check_edistynyt);
        this.group_haku.Controls.Add(this.button_hae);
        this.group_haku.Controls.Add(this.label_tyontekija);
        this.group_haku.Controls.Add(this.combo_tyontekija);
        this.group_haku.Controls.Add(this.label_toimipiste);
        this.group_haku.Controls.Add(this.combo_toimipiste);
        this.group_haku.Controls.Add(this.label_palvelutyyppi);
        this.group_haku.Controls.Add(this.combo_palvelutyyppi);
        this.group_haku.Controls.Add(this.label_palvelu);
        this.group_haku.Controls.Add(this.combo_palvelu);
        this.group_haku.Controls.Add(this.label_tuote);
        this.group_haku.Controls.Add(this.combo_tuote);
        this.group_haku.Controls.Add(this.label_asiakasryhma);
        this.group_haku.Controls.Add(this.combo_asiakasryhma);
        this.group_haku.Location = new System.Drawing.Point(12, 12);
        this.group_haku.Name = "group_haku";
        this.group_haku.Size = new System.Drawing.Size(960, 130);
        this.group_haku.TabIndex = 0;
        // 
        // label_alku
        // 
        this.label_alku.Location = new System.Drawing.Point(10, 22);
        this.label_alku.Name = "label_alku";
        this.label_alku.Size = new System.Drawing.Size(100, 16);
        this.label_alku.TabIndex = 1;
        // 
        // date_alku
        // 
        this.date_alku.Format = System.Windows.Forms.DateTimePickerFormat.Short;
        this.date_alku.Location = new System.Drawing.Point(110, 19);
        this.date_alku.Name = "date_alku";
        this.date_alku.Size = new System.Drawing.Size(110, 20);
        this.date_alku.TabIndex = 2;
        // 
        // label_loppu
        // 
        this.label_loppu.Location = new System.Drawing.Point(10, 48);
        this.label_loppu.Name = "label_loppu";
        this.label_loppu.Size = new System.Drawing.Size(100, 16);
        this.label_loppu.TabIndex = 3;
        // 
        // date_loppu
        // 
        this.date_loppu.Format = System.Windows.Forms.DateTimePickerFormat.Short;
        this.date_loppu.Location = new System.Drawing.Point(110, 45);
        this.date_loppu.Name = "date_loppu";
        this.date_loppu.Size = new System.Drawing.Size(110, 20);
        this.date_loppu.TabIndex = 4;
        // 
        // radio_paivittain
        // 
        this.radio_paivittain.Location = new System.Drawing.Point(240, 19);
        this.radio_paivittain.Name = "radio_paivittain";
        this.radio_paivittain.Size = new System.Drawing.Size(150, 20);
        this.radio_paivittain.TabIndex = 5;
        // 
        // radio_kuukausittain
        // 
        this.radio_kuukausittain.Location = new System.Drawing.Point(240, 45);
        this.radio_kuukausittain.Name = "radio_kuukausittain";
        this.radio_kuukausittain.Size = new System.Drawing.Size(150, 20);
        this.radio_kuukausittain.TabIndex = 6;
        // 
        // check_edistynyt
        // 
        this.check_edistynyt.Location = new System.Drawing.Point(10, 76);
        this.check_edistynyt.Name = "check_edistynyt";
        this.check_edistynyt.Size = new System.Drawing.Size(210, 20);
        this.check_edistynyt.TabIndex = 7;
        this.check_edistynyt.CheckedChanged += new System.EventHandler(this.Check_edistynytCheckedChanged);
        // 
        // button_hae
        // 
        this.button_hae.Location = new System.Drawing.Point(10, 98);
        this.button_hae.Name = "button_hae";
        this.button_hae.Size = new System.Drawing.Size(210, 25);
        this.button_hae.TabIndex = 8;
        this.button_hae.UseVisualStyleBackColor = true;
        this.button_hae.Click += new System.EventHandler(this.Button_haeClick);
        // 
        // label_tyontekija
        // 
        this.label_tyontekija.Location = new System.Drawing.Point(410, 22);
        this.label_tyontekija.Name = "label_tyontekija";
        this.label_tyontekija.Size = new System.Drawing.Size(110, 16);
        this.label_tyontekija.TabIndex = 9;
        // 
        // combo_tyontekija
        // 
        this.combo_tyontekija.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.combo_tyontekija.FormattingEnabled = true;
        this.combo_tyontekija.Location = new System.Drawing.Point(520, 19);
        this.combo_tyontekija.Name = "combo_tyontekija";
        this.combo_tyontekija.Size = new System.Drawing.Size(160, 21);
        this.combo_tyontekija.TabIndex = 10;
        // 
        // label_toimipiste
        // 
        this.label_toimipiste.Location = new System.Drawing.Point(410, 48);
        this.label_toimipiste.Name = "label_toimipiste";
        this.label_toimipiste.Size = new System.Drawing.Size(110, 16);
        this.label_toimipiste.TabIndex = 11;
        // 
        // combo_toimipiste
        // 
        this.combo_toimipiste.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.combo_toimipiste.FormattingEnabled = true;
        this.combo_toimipiste.Location = new System.Drawing.Point(520, 45);
        this.combo_toimipiste.Name = "combo_toimipiste";
        this.combo_toimipiste.Size = new System.Drawing.Size(160, 21);
        this.combo_toimipiste.TabIndex = 12;
        // 
        // label_palvelutyyppi
        // 
        this.label_palvelutyyppi.Location = new System.Drawing.Point(410, 74);
        this.label_palvelutyyppi.Name = "label_palvelutyyppi";
        this.label_palvelutyyppi.Size = new System.Drawing.Size(110, 16);
        this.label_palvelutyyppi.TabIndex = 13;
        // 
        // combo_palvelutyyppi
        // 
        this.combo_palvelutyyppi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.combo_palvelutyyppi.FormattingEnabled = true;
        this.combo_palvelutyyppi.Location = new System.Drawing.Point(520, 71);
        this.combo_palvelutyyppi.Name = "combo_palvelutyyppi";
        this.combo_palvelutyyppi.Size = new System.Drawing.Size(160, 21);
        this.combo_palvelutyyppi.TabIndex = 14;
        // 
        // label_palvelu
        // 
        this.label_palvelu.Location = new System.Drawing.Point(410, 100);
        this.label_palvelu.Name = "label_palvelu";
        this.label_palvelu.Size = new System.Drawing.Size(110, 16);
        this.label_palvelu.TabIndex = 15;
        // 
        // combo_palvelu
        // 
        this.combo_palvelu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.combo_palvelu.FormattingEnabled = true;
        this.combo_palvelu.Location = new System.Drawing.Point(520, 97);
        this.combo_palvelu.Name = "combo_palvelu";
        this.combo_palvelu.Size = new System.Drawing.Size(160, 21);
        this.combo_palvelu.TabIndex = 16;
        // 
        // label_tuote
        // 
        this.label_tuote.Location = new System.Drawing.Point(690, 22);
        this.label_tuote.Name = "label_tuote";
        this.label_tuote.Size = new System.Drawing.Size(100, 16);
        this.label_tuote.TabIndex = 17;
        // 
        // combo_tuote
        // 
        this.combo_tuote.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.combo_tuote.FormattingEnabled = true;
        this.combo_tuote.Location = new System.Drawing.Point(790, 19);
        this.combo_tuote.Name = "combo_tuote";
        this.combo_tuote.Size = new System.Drawing.Size(160, 21);
        this.combo_tuote.TabIndex = 18;
        // 
        // label_asiakasryhma
        // 
        this.label_asiakasryhma.Location = new System.Drawing.Point(690, 48);
        this.label_asiakasryhma.Name = "label_asiakasryhma";
        this.label_asiakasryhma.Size = new System.Drawing.Size(100, 16);
        this.label_asiakasryhma.TabIndex = 19;
        // 
        // combo_asiakasryhma
        // 
        this.combo_asiakasryhma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.combo_asiakasryhma.FormattingEnabled = true;
        this.combo_asiakasryhma.Location = new System.Drawing.Point(790, 45);
        this.combo_asiakasryhma.Name = "combo_asiakasryhma";
        this.combo_asiakasryhma.Size = new System.Drawing.Size(160, 21);
        this.combo_asiakasryhma.TabIndex = 20;
        // 
        // taulukko
        // 
        this.taulukko.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
        this.taulukko.AllowUserToAddRows = false;
        this.taulukko.AllowUserToDeleteRows = false;
        this.taulukko.AllowUserToResizeRows = false;
        this.taulukko.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
        this.taulukko.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
        this.taulukko.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
                    this.column_0,
                    this.column_1,
                    this.column_2,
                    this.column_3,
                    this.column_4,
                    this.column_5,
                    this.column_6,
                    this.column_7,
                    this.column_8,
                    this.column_9,
                    this.column_10,
                    this.column_11});
        this.taulukko.ReadOnly = true;
        this.taulukko.RowHeadersWidth = 20;
        this.taulukko.Location = new System.Drawing.Point(12, 150);
        this.taulukko.Name = "taulukko";
        this.taulukko.Size = new System.Drawing.Size(960, 400);
        this.taulukko.TabIndex = 21;
        // 
        // label_tila
        // 
        this.label_tila.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
        this.label_tila.Visible = false;
        this.label_tila.Location = new System.Drawing.Point(12, 562);
        this.label_tila.Name = "label_tila";
        this.label_tila.Size = new System.Drawing.Size(400, 16);
        this.label_tila.TabIndex = 22;
        // 
        // button_sulje
        // 
        this.button_sulje.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
        this.button_sulje.Location = new System.Drawing.Point(872, 558);
        this.button_sulje.Name = "button_sulje";
        this.button_sulje.Size = new System.Drawing.Size(100, 25);
        this.button_sulje.TabIndex = 23;
        this.button_sulje.UseVisualStyleBackColor = true;
        this.button_sulje.Click += new System.EventHandler(this.Button_suljeClick);
        dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
        // 
        // column_0
        // 
        this.column_0.FillWeight = 150F;
        this.column_0.Name = "column_0";
        this.column_0.ReadOnly = true;
        this.column_0.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
        // 
        // column_1
        // 
        this.column_1.DefaultCellStyle = dataGridViewCellStyle1;
        this.column_1.Name = "column_1";
        this.column_1.ReadOnly = true;
        this.column_1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
        // 
        // column_2
        // 
        this.column_2.DefaultCellStyle = dataGridViewCellStyle1;
        this.column_2.Name = "column_2";
        this.column_2.ReadOnly = true;
        this.column_2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
        // 
        // column_3
        // 
        this.column_3.DefaultCellStyle = dataGridViewCellStyle1;
        this.column_3.Name = "column_3";
        this.column_3.ReadOnly = true;
        this.column_3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
        // 
        // column_4
        // 
        this.column_4.DefaultCellStyle = dataGridViewCellStyle1;
        this.column_4.Name = "column_4";
        this.column_4.ReadOnly = true;
        this.column_4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
        // 
        // column_5
        // 
        this.column_5.DefaultCellStyle = dataGridViewCellStyle1;
        this.column_5.Name = "column_5";
        this.column_5.ReadOnly = true;
        this.column_5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
        // 
        // column_6
        // 
        this.column_6.DefaultCellStyle = dataGridViewCellStyle1;
        this.column_6.Name = "column_6";
        this.column_6.ReadOnly = true;
        this.column_6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
        // 
        // column_7
        // 
        this.column_7.DefaultCellStyle = dataGridViewCellStyle1;
        this.column_7.Name = "column_7";
        this.column_7.ReadOnly = true;
        this.column_7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
        // 
        // column_8
        // 
        this.column_8.DefaultCellStyle = dataGridViewCellStyle1;
        this.column_8.Name = "column_8";
        this.column_8.ReadOnly = true;
        this.column_8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
        // 
        // column_9
        // 
        this.column_9.DefaultCellStyle = dataGridViewCellStyle1;
        this.column_9.Name = "column_9";
        this.column_9.ReadOnly = true;
        this.column_9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
        // 
        // column_10
        // 
        this.column_10.DefaultCellStyle = dataGridViewCellStyle1;
        this.column_10.Name = "column_10";
        this.column_10.ReadOnly = true;
        this.column_10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
        // 
        // column_11
        // 
        this.column_11.DefaultCellStyle = dataGridViewCellStyle1;
        this.column_11.Name = "column_11";
        this.column_11.ReadOnly = true;
        this.column_11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
        // 
        // StatisticsForm
        // 
        this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.ClientSize = new System.Drawing.Size(984, 595);
        this.Controls.Add(this.group_haku);
        this.Controls.Add(this.taulukko);
        this.Controls.Add(this.label_tila);
        this.Controls.Add(this.button_sulje);
        this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
        this.Name = "Tilastolomake";
        this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
        this.Shown += new System.EventHandler(this.StatisticsFormShown);
        this.group_haku.ResumeLayout(false);
        ((System.ComponentModel.ISupportInitialize)(this.taulukko)).EndInit();
        this.ResumeLayout(false);
    }
}
