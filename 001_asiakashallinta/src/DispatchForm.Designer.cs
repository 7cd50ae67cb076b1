partial class DispatchForm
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
		System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DispatchForm));
		this.label_asiakas = new System.Windows.Forms.Label();
		this.text_asiakas = new System.Windows.Forms.TextBox();
		this.label_paivamaara = new System.Windows.Forms.Label();
		this.date_paivamaara = new System.Windows.Forms.DateTimePicker();
		this.label_laakari = new System.Windows.Forms.Label();
		this.combo_laakari = new System.Windows.Forms.ComboBox();
		this.button_uusi_laakari = new System.Windows.Forms.Button();
		this.button_muokkaa_laakari = new System.Windows.Forms.Button();
		this.label_maksaja = new System.Windows.Forms.Label();
		this.text_maksaja = new System.Windows.Forms.TextBox();
		this.button_valitse_maksaja = new System.Windows.Forms.Button();
		this.label_diagnoosit = new System.Windows.Forms.Label();
		this.combo_diagnoosi = new System.Windows.Forms.ComboBox();
		this.button_lisaa_diagnoosi = new System.Windows.Forms.Button();
		this.list_diagnoosit = new System.Windows.Forms.ListBox();
		this.button_poista_diagnoosi = new System.Windows.Forms.Button();
		this.label_toimenpiteet = new System.Windows.Forms.Label();
		this.combo_toimenpide = new System.Windows.Forms.ComboBox();
		this.numeric_kappalemaara = new System.Windows.Forms.NumericUpDown();
		this.button_lisaa_toimenpide = new System.Windows.Forms.Button();
		this.list_toimenpiteet = new System.Windows.Forms.ListBox();
		this.button_poista_toimenpide = new System.Windows.Forms.Button();
		this.label_kaynti_maara = new System.Windows.Forms.Label();
		this.text_kaynti_maara = new System.Windows.Forms.TextBox();
		this.label_omavastuu = new System.Windows.Forms.Label();
		this.text_omavastuu = new System.Windows.Forms.TextBox();
		this.check_maksusitoumus = new System.Windows.Forms.CheckBox();
		this.label_vakuutus_nro = new System.Windows.Forms.Label();
		this.text_vakuutus_nro = new System.Windows.Forms.TextBox();
		this.label_vahinko_nro = new System.Windows.Forms.Label();
		this.text_vahinko_nro = new System.Windows.Forms.TextBox();
		this.label_vahinkopaiva = new System.Windows.Forms.Label();
		this.date_vahinkopaiva = new System.Windows.Forms.DateTimePicker();
		this.label_tavoite = new System.Windows.Forms.Label();
		this.text_tavoite = new System.Windows.Forms.TextBox();
		this.label_vasta_aiheet = new System.Windows.Forms.Label();
		this.text_vasta_aiheet = new System.Windows.Forms.TextBox();
		this.button_poista = new System.Windows.Forms.Button();
		this.button_tallenna = new System.Windows.Forms.Button();
		this.button_sulje = new System.Windows.Forms.Button();
		((System.ComponentModel.ISupportInitialize)(this.numeric_kappalemaara)).BeginInit();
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
		// label_paivamaara
		// 
		this.label_paivamaara.Location = new System.Drawing.Point(400, 15);
		this.label_paivamaara.Name = "label_paivamaara";
		this.label_paivamaara.Size = new System.Drawing.Size(100, 20);
		this.label_paivamaara.Text = "label_paivamaara";
		// 
		// date_paivamaara
		// 
		this.date_paivamaara.Format = System.Windows.Forms.DateTimePickerFormat.Short;
		this.date_paivamaara.Location = new System.Drawing.Point(505, 12);
		this.date_paivamaara.Name = "date_paivamaara";
		this.date_paivamaara.Size = new System.Drawing.Size(120, 20);
		this.date_paivamaara.TabIndex = 1;
		// 
		// label_laakari
		// 
		this.label_laakari.Location = new System.Drawing.Point(12, 45);
		this.label_laakari.Name = "label_laakari";
		this.label_laakari.Size = new System.Drawing.Size(110, 20);
		this.label_laakari.Text = "label_laakari";
		// 
		// combo_laakari
		// 
		this.combo_laakari.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		this.combo_laakari.Location = new System.Drawing.Point(130, 42);
		this.combo_laakari.Name = "combo_laakari";
		this.combo_laakari.Size = new System.Drawing.Size(250, 21);
		this.combo_laakari.TabIndex = 2;
		// 
		// button_uusi_laakari
		// 
		this.button_uusi_laakari.Location = new System.Drawing.Point(386, 41);
		this.button_uusi_laakari.Name = "button_uusi_laakari";
		this.button_uusi_laakari.Size = new System.Drawing.Size(110, 24);
		this.button_uusi_laakari.TabIndex = 3;
		this.button_uusi_laakari.Text = "button_uusi_laakari";
		this.button_uusi_laakari.Click += new System.EventHandler(this.Button_uusi_laakariClick);
		// 
		// button_muokkaa_laakari
		// 
		this.button_muokkaa_laakari.Location = new System.Drawing.Point(502, 41);
		this.button_muokkaa_laakari.Name = "button_muokkaa_laakari";
		this.button_muokkaa_laakari.Size = new System.Drawing.Size(123, 24);
		this.button_muokkaa_laakari.TabIndex = 4;
		this.button_muokkaa_laakari.Text = "button_muokkaa_laakari";
		this.button_muokkaa_laakari.Click += new System.EventHandler(this.Button_muokkaa_laakariClick);
		// 
		// label_maksaja
		// 
		this.label_maksaja.Location = new System.Drawing.Point(12, 75);
		this.label_maksaja.Name = "label_maksaja";
		this.label_maksaja.Size = new System.Drawing.Size(110, 20);
		this.label_maksaja.Text = "label_maksaja";
		// 
		// text_maksaja
		// 
		this.text_maksaja.ReadOnly = true;
		this.text_maksaja.Location = new System.Drawing.Point(130, 72);
		this.text_maksaja.Name = "text_maksaja";
		this.text_maksaja.Size = new System.Drawing.Size(250, 20);
		this.text_maksaja.TabIndex = 5;
		// 
		// button_valitse_maksaja
		// 
		this.button_valitse_maksaja.Location = new System.Drawing.Point(386, 71);
		this.button_valitse_maksaja.Name = "button_valitse_maksaja";
		this.button_valitse_maksaja.Size = new System.Drawing.Size(110, 24);
		this.button_valitse_maksaja.TabIndex = 6;
		this.button_valitse_maksaja.Text = "button_valitse_maksaja";
		this.button_valitse_maksaja.Click += new System.EventHandler(this.Button_valitse_maksajaClick);
		// 
		// label_diagnoosit
		// 
		this.label_diagnoosit.Location = new System.Drawing.Point(12, 105);
		this.label_diagnoosit.Name = "label_diagnoosit";
		this.label_diagnoosit.Size = new System.Drawing.Size(110, 20);
		this.label_diagnoosit.Text = "label_diagnoosit";
		// 
		// combo_diagnoosi
		// 
		this.combo_diagnoosi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		this.combo_diagnoosi.Location = new System.Drawing.Point(130, 102);
		this.combo_diagnoosi.Name = "combo_diagnoosi";
		this.combo_diagnoosi.Size = new System.Drawing.Size(366, 21);
		this.combo_diagnoosi.TabIndex = 7;
		// 
		// button_lisaa_diagnoosi
		// 
		this.button_lisaa_diagnoosi.Location = new System.Drawing.Point(502, 101);
		this.button_lisaa_diagnoosi.Name = "button_lisaa_diagnoosi";
		this.button_lisaa_diagnoosi.Size = new System.Drawing.Size(123, 24);
		this.button_lisaa_diagnoosi.TabIndex = 8;
		this.button_lisaa_diagnoosi.Text = "button_lisaa_diagnoosi";
		this.button_lisaa_diagnoosi.Click += new System.EventHandler(this.Button_lisaa_diagnoosiClick);
		// 
		// list_diagnoosit
		// 
		this.list_diagnoosit.Location = new System.Drawing.Point(130, 130);
		this.list_diagnoosit.Name = "list_diagnoosit";
		this.list_diagnoosit.Size = new System.Drawing.Size(366, 56);
		this.list_diagnoosit.TabIndex = 9;
		// 
		// button_poista_diagnoosi
		// 
		this.button_poista_diagnoosi.Location = new System.Drawing.Point(502, 130);
		this.button_poista_diagnoosi.Name = "button_poista_diagnoosi";
		this.button_poista_diagnoosi.Size = new System.Drawing.Size(123, 24);
		this.button_poista_diagnoosi.TabIndex = 10;
		this.button_poista_diagnoosi.Text = "button_poista_diagnoosi";
		this.button_poista_diagnoosi.Click += new System.EventHandler(this.Button_poista_diagnoosiClick);
		// 
		// label_toimenpiteet
		// 
		this.label_toimenpiteet.Location = new System.Drawing.Point(12, 197);
		this.label_toimenpiteet.Name = "label_toimenpiteet";
		this.label_toimenpiteet.Size = new System.Drawing.Size(110, 20);
		this.label_toimenpiteet.Text = "label_toimenpiteet";
		// 
		// combo_toimenpide
		// 
		this.combo_toimenpide.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
		this.combo_toimenpide.Location = new System.Drawing.Point(130, 194);
		this.combo_toimenpide.Name = "combo_toimenpide";
		this.combo_toimenpide.Size = new System.Drawing.Size(306, 21);
		this.combo_toimenpide.TabIndex = 11;
		// 
		// numeric_kappalemaara
		// 
		this.numeric_kappalemaara.Minimum = new decimal(new int[] {1, 0, 0, 0});
		this.numeric_kappalemaara.Maximum = new decimal(new int[] {99, 0, 0, 0});
		this.numeric_kappalemaara.Value = new decimal(new int[] {1, 0, 0, 0});
		this.numeric_kappalemaara.Location = new System.Drawing.Point(442, 194);
		this.numeric_kappalemaara.Name = "numeric_kappalemaara";
		this.numeric_kappalemaara.Size = new System.Drawing.Size(54, 20);
		this.numeric_kappalemaara.TabIndex = 12;
		// 
		// button_lisaa_toimenpide
		// 
		this.button_lisaa_toimenpide.Location = new System.Drawing.Point(502, 193);
		this.button_lisaa_toimenpide.Name = "button_lisaa_toimenpide";
		this.button_lisaa_toimenpide.Size = new System.Drawing.Size(123, 24);
		this.button_lisaa_toimenpide.TabIndex = 13;
		this.button_lisaa_toimenpide.Text = "button_lisaa_toimenpide";
		this.button_lisaa_toimenpide.Click += new System.EventHandler(this.Button_lisaa_toimenpideClick);
		// 
		// list_toimenpiteet
		// 
		this.list_toimenpiteet.Location = new System.Drawing.Point(130, 222);
		this.list_toimenpiteet.Name = "list_toimenpiteet";
		this.list_toimenpiteet.Size = new System.Drawing.Size(366, 56);
		this.list_toimenpiteet.TabIndex = 14;
		// 
		// button_poista_toimenpide
		// 
		this.button_poista_toimenpide.Location = new System.Drawing.Point(502, 222);
		this.button_poista_toimenpide.Name = "button_poista_toimenpide";
		this.button_poista_toimenpide.Size = new System.Drawing.Size(123, 24);
		this.button_poista_toimenpide.TabIndex = 15;
		this.button_poista_toimenpide.Text = "button_poista_toimenpide";
		this.button_poista_toimenpide.Click += new System.EventHandler(this.Button_poista_toimenpideClick);
		// 
		// label_kaynti_maara
		// 
		this.label_kaynti_maara.Location = new System.Drawing.Point(12, 292);
		this.label_kaynti_maara.Name = "label_kaynti_maara";
		this.label_kaynti_maara.Size = new System.Drawing.Size(110, 20);
		this.label_kaynti_maara.Text = "label_kaynti_maara";
		// 
		// text_kaynti_maara
		// 
		this.text_kaynti_maara.Location = new System.Drawing.Point(130, 289);
		this.text_kaynti_maara.Name = "text_kaynti_maara";
		this.text_kaynti_maara.Size = new System.Drawing.Size(60, 20);
		this.text_kaynti_maara.TabIndex = 16;
		// 
		// label_omavastuu
		// 
		this.label_omavastuu.Location = new System.Drawing.Point(210, 292);
		this.label_omavastuu.Name = "label_omavastuu";
		this.label_omavastuu.Size = new System.Drawing.Size(100, 20);
		this.label_omavastuu.Text = "label_omavastuu";
		// 
		// text_omavastuu
		// 
		this.text_omavastuu.Location = new System.Drawing.Point(315, 289);
		this.text_omavastuu.Name = "text_omavastuu";
		this.text_omavastuu.Size = new System.Drawing.Size(80, 20);
		this.text_omavastuu.TabIndex = 17;
		// 
		// check_maksusitoumus
		// 
		this.check_maksusitoumus.Location = new System.Drawing.Point(415, 289);
		this.check_maksusitoumus.Name = "check_maksusitoumus";
		this.check_maksusitoumus.Size = new System.Drawing.Size(210, 20);
		this.check_maksusitoumus.TabIndex = 18;
		this.check_maksusitoumus.Text = "check_maksusitoumus";
		// 
		// label_vakuutus_nro
		// 
		this.label_vakuutus_nro.Location = new System.Drawing.Point(12, 322);
		this.label_vakuutus_nro.Name = "label_vakuutus_nro";
		this.label_vakuutus_nro.Size = new System.Drawing.Size(110, 20);
		this.label_vakuutus_nro.Text = "label_vakuutus_nro";
		// 
		// text_vakuutus_nro
		// 
		this.text_vakuutus_nro.Location = new System.Drawing.Point(130, 319);
		this.text_vakuutus_nro.Name = "text_vakuutus_nro";
		this.text_vakuutus_nro.Size = new System.Drawing.Size(120, 20);
		this.text_vakuutus_nro.TabIndex = 19;
		// 
		// label_vahinko_nro
		// 
		this.label_vahinko_nro.Location = new System.Drawing.Point(260, 322);
		this.label_vahinko_nro.Name = "label_vahinko_nro";
		this.label_vahinko_nro.Size = new System.Drawing.Size(100, 20);
		this.label_vahinko_nro.Text = "label_vahinko_nro";
		// 
		// text_vahinko_nro
		// 
		this.text_vahinko_nro.Location = new System.Drawing.Point(365, 319);
		this.text_vahinko_nro.Name = "text_vahinko_nro";
		this.text_vahinko_nro.Size = new System.Drawing.Size(120, 20);
		this.text_vahinko_nro.TabIndex = 20;
		// 
		// label_vahinkopaiva
		// 
		this.label_vahinkopaiva.Location = new System.Drawing.Point(12, 352);
		this.label_vahinkopaiva.Name = "label_vahinkopaiva";
		this.label_vahinkopaiva.Size = new System.Drawing.Size(110, 20);
		this.label_vahinkopaiva.Text = "label_vahinkopaiva";
		// 
		// date_vahinkopaiva
		// 
		this.date_vahinkopaiva.Format = System.Windows.Forms.DateTimePickerFormat.Short;
		this.date_vahinkopaiva.Location = new System.Drawing.Point(130, 349);
		this.date_vahinkopaiva.Name = "date_vahinkopaiva";
		this.date_vahinkopaiva.Size = new System.Drawing.Size(120, 20);
		this.date_vahinkopaiva.TabIndex = 21;
		// 
		// label_tavoite
		// 
		this.label_tavoite.Location = new System.Drawing.Point(12, 382);
		this.label_tavoite.Name = "label_tavoite";
		this.label_tavoite.Size = new System.Drawing.Size(300, 20);
		this.label_tavoite.Text = "label_tavoite";
		// 
		// text_tavoite
		// 
		this.text_tavoite.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
		this.text_tavoite.Multiline = true;
		this.text_tavoite.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
		this.text_tavoite.Location = new System.Drawing.Point(12, 402);
		this.text_tavoite.Name = "text_tavoite";
		this.text_tavoite.Size = new System.Drawing.Size(300, 78);
		this.text_tavoite.TabIndex = 22;
		// 
		// label_vasta_aiheet
		// 
		this.label_vasta_aiheet.Location = new System.Drawing.Point(325, 382);
		this.label_vasta_aiheet.Name = "label_vasta_aiheet";
		this.label_vasta_aiheet.Size = new System.Drawing.Size(300, 20);
		this.label_vasta_aiheet.Text = "label_vasta_aiheet";
		// 
		// text_vasta_aiheet
		// 
		this.text_vasta_aiheet.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
		this.text_vasta_aiheet.Multiline = true;
		this.text_vasta_aiheet.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
		this.text_vasta_aiheet.Location = new System.Drawing.Point(325, 402);
		this.text_vasta_aiheet.Name = "text_vasta_aiheet";
		this.text_vasta_aiheet.Size = new System.Drawing.Size(300, 78);
		this.text_vasta_aiheet.TabIndex = 23;
		// 
		// button_poista
		// 
		this.button_poista.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
		this.button_poista.Visible = false;
		this.button_poista.Location = new System.Drawing.Point(280, 490);
		this.button_poista.Name = "button_poista";
		this.button_poista.Size = new System.Drawing.Size(107, 33);
		this.button_poista.TabIndex = 24;
		this.button_poista.Text = "button_poista";
		this.button_poista.Click += new System.EventHandler(this.Button_poistaClick);
		// 
		// button_tallenna
		// 
		this.button_tallenna.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
		this.button_tallenna.BackColor = System.Drawing.Color.Lime;
		this.button_tallenna.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_tallenna.UseVisualStyleBackColor = false;
		this.button_tallenna.Location = new System.Drawing.Point(399, 490);
		this.button_tallenna.Name = "button_tallenna";
		this.button_tallenna.Size = new System.Drawing.Size(107, 33);
		this.button_tallenna.TabIndex = 25;
		this.button_tallenna.Text = "button_tallenna";
		this.button_tallenna.Click += new System.EventHandler(this.Button_tallennaClick);
		// 
		// button_sulje
		// 
		this.button_sulje.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
		this.button_sulje.BackColor = System.Drawing.Color.RoyalBlue;
		this.button_sulje.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_sulje.UseVisualStyleBackColor = false;
		this.button_sulje.Location = new System.Drawing.Point(518, 490);
		this.button_sulje.Name = "button_sulje";
		this.button_sulje.Size = new System.Drawing.Size(107, 33);
		this.button_sulje.TabIndex = 26;
		this.button_sulje.Text = "button_sulje";
		this.button_sulje.Click += new System.EventHandler(this.Button_suljeClick);
		// 
		// DispatchForm
		// 
		this.ClientSize = new System.Drawing.Size(637, 535);
		this.Controls.Add(this.button_sulje);
		this.Controls.Add(this.button_tallenna);
		this.Controls.Add(this.button_poista);
		this.Controls.Add(this.text_vasta_aiheet);
		this.Controls.Add(this.label_vasta_aiheet);
		this.Controls.Add(this.text_tavoite);
		this.Controls.Add(this.label_tavoite);
		this.Controls.Add(this.date_vahinkopaiva);
		this.Controls.Add(this.label_vahinkopaiva);
		this.Controls.Add(this.text_vahinko_nro);
		this.Controls.Add(this.label_vahinko_nro);
		this.Controls.Add(this.text_vakuutus_nro);
		this.Controls.Add(this.label_vakuutus_nro);
		this.Controls.Add(this.check_maksusitoumus);
		this.Controls.Add(this.text_omavastuu);
		this.Controls.Add(this.label_omavastuu);
		this.Controls.Add(this.text_kaynti_maara);
		this.Controls.Add(this.label_kaynti_maara);
		this.Controls.Add(this.button_poista_toimenpide);
		this.Controls.Add(this.list_toimenpiteet);
		this.Controls.Add(this.button_lisaa_toimenpide);
		this.Controls.Add(this.numeric_kappalemaara);
		this.Controls.Add(this.combo_toimenpide);
		this.Controls.Add(this.label_toimenpiteet);
		this.Controls.Add(this.button_poista_diagnoosi);
		this.Controls.Add(this.list_diagnoosit);
		this.Controls.Add(this.button_lisaa_diagnoosi);
		this.Controls.Add(this.combo_diagnoosi);
		this.Controls.Add(this.label_diagnoosit);
		this.Controls.Add(this.button_valitse_maksaja);
		this.Controls.Add(this.text_maksaja);
		this.Controls.Add(this.label_maksaja);
		this.Controls.Add(this.button_muokkaa_laakari);
		this.Controls.Add(this.button_uusi_laakari);
		this.Controls.Add(this.combo_laakari);
		this.Controls.Add(this.label_laakari);
		this.Controls.Add(this.date_paivamaara);
		this.Controls.Add(this.label_paivamaara);
		this.Controls.Add(this.text_asiakas);
		this.Controls.Add(this.label_asiakas);
		this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
		this.MinimumSize = new System.Drawing.Size(653, 574);
		this.Name = "DispatchForm";
		this.Text = "Lähete";
		((System.ComponentModel.ISupportInitialize)(this.numeric_kappalemaara)).EndInit();
		this.ResumeLayout(false);
		this.PerformLayout();
	}
	private System.Windows.Forms.Label label_asiakas;
	private System.Windows.Forms.TextBox text_asiakas;
	private System.Windows.Forms.Label label_paivamaara;
	private System.Windows.Forms.DateTimePicker date_paivamaara;
	private System.Windows.Forms.Label label_laakari;
	private System.Windows.Forms.ComboBox combo_laakari;
	private System.Windows.Forms.Button button_uusi_laakari;
	private System.Windows.Forms.Button button_muokkaa_laakari;
	private System.Windows.Forms.Label label_maksaja;
	private System.Windows.Forms.TextBox text_maksaja;
	private System.Windows.Forms.Button button_valitse_maksaja;
	private System.Windows.Forms.Label label_diagnoosit;
	private System.Windows.Forms.ComboBox combo_diagnoosi;
	private System.Windows.Forms.Button button_lisaa_diagnoosi;
	private System.Windows.Forms.ListBox list_diagnoosit;
	private System.Windows.Forms.Button button_poista_diagnoosi;
	private System.Windows.Forms.Label label_toimenpiteet;
	private System.Windows.Forms.ComboBox combo_toimenpide;
	private System.Windows.Forms.NumericUpDown numeric_kappalemaara;
	private System.Windows.Forms.Button button_lisaa_toimenpide;
	private System.Windows.Forms.ListBox list_toimenpiteet;
	private System.Windows.Forms.Button button_poista_toimenpide;
	private System.Windows.Forms.Label label_kaynti_maara;
	private System.Windows.Forms.TextBox text_kaynti_maara;
	private System.Windows.Forms.Label label_omavastuu;
	private System.Windows.Forms.TextBox text_omavastuu;
	private System.Windows.Forms.CheckBox check_maksusitoumus;
	private System.Windows.Forms.Label label_vakuutus_nro;
	private System.Windows.Forms.TextBox text_vakuutus_nro;
	private System.Windows.Forms.Label label_vahinko_nro;
	private System.Windows.Forms.TextBox text_vahinko_nro;
	private System.Windows.Forms.Label label_vahinkopaiva;
	private System.Windows.Forms.DateTimePicker date_vahinkopaiva;
	private System.Windows.Forms.Label label_tavoite;
	private System.Windows.Forms.TextBox text_tavoite;
	private System.Windows.Forms.Label label_vasta_aiheet;
	private System.Windows.Forms.TextBox text_vasta_aiheet;
	private System.Windows.Forms.Button button_poista;
	private System.Windows.Forms.Button button_tallenna;
	private System.Windows.Forms.Button button_sulje;
}
