partial class VisitForm
{
	/// <summary>
	/// Designer variable used to keep track of non-visual components.
	/// </summary>
	private System.ComponentModel.IContainer components = null;

	/// <summary>
	/// Disposes resources used by the form.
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
	/// </summary>
	private void InitializeComponent()
	{
		System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(VisitForm));
		this.label_asiakas = new System.Windows.Forms.Label();
		this.text_asiakas = new System.Windows.Forms.TextBox();
		this.button_valitse_asiakas = new System.Windows.Forms.Button();
		this.label_tyontekija = new System.Windows.Forms.Label();
		this.combo_tyontekija = new System.Windows.Forms.ComboBox();
		this.label_toimipiste = new System.Windows.Forms.Label();
		this.combo_toimipiste = new System.Windows.Forms.ComboBox();
		this.label_palvelu = new System.Windows.Forms.Label();
		this.combo_palvelu = new System.Windows.Forms.ComboBox();
		this.label_paivamaara = new System.Windows.Forms.Label();
		this.date_paivamaara = new System.Windows.Forms.DateTimePicker();
		this.label_hinta = new System.Windows.Forms.Label();
		this.text_hinta = new System.Windows.Forms.TextBox();
		this.label_teksti1 = new System.Windows.Forms.Label();
		this.text_teksti1 = new System.Windows.Forms.TextBox();
		this.label_teksti2 = new System.Windows.Forms.Label();
		this.text_teksti2 = new System.Windows.Forms.TextBox();
		this.label_toimenpiteet = new System.Windows.Forms.Label();
		this.checkedList_toimenpiteet = new System.Windows.Forms.CheckedListBox();
		this.button_myy_tuotteita = new System.Windows.Forms.Button();
		this.button_poista = new System.Windows.Forms.Button();
		this.button_tallenna = new System.Windows.Forms.Button();
		this.button_sulje = new System.Windows.Forms.Button();
		this.SuspendLayout();
		// 
		// label_asiakas
		// 
		this.label_asiakas.Location = new System.Drawing.Point(12, 15);
		this.label_asiakas.Name = "label_asiakas";
		this.label_asiakas.Size = new System.Drawing.Size(110, 20);
		this.label_asiakas.Text = "label_asiakas";
		// 
		// text_asiakas
		// 
		this.text_asiakas.ReadOnly = true;
		this.text_asiakas.Location = new System.Drawing.Point(130, 12);
		this.text_asiakas.Name = "text_asiakas";
		this.text_asiakas.Size = new System.Drawing.Size(250, 20);
		this.text_asiakas.TabIndex = 0;
		// 
		// button_valitse_asiakas
		// 
		this.button_valitse_asiakas.Location = new System.Drawing.Point(386, 10);
		this.button_valitse_asiakas.Name = "button_valitse_asiakas";
		this.button_valitse_asiakas.Size = new System.Drawing.Size(110, 24);
		this.button_valitse_asiakas.TabIndex = 1;
		this.button_valitse_asiakas.Text = "button_valitse_asiakas";
		this.button_valitse_asiakas.Click += new System.EventHandler(this.Button_valitse_asiakasClick);
		// 
		// label_tyontekija
		// 
		this.label_tyontekija.Location = new System.Drawing.Point(12, 45);
		this.label_tyontekija.Name = "label_tyontekija";
		this.label_tyontekija.Size = new System.Drawing.Size(110, 20);
		this.label_tyontekija.Text = "label_tyontekija";
		// 
		// combo_tyontekija
		// 
		this.combo_tyontekija.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		this.combo_tyontekija.Location = new System.Drawing.Point(130, 42);
		this.combo_tyontekija.Name = "combo_tyontekija";
		this.combo_tyontekija.Size = new System.Drawing.Size(250, 21);
		this.combo_tyontekija.TabIndex = 2;
		// 
		// label_toimipiste
		// 
		this.label_toimipiste.Location = new System.Drawing.Point(12, 75);
		this.label_toimipiste.Name = "label_toimipiste";
		this.label_toimipiste.Size = new System.Drawing.Size(110, 20);
		this.label_toimipiste.Text = "label_toimipiste";
		// 
		// combo_toimipiste
		// 
		this.combo_toimipiste.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		this.combo_toimipiste.Location = new System.Drawing.Point(130, 72);
		this.combo_toimipiste.Name = "combo_toimipiste";
		this.combo_toimipiste.Size = new System.Drawing.Size(250, 21);
		this.combo_toimipiste.TabIndex = 3;
		// 
		// label_palvelu
		// 
		this.label_palvelu.Location = new System.Drawing.Point(12, 105);
		this.label_palvelu.Name = "label_palvelu";
		this.label_palvelu.Size = new System.Drawing.Size(110, 20);
		this.label_palvelu.Text = "label_palvelu";
		// 
		// combo_palvelu
		// 
		this.combo_palvelu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		this.combo_palvelu.Location = new System.Drawing.Point(130, 102);
		this.combo_palvelu.Name = "combo_palvelu";
		this.combo_palvelu.Size = new System.Drawing.Size(250, 21);
		this.combo_palvelu.TabIndex = 4;
		this.combo_palvelu.SelectedIndexChanged += new System.EventHandler(this.Combo_palveluSelectedIndexChanged);
		// 
		// label_paivamaara
		// 
		this.label_paivamaara.Location = new System.Drawing.Point(12, 135);
		this.label_paivamaara.Name = "label_paivamaara";
		this.label_paivamaara.Size = new System.Drawing.Size(110, 20);
		this.label_paivamaara.Text = "label_paivamaara";
		// 
		// date_paivamaara
		// 
		this.date_paivamaara.CustomFormat = "d.M.yyyy HH:mm";
		this.date_paivamaara.Format = System.Windows.Forms.DateTimePickerFormat.Custom;
		this.date_paivamaara.Location = new System.Drawing.Point(130, 132);
		this.date_paivamaara.Name = "date_paivamaara";
		this.date_paivamaara.Size = new System.Drawing.Size(250, 20);
		this.date_paivamaara.TabIndex = 5;
		// 
		// label_hinta
		// 
		this.label_hinta.Location = new System.Drawing.Point(12, 165);
		this.label_hinta.Name = "label_hinta";
		this.label_hinta.Size = new System.Drawing.Size(110, 20);
		this.label_hinta.Text = "label_hinta";
		// 
		// text_hinta
		// 
		this.text_hinta.Location = new System.Drawing.Point(130, 162);
		this.text_hinta.Name = "text_hinta";
		this.text_hinta.Size = new System.Drawing.Size(100, 20);
		this.text_hinta.TabIndex = 6;
		// 
		// label_teksti1
		// 
		this.label_teksti1.Location = new System.Drawing.Point(12, 195);
		this.label_teksti1.Name = "label_teksti1";
		this.label_teksti1.Size = new System.Drawing.Size(480, 20);
		this.label_teksti1.Text = "label_teksti1";
		// 
		// text_teksti1
		// 
		this.text_teksti1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
		this.text_teksti1.Multiline = true;
		this.text_teksti1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
		this.text_teksti1.Location = new System.Drawing.Point(12, 215);
		this.text_teksti1.Name = "text_teksti1";
		this.text_teksti1.Size = new System.Drawing.Size(736, 80);
		this.text_teksti1.TabIndex = 7;
		// 
		// label_teksti2
		// 
		this.label_teksti2.Location = new System.Drawing.Point(12, 305);
		this.label_teksti2.Name = "label_teksti2";
		this.label_teksti2.Size = new System.Drawing.Size(480, 20);
		this.label_teksti2.Text = "label_teksti2";
		// 
		// text_teksti2
		// 
		this.text_teksti2.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
		this.text_teksti2.Multiline = true;
		this.text_teksti2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
		this.text_teksti2.Location = new System.Drawing.Point(12, 325);
		this.text_teksti2.Name = "text_teksti2";
		this.text_teksti2.Size = new System.Drawing.Size(736, 80);
		this.text_teksti2.TabIndex = 8;
		// 
		// label_toimenpiteet
		// 
		this.label_toimenpiteet.Location = new System.Drawing.Point(512, 15);
		this.label_toimenpiteet.Name = "label_toimenpiteet";
		this.label_toimenpiteet.Size = new System.Drawing.Size(230, 20);
		this.label_toimenpiteet.Text = "label_toimenpiteet";
		// 
		// checkedList_toimenpiteet
		// 
		this.checkedList_toimenpiteet.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
		this.checkedList_toimenpiteet.CheckOnClick = true;
		this.checkedList_toimenpiteet.Location = new System.Drawing.Point(512, 35);
		this.checkedList_toimenpiteet.Name = "checkedList_toimenpiteet";
		this.checkedList_toimenpiteet.Size = new System.Drawing.Size(236, 150);
		this.checkedList_toimenpiteet.TabIndex = 9;
		// 
		// button_myy_tuotteita
		// 
		this.button_myy_tuotteita.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
		this.button_myy_tuotteita.Location = new System.Drawing.Point(12, 420);
		this.button_myy_tuotteita.Name = "button_myy_tuotteita";
		this.button_myy_tuotteita.Size = new System.Drawing.Size(120, 33);
		this.button_myy_tuotteita.TabIndex = 10;
		this.button_myy_tuotteita.Text = "button_myy_tuotteita";
		this.button_myy_tuotteita.Click += new System.EventHandler(this.Button_myy_tuotteitaClick);
		// 
		// button_poista
		// 
		this.button_poista.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
		this.button_poista.Visible = false;
		this.button_poista.Location = new System.Drawing.Point(402, 420);
		this.button_poista.Name = "button_poista";
		this.button_poista.Size = new System.Drawing.Size(107, 33);
		this.button_poista.TabIndex = 11;
		this.button_poista.Text = "button_poista";
		this.button_poista.Click += new System.EventHandler(this.Button_poistaClick);
		// 
		// button_tallenna
		// 
		this.button_tallenna.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
		this.button_tallenna.BackColor = System.Drawing.Color.Lime;
		this.button_tallenna.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_tallenna.UseVisualStyleBackColor = false;
		this.button_tallenna.Location = new System.Drawing.Point(522, 420);
		this.button_tallenna.Name = "button_tallenna";
		this.button_tallenna.Size = new System.Drawing.Size(107, 33);
		this.button_tallenna.TabIndex = 12;
		this.button_tallenna.Text = "button_tallenna";
		this.button_tallenna.Click += new System.EventHandler(this.Button_tallennaClick);
		// 
		// button_sulje
		// 
		this.button_sulje.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
		this.button_sulje.BackColor = System.Drawing.Color.RoyalBlue;
		this.button_sulje.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_sulje.UseVisualStyleBackColor = false;
		this.button_sulje.Location = new System.Drawing.Point(641, 420);
		this.button_sulje.Name = "button_sulje";
		this.button_sulje.Size = new System.Drawing.Size(107, 33);
		this.button_sulje.TabIndex = 13;
		this.button_sulje.Text = "button_sulje";
		this.button_sulje.Click += new System.EventHandler(this.Button_suljeClick);
		// 
		// VisitForm
		// 
		this.ClientSize = new System.Drawing.Size(760, 465);
		this.Controls.Add(this.button_sulje);
		this.Controls.Add(this.button_tallenna);
		this.Controls.Add(this.button_poista);
		this.Controls.Add(this.button_myy_tuotteita);
		this.Controls.Add(this.checkedList_toimenpiteet);
		this.Controls.Add(this.label_toimenpiteet);
		this.Controls.Add(this.text_teksti2);
		this.Controls.Add(this.label_teksti2);
		this.Controls.Add(this.text_teksti1);
		this.Controls.Add(this.label_teksti1);
		this.Controls.Add(this.text_hinta);
		this.Controls.Add(this.label_hinta);
		this.Controls.Add(this.date_paivamaara);
		this.Controls.Add(this.label_paivamaara);
		this.Controls.Add(this.combo_palvelu);
		this.Controls.Add(this.label_palvelu);
		this.Controls.Add(this.combo_toimipiste);
		this.Controls.Add(this.label_toimipiste);
		this.Controls.Add(this.combo_tyontekija);
		this.Controls.Add(this.label_tyontekija);
		this.Controls.Add(this.button_valitse_asiakas);
		this.Controls.Add(this.text_asiakas);
		this.Controls.Add(this.label_asiakas);
		this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
		this.MinimumSize = new System.Drawing.Size(776, 504);
		this.Name = "VisitForm";
		this.Text = "Käynti";
		this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.KayntilomakeFormClosed);
		this.ResumeLayout(false);
		this.PerformLayout();
	}
	private System.Windows.Forms.Label label_asiakas;
	private System.Windows.Forms.TextBox text_asiakas;
	private System.Windows.Forms.Button button_valitse_asiakas;
	private System.Windows.Forms.Label label_tyontekija;
	private System.Windows.Forms.ComboBox combo_tyontekija;
	private System.Windows.Forms.Label label_toimipiste;
	private System.Windows.Forms.ComboBox combo_toimipiste;
	private System.Windows.Forms.Label label_palvelu;
	private System.Windows.Forms.ComboBox combo_palvelu;
	private System.Windows.Forms.Label label_paivamaara;
	private System.Windows.Forms.DateTimePicker date_paivamaara;
	private System.Windows.Forms.Label label_hinta;
	private System.Windows.Forms.TextBox text_hinta;
	private System.Windows.Forms.Label label_teksti1;
	private System.Windows.Forms.TextBox text_teksti1;
	private System.Windows.Forms.Label label_teksti2;
	private System.Windows.Forms.TextBox text_teksti2;
	private System.Windows.Forms.Label label_toimenpiteet;
	private System.Windows.Forms.CheckedListBox checkedList_toimenpiteet;
	private System.Windows.Forms.Button button_myy_tuotteita;
	private System.Windows.Forms.Button button_poista;
	private System.Windows.Forms.Button button_tallenna;
	private System.Windows.Forms.Button button_sulje;
}
