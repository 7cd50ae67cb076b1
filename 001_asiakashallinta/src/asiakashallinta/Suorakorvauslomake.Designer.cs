namespace asiakashallinta
{
	partial class Suorakorvauslomake
	{
		private System.ComponentModel.IContainer components = null;
		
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
			System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
			System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
			System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
			System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle4 = new System.Windows.Forms.DataGridViewCellStyle();
			System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle5 = new System.Windows.Forms.DataGridViewCellStyle();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Suorakorvauslomake));
			this.dataGridView1 = new System.Windows.Forms.DataGridView();
			this.Column11 = new System.Windows.Forms.DataGridViewButtonColumn();
			this.Column1 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.Column2 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.Column3 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.Column4 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.Column5 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.Column6 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.Column7 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.Column8 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.Column9 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.Column10 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.Column12 = new System.Windows.Forms.DataGridViewTextBoxColumn();
			this.label_antaja_nimi_puh = new System.Windows.Forms.Label();
			this.text_antaja_nimi_puh = new System.Windows.Forms.TextBox();
			this.label_osoite = new System.Windows.Forms.Label();
			this.text_osoite = new System.Windows.Forms.TextBox();
			this.label_iban_tilinro = new System.Windows.Forms.Label();
			this.text_iban_tilinro = new System.Windows.Forms.TextBox();
			this.label_tunniste = new System.Windows.Forms.Label();
			this.text_tunniste = new System.Windows.Forms.TextBox();
			this.label_laatija_nimi_puh = new System.Windows.Forms.Label();
			this.text_laatija_nimi_puh = new System.Windows.Forms.TextBox();
			this.label_viitenro = new System.Windows.Forms.Label();
			this.text_viitenro = new System.Windows.Forms.TextBox();
			this.text_bic_pankkitunniste = new System.Windows.Forms.TextBox();
			this.label_bic_pankkitunniste = new System.Windows.Forms.Label();
			this.date_paivamaara = new System.Windows.Forms.DateTimePicker();
			this.label_paivamaara = new System.Windows.Forms.Label();
			this.button_sulje = new System.Windows.Forms.Button();
			this.button_tallenna = new System.Windows.Forms.Button();
			this.button_tulosta = new System.Windows.Forms.Button();
			this.button_lisaa_odottavat = new System.Windows.Forms.Button();
			this.label_beta = new System.Windows.Forms.Label();
			this.label_vaaka = new System.Windows.Forms.Label();
			((System.ComponentModel.ISupportInitialize)(this.dataGridView1)).BeginInit();
			this.SuspendLayout();
			// 
			// dataGridView1
			// 
			this.dataGridView1.AllowUserToAddRows = false;
			this.dataGridView1.AllowUserToDeleteRows = false;
			this.dataGridView1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
			| System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right)));
			this.dataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
			this.dataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
			this.dataGridView1.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
			this.Column11,
			this.Column1,
			this.Column2,
			this.Column3,
			this.Column4,
			this.Column5,
			this.Column6,
			this.Column7,
			this.Column8,
			this.Column9,
			this.Column10,
			this.Column12});
			this.dataGridView1.Location = new System.Drawing.Point(12, 167);
			this.dataGridView1.Name = "dataGridView1";
			this.dataGridView1.RowHeadersVisible = false;
			this.dataGridView1.Size = new System.Drawing.Size(945, 280);
			this.dataGridView1.TabIndex = 0;
			this.dataGridView1.CellContentClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.DataGridView1CellContentClick);
			// 
			// Column11
			// 
			this.Column11.HeaderText = "poista";
			this.Column11.Name = "Column11";
			// 
			// Column1
			// 
			this.Column1.HeaderText = "Nro";
			this.Column1.Name = "Column1";
			this.Column1.ReadOnly = true;
			this.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			// 
			// Column2
			// 
			this.Column2.HeaderText = "AsiakasNimi";
			this.Column2.Name = "Column2";
			this.Column2.ReadOnly = true;
			this.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			// 
			// Column3
			// 
			this.Column3.HeaderText = "Htunnus";
			this.Column3.Name = "Column3";
			this.Column3.ReadOnly = true;
			this.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			// 
			// Column4
			// 
			dataGridViewCellStyle1.Format = "d";
			dataGridViewCellStyle1.NullValue = null;
			this.Column4.DefaultCellStyle = dataGridViewCellStyle1;
			this.Column4.HeaderText = "Paiva";
			this.Column4.Name = "Column4";
			this.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			// 
			// Column5
			// 
			dataGridViewCellStyle2.Format = "d";
			dataGridViewCellStyle2.NullValue = null;
			this.Column5.DefaultCellStyle = dataGridViewCellStyle2;
			this.Column5.HeaderText = "Erapaiva";
			this.Column5.Name = "Column5";
			this.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			// 
			// Column6
			// 
			dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
			dataGridViewCellStyle3.Format = "N2";
			dataGridViewCellStyle3.NullValue = null;
			this.Column6.DefaultCellStyle = dataGridViewCellStyle3;
			this.Column6.HeaderText = "Kustannukset";
			this.Column6.Name = "Column6";
			this.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			// 
			// Column7
			// 
			dataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
			dataGridViewCellStyle4.Format = "N2";
			dataGridViewCellStyle4.NullValue = null;
			this.Column7.DefaultCellStyle = dataGridViewCellStyle4;
			this.Column7.HeaderText = "Korvaus";
			this.Column7.Name = "Column7";
			this.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			// 
			// Column8
			// 
			dataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
			dataGridViewCellStyle5.Format = "N2";
			dataGridViewCellStyle5.NullValue = null;
			this.Column8.DefaultCellStyle = dataGridViewCellStyle5;
			this.Column8.HeaderText = "Omavastuu";
			this.Column8.Name = "Column8";
			this.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			// 
			// Column9
			// 
			this.Column9.HeaderText = "Id";
			this.Column9.Name = "Column9";
			this.Column9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			this.Column9.Visible = false;
			// 
			// Column10
			// 
			this.Column10.HeaderText = "AsiakasId";
			this.Column10.Name = "Column10";
			this.Column10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
			this.Column10.Visible = false;
			// 
			// Column12
			// 
			this.Column12.HeaderText = "asiakas";
			this.Column12.Name = "Column12";
			this.Column12.Visible = false;
			// 
			// label_antaja_nimi_puh
			// 
			this.label_antaja_nimi_puh.Location = new System.Drawing.Point(12, 9);
			this.label_antaja_nimi_puh.Name = "label_antaja_nimi_puh";
			this.label_antaja_nimi_puh.Size = new System.Drawing.Size(257, 23);
			this.label_antaja_nimi_puh.TabIndex = 1;
			this.label_antaja_nimi_puh.Text = "label_antaja_nimi_puh";
			this.label_antaja_nimi_puh.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// text_antaja_nimi_puh
			// 
			this.text_antaja_nimi_puh.Location = new System.Drawing.Point(12, 35);
			this.text_antaja_nimi_puh.MaxLength = 100;
			this.text_antaja_nimi_puh.Name = "text_antaja_nimi_puh";
			this.text_antaja_nimi_puh.Size = new System.Drawing.Size(257, 20);
			this.text_antaja_nimi_puh.TabIndex = 2;
			// 
			// label_osoite
			// 
			this.label_osoite.Location = new System.Drawing.Point(12, 58);
			this.label_osoite.Name = "label_osoite";
			this.label_osoite.Size = new System.Drawing.Size(257, 23);
			this.label_osoite.TabIndex = 3;
			this.label_osoite.Text = "label_osoite";
			this.label_osoite.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// text_osoite
			// 
			this.text_osoite.Location = new System.Drawing.Point(12, 84);
			this.text_osoite.MaxLength = 100;
			this.text_osoite.Name = "text_osoite";
			this.text_osoite.Size = new System.Drawing.Size(257, 20);
			this.text_osoite.TabIndex = 4;
			// 
			// label_iban_tilinro
			// 
			this.label_iban_tilinro.Location = new System.Drawing.Point(12, 107);
			this.label_iban_tilinro.Name = "label_iban_tilinro";
			this.label_iban_tilinro.Size = new System.Drawing.Size(257, 23);
			this.label_iban_tilinro.TabIndex = 5;
			this.label_iban_tilinro.Text = "label_iban_tilinro";
			this.label_iban_tilinro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// text_iban_tilinro
			// 
			this.text_iban_tilinro.Location = new System.Drawing.Point(12, 133);
			this.text_iban_tilinro.MaxLength = 20;
			this.text_iban_tilinro.Name = "text_iban_tilinro";
			this.text_iban_tilinro.Size = new System.Drawing.Size(257, 20);
			this.text_iban_tilinro.TabIndex = 6;
			// 
			// label_tunniste
			// 
			this.label_tunniste.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.label_tunniste.Location = new System.Drawing.Point(634, 9);
			this.label_tunniste.Name = "label_tunniste";
			this.label_tunniste.Size = new System.Drawing.Size(323, 23);
			this.label_tunniste.TabIndex = 7;
			this.label_tunniste.Text = "label_tunniste";
			this.label_tunniste.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// text_tunniste
			// 
			this.text_tunniste.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.text_tunniste.Location = new System.Drawing.Point(634, 35);
			this.text_tunniste.MaxLength = 20;
			this.text_tunniste.Name = "text_tunniste";
			this.text_tunniste.Size = new System.Drawing.Size(323, 20);
			this.text_tunniste.TabIndex = 8;
			// 
			// label_laatija_nimi_puh
			// 
			this.label_laatija_nimi_puh.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.label_laatija_nimi_puh.Location = new System.Drawing.Point(634, 58);
			this.label_laatija_nimi_puh.Name = "label_laatija_nimi_puh";
			this.label_laatija_nimi_puh.Size = new System.Drawing.Size(323, 23);
			this.label_laatija_nimi_puh.TabIndex = 9;
			this.label_laatija_nimi_puh.Text = "label_laatija_nimi_puh";
			this.label_laatija_nimi_puh.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// text_laatija_nimi_puh
			// 
			this.text_laatija_nimi_puh.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.text_laatija_nimi_puh.Location = new System.Drawing.Point(634, 84);
			this.text_laatija_nimi_puh.MaxLength = 100;
			this.text_laatija_nimi_puh.Name = "text_laatija_nimi_puh";
			this.text_laatija_nimi_puh.Size = new System.Drawing.Size(323, 20);
			this.text_laatija_nimi_puh.TabIndex = 10;
			// 
			// label_viitenro
			// 
			this.label_viitenro.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.label_viitenro.Location = new System.Drawing.Point(634, 107);
			this.label_viitenro.Name = "label_viitenro";
			this.label_viitenro.Size = new System.Drawing.Size(323, 23);
			this.label_viitenro.TabIndex = 11;
			this.label_viitenro.Text = "label_viitenro";
			this.label_viitenro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// text_viitenro
			// 
			this.text_viitenro.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.text_viitenro.Location = new System.Drawing.Point(634, 133);
			this.text_viitenro.MaxLength = 20;
			this.text_viitenro.Name = "text_viitenro";
			this.text_viitenro.Size = new System.Drawing.Size(323, 20);
			this.text_viitenro.TabIndex = 12;
			// 
			// text_bic_pankkitunniste
			// 
			this.text_bic_pankkitunniste.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.text_bic_pankkitunniste.Location = new System.Drawing.Point(463, 133);
			this.text_bic_pankkitunniste.MaxLength = 20;
			this.text_bic_pankkitunniste.Name = "text_bic_pankkitunniste";
			this.text_bic_pankkitunniste.Size = new System.Drawing.Size(165, 20);
			this.text_bic_pankkitunniste.TabIndex = 13;
			// 
			// label_bic_pankkitunniste
			// 
			this.label_bic_pankkitunniste.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.label_bic_pankkitunniste.Location = new System.Drawing.Point(463, 107);
			this.label_bic_pankkitunniste.Name = "label_bic_pankkitunniste";
			this.label_bic_pankkitunniste.Size = new System.Drawing.Size(165, 23);
			this.label_bic_pankkitunniste.TabIndex = 14;
			this.label_bic_pankkitunniste.Text = "label_bic_pankkitunniste";
			this.label_bic_pankkitunniste.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// date_paivamaara
			// 
			this.date_paivamaara.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.date_paivamaara.Location = new System.Drawing.Point(463, 84);
			this.date_paivamaara.Name = "date_paivamaara";
			this.date_paivamaara.Size = new System.Drawing.Size(165, 20);
			this.date_paivamaara.TabIndex = 15;
			// 
			// label_paivamaara
			// 
			this.label_paivamaara.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.label_paivamaara.Location = new System.Drawing.Point(463, 58);
			this.label_paivamaara.Name = "label_paivamaara";
			this.label_paivamaara.Size = new System.Drawing.Size(165, 23);
			this.label_paivamaara.TabIndex = 16;
			this.label_paivamaara.Text = "label_paivamaara";
			this.label_paivamaara.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// button_sulje
			// 
			this.button_sulje.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.button_sulje.BackColor = System.Drawing.Color.RoyalBlue;
			this.button_sulje.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.button_sulje.Location = new System.Drawing.Point(869, 462);
			this.button_sulje.Name = "button_sulje";
			this.button_sulje.Size = new System.Drawing.Size(88, 32);
			this.button_sulje.TabIndex = 17;
			this.button_sulje.Text = "sulje";
			this.button_sulje.UseVisualStyleBackColor = false;
			this.button_sulje.Click += new System.EventHandler(this.Button_suljeClick);
			// 
			// button_tallenna
			// 
			this.button_tallenna.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.button_tallenna.BackColor = System.Drawing.Color.Lime;
			this.button_tallenna.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.button_tallenna.Location = new System.Drawing.Point(775, 462);
			this.button_tallenna.Name = "button_tallenna";
			this.button_tallenna.Size = new System.Drawing.Size(88, 32);
			this.button_tallenna.TabIndex = 18;
			this.button_tallenna.Text = "tallenna";
			this.button_tallenna.UseVisualStyleBackColor = false;
			this.button_tallenna.Click += new System.EventHandler(this.Button_tallennaClick);
			// 
			// button_tulosta
			// 
			this.button_tulosta.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.button_tulosta.BackColor = System.Drawing.Color.DeepSkyBlue;
			this.button_tulosta.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.button_tulosta.Location = new System.Drawing.Point(681, 462);
			this.button_tulosta.Name = "button_tulosta";
			this.button_tulosta.Size = new System.Drawing.Size(88, 32);
			this.button_tulosta.TabIndex = 19;
			this.button_tulosta.Text = "tulosta";
			this.button_tulosta.UseVisualStyleBackColor = false;
			this.button_tulosta.Click += new System.EventHandler(this.Button_tulostaClick);
			// 
			// button_lisaa_odottavat
			// 
			this.button_lisaa_odottavat.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.button_lisaa_odottavat.Location = new System.Drawing.Point(12, 467);
			this.button_lisaa_odottavat.Name = "button_lisaa_odottavat";
			this.button_lisaa_odottavat.Size = new System.Drawing.Size(221, 23);
			this.button_lisaa_odottavat.TabIndex = 20;
			this.button_lisaa_odottavat.Text = "odottavat";
			this.button_lisaa_odottavat.UseVisualStyleBackColor = true;
			this.button_lisaa_odottavat.Click += new System.EventHandler(this.Button_lisaa_odottavatClick);
			// 
			// label_beta
			// 
			this.label_beta.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
			| System.Windows.Forms.AnchorStyles.Right)));
			this.label_beta.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.label_beta.Location = new System.Drawing.Point(275, 9);
			this.label_beta.Name = "label_beta";
			this.label_beta.Size = new System.Drawing.Size(353, 23);
			this.label_beta.TabIndex = 21;
			this.label_beta.Text = "BETA (anna palautetta Bralerio Oy:lle)";
			this.label_beta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// label_vaaka
			// 
			this.label_vaaka.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.label_vaaka.Location = new System.Drawing.Point(399, 462);
			this.label_vaaka.Name = "label_vaaka";
			this.label_vaaka.Size = new System.Drawing.Size(276, 32);
			this.label_vaaka.TabIndex = 22;
			this.label_vaaka.Text = "vaakatulostus";
			this.label_vaaka.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// Suorakorvauslomake
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(969, 509);
			this.Controls.Add(this.label_vaaka);
			this.Controls.Add(this.label_beta);
			this.Controls.Add(this.button_lisaa_odottavat);
			this.Controls.Add(this.button_tulosta);
			this.Controls.Add(this.button_tallenna);
			this.Controls.Add(this.button_sulje);
			this.Controls.Add(this.label_paivamaara);
			this.Controls.Add(this.date_paivamaara);
			this.Controls.Add(this.label_bic_pankkitunniste);
			this.Controls.Add(this.text_bic_pankkitunniste);
			this.Controls.Add(this.text_viitenro);
			this.Controls.Add(this.label_viitenro);
			this.Controls.Add(this.text_laatija_nimi_puh);
			this.Controls.Add(this.label_laatija_nimi_puh);
			this.Controls.Add(this.text_tunniste);
			this.Controls.Add(this.label_tunniste);
			this.Controls.Add(this.text_iban_tilinro);
			this.Controls.Add(this.label_iban_tilinro);
			this.Controls.Add(this.text_osoite);
			this.Controls.Add(this.label_osoite);
			this.Controls.Add(this.text_antaja_nimi_puh);
			this.Controls.Add(this.label_antaja_nimi_puh);
			this.Controls.Add(this.dataGridView1);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(858, 400);
			this.Name = "Suorakorvauslomake";
			this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
			this.Text = "Suorakorvauslomake";
			((System.ComponentModel.ISupportInitialize)(this.dataGridView1)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();
		}
		
		private System.Windows.Forms.Label label_vaaka;
		private System.Windows.Forms.DataGridViewTextBoxColumn Column12;
		private System.Windows.Forms.DataGridViewButtonColumn Column11;
		private System.Windows.Forms.DataGridViewTextBoxColumn Column10;
		private System.Windows.Forms.DataGridViewTextBoxColumn Column9;
		private System.Windows.Forms.Button button_sulje;
		private System.Windows.Forms.Button button_tallenna;
		private System.Windows.Forms.Button button_tulosta;
		private System.Windows.Forms.Button button_lisaa_odottavat;
		private System.Windows.Forms.Label label_beta;
		private System.Windows.Forms.DateTimePicker date_paivamaara;
		private System.Windows.Forms.Label label_paivamaara;
		private System.Windows.Forms.Label label_viitenro;
		private System.Windows.Forms.TextBox text_viitenro;
		private System.Windows.Forms.TextBox text_bic_pankkitunniste;
		private System.Windows.Forms.Label label_bic_pankkitunniste;
		private System.Windows.Forms.Label label_laatija_nimi_puh;
		private System.Windows.Forms.TextBox text_laatija_nimi_puh;
		private System.Windows.Forms.Label label_tunniste;
		private System.Windows.Forms.TextBox text_tunniste;
		private System.Windows.Forms.Label label_antaja_nimi_puh;
		private System.Windows.Forms.Label label_osoite;
		private System.Windows.Forms.Label label_iban_tilinro;
		private System.Windows.Forms.TextBox text_iban_tilinro;
		private System.Windows.Forms.TextBox text_osoite;
		private System.Windows.Forms.TextBox text_antaja_nimi_puh;
		private System.Windows.Forms.DataGridViewTextBoxColumn Column8;
		private System.Windows.Forms.DataGridViewTextBoxColumn Column7;
		private System.Windows.Forms.DataGridViewTextBoxColumn Column6;
		private System.Windows.Forms.DataGridViewTextBoxColumn Column5;
		private System.Windows.Forms.DataGridViewTextBoxColumn Column4;
		private System.Windows.Forms.DataGridViewTextBoxColumn Column3;
		private System.Windows.Forms.DataGridViewTextBoxColumn Column2;
		private System.Windows.Forms.DataGridViewTextBoxColumn Column1;
		private System.Windows.Forms.DataGridView dataGridView1;
	}
}
