namespace asiakashallinta {
    partial class KonekTapahtumatlomake {
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnMaksuLaskuMaksettu;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnMaksuLaskuSumma;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnLaskuMaksettu;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnLaskuLasku;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnLaskuErapaiva;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnLaskuSumma;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnLaskuViite;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnLaskuMaksaja;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnLaskuNro;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnMaksuTapahtuma;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnMaksuLasku;
        private System.Windows.Forms.DataGridViewButtonColumn ColumnMaksuPoista;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnMaksuLaskuNro;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnMaksuPaiva;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnMaksuSumma;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnMaksuMaksajanTili;
        private System.Windows.Forms.DataGridViewCheckBoxColumn ColumnMaksuYhdista;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnMaksuViite;
        private System.Windows.Forms.DataGridViewTextBoxColumn ColumnMaksuMaksaja;
        private System.Windows.Forms.Label labelOhje;
        private System.Windows.Forms.HelpProvider helpProvider1;
        private System.Windows.Forms.PictureBox pictureBox1;
        private System.Windows.Forms.Label labelBeta;
        private System.Windows.Forms.DataGridView dataGridView2;
        private System.Windows.Forms.Label label_lasku_asiakas;
        private System.Windows.Forms.Label label_lasku_asiakas_arvo;
        private System.Windows.Forms.Label label_lasku_numero_arvo;
        private System.Windows.Forms.Label label_lasku_viite_arvo;
        private System.Windows.Forms.Label label_lasku_summa_arvo;
        private System.Windows.Forms.Label label_lasku_paiva_arvo;
        private System.Windows.Forms.Label label_lasku_erapaiva_arvo;
        private System.Windows.Forms.Label label_lasku_numero;
        private System.Windows.Forms.Label label_lasku_viite;
        private System.Windows.Forms.Label label_lasku_summa;
        private System.Windows.Forms.Label label_lasku_paiva;
        private System.Windows.Forms.Label label_lasku_erapaiva;
        private System.Windows.Forms.Button button_yhdista;
        private System.Windows.Forms.Label label_ehdotukset;
        private System.Windows.Forms.GroupBox group_laskun_tiedot;
        private System.Windows.Forms.Button button_valitse_kaikki;
        private System.Windows.Forms.Button button_hylkaa;
        private System.Windows.Forms.Button button_tallenna;
        private System.Windows.Forms.Button button_poista_valinnat;
        private System.Windows.Forms.DataGridView dataGridView1;

        protected override void Dispose(bool disposing) {
            if (disposing && components != null) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent() {
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle4 = new System.Windows.Forms.DataGridViewCellStyle();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(KonekTapahtumatlomake));
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle5 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle6 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle7 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle8 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle9 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle10 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle11 = new System.Windows.Forms.DataGridViewCellStyle();
            this.dataGridView1 = new System.Windows.Forms.DataGridView();
            this.group_laskun_tiedot = new System.Windows.Forms.GroupBox();
            this.label_lasku_asiakas_arvo = new System.Windows.Forms.Label();
            this.label_lasku_asiakas = new System.Windows.Forms.Label();
            this.label_lasku_erapaiva_arvo = new System.Windows.Forms.Label();
            this.label_lasku_paiva_arvo = new System.Windows.Forms.Label();
            this.label_lasku_summa_arvo = new System.Windows.Forms.Label();
            this.label_lasku_viite_arvo = new System.Windows.Forms.Label();
            this.label_lasku_numero_arvo = new System.Windows.Forms.Label();
            this.label_lasku_erapaiva = new System.Windows.Forms.Label();
            this.label_lasku_paiva = new System.Windows.Forms.Label();
            this.label_lasku_summa = new System.Windows.Forms.Label();
            this.label_lasku_viite = new System.Windows.Forms.Label();
            this.label_lasku_numero = new System.Windows.Forms.Label();
            this.button_valitse_kaikki = new System.Windows.Forms.Button();
            this.button_hylkaa = new System.Windows.Forms.Button();
            this.button_tallenna = new System.Windows.Forms.Button();
            this.button_poista_valinnat = new System.Windows.Forms.Button();
            this.label_ehdotukset = new System.Windows.Forms.Label();
            this.button_yhdista = new System.Windows.Forms.Button();
            this.dataGridView2 = new System.Windows.Forms.DataGridView();
            this.ColumnLaskuNro = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnLaskuMaksaja = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnLaskuViite = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnLaskuSumma = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnLaskuMaksettu = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnLaskuErapaiva = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnLaskuLasku = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.labelBeta = new System.Windows.Forms.Label();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.helpProvider1 = new System.Windows.Forms.HelpProvider();
            this.labelOhje = new System.Windows.Forms.Label();
            this.ColumnMaksuPaiva = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnMaksuSumma = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnMaksuViite = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnMaksuMaksaja = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnMaksuMaksajanTili = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnMaksuYhdista = new System.Windows.Forms.DataGridViewCheckBoxColumn();
            this.ColumnMaksuLaskuNro = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnMaksuLaskuSumma = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnMaksuLaskuMaksettu = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnMaksuPoista = new System.Windows.Forms.DataGridViewButtonColumn();
            this.ColumnMaksuLasku = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.ColumnMaksuTapahtuma = new System.Windows.Forms.DataGridViewTextBoxColumn();
            ((System.ComponentModel.ISupportInitialize)(this.dataGridView1)).BeginInit();
            this.group_laskun_tiedot.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dataGridView2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            this.SuspendLayout();
            // 
            // dataGridView1
            // 
            this.dataGridView1.AllowUserToAddRows = false;
            this.dataGridView1.AllowUserToDeleteRows = false;
            this.dataGridView1.AllowUserToResizeRows = false;
            this.dataGridView1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.dataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dataGridView1.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.ColumnMaksuPaiva,
            this.ColumnMaksuSumma,
            this.ColumnMaksuViite,
            this.ColumnMaksuMaksaja,
            this.ColumnMaksuMaksajanTili,
            this.ColumnMaksuYhdista,
            this.ColumnMaksuLaskuNro,
            this.ColumnMaksuLaskuSumma,
            this.ColumnMaksuLaskuMaksettu,
            this.ColumnMaksuPoista,
            this.ColumnMaksuLasku,
            this.ColumnMaksuTapahtuma});
            this.dataGridView1.Location = new System.Drawing.Point(12, 28);
            this.dataGridView1.Name = "dataGridView1";
            this.dataGridView1.RowHeadersVisible = false;
            this.dataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dataGridView1.Size = new System.Drawing.Size(784, 212);
            this.dataGridView1.TabIndex = 0;
            this.dataGridView1.SelectionChanged += new System.EventHandler(this.DataGridView1SelectionChanged);
            this.dataGridView1.CellContentClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.DataGridView1CellContentClick);
            // 
            // group_laskun_tiedot
            // 
            this.group_laskun_tiedot.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.group_laskun_tiedot.BackColor = System.Drawing.Color.Lavender;
            this.group_laskun_tiedot.Controls.Add(this.label_lasku_asiakas_arvo);
            this.group_laskun_tiedot.Controls.Add(this.label_lasku_asiakas);
            this.group_laskun_tiedot.Controls.Add(this.label_lasku_erapaiva_arvo);
            this.group_laskun_tiedot.Controls.Add(this.label_lasku_paiva_arvo);
            this.group_laskun_tiedot.Controls.Add(this.label_lasku_summa_arvo);
            this.group_laskun_tiedot.Controls.Add(this.label_lasku_viite_arvo);
            this.group_laskun_tiedot.Controls.Add(this.label_lasku_numero_arvo);
            this.group_laskun_tiedot.Controls.Add(this.label_lasku_erapaiva);
            this.group_laskun_tiedot.Controls.Add(this.label_lasku_paiva);
            this.group_laskun_tiedot.Controls.Add(this.label_lasku_summa);
            this.group_laskun_tiedot.Controls.Add(this.label_lasku_viite);
            this.group_laskun_tiedot.Controls.Add(this.label_lasku_numero);
            this.group_laskun_tiedot.Location = new System.Drawing.Point(12, 277);
            this.group_laskun_tiedot.Name = "group_laskun_tiedot";
            this.group_laskun_tiedot.Size = new System.Drawing.Size(271, 163);
            this.group_laskun_tiedot.TabIndex = 3;
            this.group_laskun_tiedot.TabStop = false;
            this.group_laskun_tiedot.Text = "laskun tiedot";
            // 
            // label_lasku_asiakas_arvo
            // 
            this.label_lasku_asiakas_arvo.Location = new System.Drawing.Point(119, 16);
            this.label_lasku_asiakas_arvo.Name = "label_lasku_asiakas_arvo";
            this.label_lasku_asiakas_arvo.Size = new System.Drawing.Size(146, 23);
            this.label_lasku_asiakas_arvo.TabIndex = 14;
            this.label_lasku_asiakas_arvo.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // label_lasku_asiakas
            // 
            this.label_lasku_asiakas.Location = new System.Drawing.Point(6, 16);
            this.label_lasku_asiakas.Name = "label_lasku_asiakas";
            this.label_lasku_asiakas.Size = new System.Drawing.Size(107, 23);
            this.label_lasku_asiakas.TabIndex = 13;
            this.label_lasku_asiakas.Text = "asiakas/maksaja";
            this.label_lasku_asiakas.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // label_lasku_erapaiva_arvo
            // 
            this.label_lasku_erapaiva_arvo.Location = new System.Drawing.Point(119, 131);
            this.label_lasku_erapaiva_arvo.Name = "label_lasku_erapaiva_arvo";
            this.label_lasku_erapaiva_arvo.Size = new System.Drawing.Size(146, 23);
            this.label_lasku_erapaiva_arvo.TabIndex = 12;
            this.label_lasku_erapaiva_arvo.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // label_lasku_paiva_arvo
            // 
            this.label_lasku_paiva_arvo.Location = new System.Drawing.Point(119, 108);
            this.label_lasku_paiva_arvo.Name = "label_lasku_paiva_arvo";
            this.label_lasku_paiva_arvo.Size = new System.Drawing.Size(146, 23);
            this.label_lasku_paiva_arvo.TabIndex = 11;
            this.label_lasku_paiva_arvo.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // label_lasku_summa_arvo
            // 
            this.label_lasku_summa_arvo.Location = new System.Drawing.Point(155, 85);
            this.label_lasku_summa_arvo.Name = "label_lasku_summa_arvo";
            this.label_lasku_summa_arvo.Size = new System.Drawing.Size(110, 23);
            this.label_lasku_summa_arvo.TabIndex = 10;
            this.label_lasku_summa_arvo.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // label_lasku_viite_arvo
            // 
            this.label_lasku_viite_arvo.Location = new System.Drawing.Point(119, 62);
            this.label_lasku_viite_arvo.Name = "label_lasku_viite_arvo";
            this.label_lasku_viite_arvo.Size = new System.Drawing.Size(146, 23);
            this.label_lasku_viite_arvo.TabIndex = 6;
            this.label_lasku_viite_arvo.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // label_lasku_numero_arvo
            // 
            this.label_lasku_numero_arvo.Location = new System.Drawing.Point(119, 39);
            this.label_lasku_numero_arvo.Name = "label_lasku_numero_arvo";
            this.label_lasku_numero_arvo.Size = new System.Drawing.Size(146, 23);
            this.label_lasku_numero_arvo.TabIndex = 5;
            this.label_lasku_numero_arvo.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // label_lasku_erapaiva
            // 
            this.label_lasku_erapaiva.Location = new System.Drawing.Point(6, 131);
            this.label_lasku_erapaiva.Name = "label_lasku_erapaiva";
            this.label_lasku_erapaiva.Size = new System.Drawing.Size(107, 23);
            this.label_lasku_erapaiva.TabIndex = 4;
            this.label_lasku_erapaiva.Text = "laskun erapaiva";
            this.label_lasku_erapaiva.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // label_lasku_paiva
            // 
            this.label_lasku_paiva.Location = new System.Drawing.Point(6, 108);
            this.label_lasku_paiva.Name = "label_lasku_paiva";
            this.label_lasku_paiva.Size = new System.Drawing.Size(107, 23);
            this.label_lasku_paiva.TabIndex = 3;
            this.label_lasku_paiva.Text = "laskun paiva";
            this.label_lasku_paiva.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // label_lasku_summa
            // 
            this.label_lasku_summa.Location = new System.Drawing.Point(6, 85);
            this.label_lasku_summa.Name = "label_lasku_summa";
            this.label_lasku_summa.Size = new System.Drawing.Size(143, 23);
            this.label_lasku_summa.TabIndex = 2;
            this.label_lasku_summa.Text = "laskun summa";
            this.label_lasku_summa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // label_lasku_viite
            // 
            this.label_lasku_viite.Location = new System.Drawing.Point(6, 62);
            this.label_lasku_viite.Name = "label_lasku_viite";
            this.label_lasku_viite.Size = new System.Drawing.Size(107, 23);
            this.label_lasku_viite.TabIndex = 1;
            this.label_lasku_viite.Text = "laskun viite";
            this.label_lasku_viite.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // label_lasku_numero
            // 
            this.label_lasku_numero.Location = new System.Drawing.Point(6, 39);
            this.label_lasku_numero.Name = "label_lasku_numero";
            this.label_lasku_numero.Size = new System.Drawing.Size(107, 23);
            this.label_lasku_numero.TabIndex = 0;
            this.label_lasku_numero.Text = "laskun numero";
            this.label_lasku_numero.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // button_valitse_kaikki
            // 
            this.button_valitse_kaikki.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.button_valitse_kaikki.Location = new System.Drawing.Point(671, 246);
            this.button_valitse_kaikki.Name = "button_valitse_kaikki";
            this.button_valitse_kaikki.Size = new System.Drawing.Size(125, 23);
            this.button_valitse_kaikki.TabIndex = 4;
            this.button_valitse_kaikki.Text = "valitse kaikki";
            this.button_valitse_kaikki.UseVisualStyleBackColor = true;
            this.button_valitse_kaikki.Click += new System.EventHandler(this.Button_valitse_kaikkiClick);
            // 
            // button_hylkaa
            // 
            this.button_hylkaa.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.button_hylkaa.BackColor = System.Drawing.Color.Red;
            this.button_hylkaa.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.button_hylkaa.Location = new System.Drawing.Point(696, 456);
            this.button_hylkaa.Name = "button_hylkaa";
            this.button_hylkaa.Size = new System.Drawing.Size(100, 30);
            this.button_hylkaa.TabIndex = 5;
            this.button_hylkaa.Text = "hylkaa";
            this.button_hylkaa.UseVisualStyleBackColor = false;
            this.button_hylkaa.Click += new System.EventHandler(this.Button_hylkaaClick);
            // 
            // button_tallenna
            // 
            this.button_tallenna.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.button_tallenna.BackColor = System.Drawing.Color.Lime;
            this.button_tallenna.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.button_tallenna.Location = new System.Drawing.Point(590, 454);
            this.button_tallenna.Name = "button_tallenna";
            this.button_tallenna.Size = new System.Drawing.Size(100, 30);
            this.button_tallenna.TabIndex = 6;
            this.button_tallenna.Text = "tallenna";
            this.button_tallenna.UseVisualStyleBackColor = false;
            this.button_tallenna.Click += new System.EventHandler(this.Button_tallennaClick);
            // 
            // button_poista_valinnat
            // 
            this.button_poista_valinnat.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.button_poista_valinnat.Location = new System.Drawing.Point(540, 246);
            this.button_poista_valinnat.Name = "button_poista_valinnat";
            this.button_poista_valinnat.Size = new System.Drawing.Size(125, 23);
            this.button_poista_valinnat.TabIndex = 7;
            this.button_poista_valinnat.Text = "poista valinnat";
            this.button_poista_valinnat.UseVisualStyleBackColor = true;
            this.button_poista_valinnat.Click += new System.EventHandler(this.Button_poista_valinnatClick);
            // 
            // label_ehdotukset
            // 
            this.label_ehdotukset.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.label_ehdotukset.Location = new System.Drawing.Point(370, 256);
            this.label_ehdotukset.Name = "label_ehdotukset";
            this.label_ehdotukset.Size = new System.Drawing.Size(115, 18);
            this.label_ehdotukset.TabIndex = 8;
            this.label_ehdotukset.Text = "ehdotukset";
            this.label_ehdotukset.TextAlign = System.Drawing.ContentAlignment.BottomLeft;
            // 
            // button_yhdista
            // 
            this.button_yhdista.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.button_yhdista.BackColor = System.Drawing.Color.Yellow;
            this.button_yhdista.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.button_yhdista.Location = new System.Drawing.Point(289, 277);
            this.button_yhdista.Name = "button_yhdista";
            this.button_yhdista.Size = new System.Drawing.Size(75, 60);
            this.button_yhdista.TabIndex = 9;
            this.button_yhdista.Text = "yhdista laskulle";
            this.button_yhdista.UseVisualStyleBackColor = false;
            this.button_yhdista.Click += new System.EventHandler(this.Button_yhdistaClick);
            // 
            // dataGridView2
            // 
            this.dataGridView2.AllowUserToAddRows = false;
            this.dataGridView2.AllowUserToDeleteRows = false;
            this.dataGridView2.AllowUserToResizeRows = false;
            this.dataGridView2.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.dataGridView2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dataGridView2.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.ColumnLaskuNro,
            this.ColumnLaskuMaksaja,
            this.ColumnLaskuViite,
            this.ColumnLaskuSumma,
            this.ColumnLaskuMaksettu,
            this.ColumnLaskuErapaiva,
            this.ColumnLaskuLasku});
            this.dataGridView2.Location = new System.Drawing.Point(370, 277);
            this.dataGridView2.MultiSelect = false;
            this.dataGridView2.Name = "dataGridView2";
            this.dataGridView2.ReadOnly = true;
            this.dataGridView2.RowHeadersVisible = false;
            this.dataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dataGridView2.Size = new System.Drawing.Size(426, 163);
            this.dataGridView2.TabIndex = 10;
            this.dataGridView2.SelectionChanged += new System.EventHandler(this.DataGridView2SelectionChanged);
            // 
            // ColumnLaskuNro
            // 
            this.ColumnLaskuNro.DataPropertyName = "ColumnLaskuNro";
            this.ColumnLaskuNro.HeaderText = "ColumnLaskuNro";
            this.ColumnLaskuNro.Name = "ColumnLaskuNro";
            this.ColumnLaskuNro.ReadOnly = true;
            // 
            // ColumnLaskuMaksaja
            // 
            this.ColumnLaskuMaksaja.DataPropertyName = "ColumnLaskuMaksaja";
            this.ColumnLaskuMaksaja.HeaderText = "ColumnLaskuMaksaja";
            this.ColumnLaskuMaksaja.Name = "ColumnLaskuMaksaja";
            this.ColumnLaskuMaksaja.ReadOnly = true;
            // 
            // ColumnLaskuViite
            // 
            this.ColumnLaskuViite.DataPropertyName = "ColumnLaskuViite";
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.ColumnLaskuViite.DefaultCellStyle = dataGridViewCellStyle1;
            this.ColumnLaskuViite.HeaderText = "ColumnLaskuViite";
            this.ColumnLaskuViite.Name = "ColumnLaskuViite";
            this.ColumnLaskuViite.ReadOnly = true;
            // 
            // ColumnLaskuSumma
            // 
            this.ColumnLaskuSumma.DataPropertyName = "ColumnLaskuSumma";
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            dataGridViewCellStyle2.Format = "N2";
            dataGridViewCellStyle2.NullValue = null;
            this.ColumnLaskuSumma.DefaultCellStyle = dataGridViewCellStyle2;
            this.ColumnLaskuSumma.HeaderText = "ColumnLaskuSumma";
            this.ColumnLaskuSumma.Name = "ColumnLaskuSumma";
            this.ColumnLaskuSumma.ReadOnly = true;
            // 
            // ColumnLaskuMaksettu
            // 
            this.ColumnLaskuMaksettu.DataPropertyName = "ColumnLaskuMaksettu";
            dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            dataGridViewCellStyle3.Format = "N2";
            dataGridViewCellStyle3.NullValue = null;
            this.ColumnLaskuMaksettu.DefaultCellStyle = dataGridViewCellStyle3;
            this.ColumnLaskuMaksettu.HeaderText = "ColumnLaskuMaksettu";
            this.ColumnLaskuMaksettu.Name = "ColumnLaskuMaksettu";
            this.ColumnLaskuMaksettu.ReadOnly = true;
            // 
            // ColumnLaskuErapaiva
            // 
            this.ColumnLaskuErapaiva.DataPropertyName = "ColumnLaskuErapaiva";
            dataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            dataGridViewCellStyle4.Format = "d";
            dataGridViewCellStyle4.NullValue = null;
            this.ColumnLaskuErapaiva.DefaultCellStyle = dataGridViewCellStyle4;
            this.ColumnLaskuErapaiva.HeaderText = "ColumnLaskuErapaiva";
            this.ColumnLaskuErapaiva.Name = "ColumnLaskuErapaiva";
            this.ColumnLaskuErapaiva.ReadOnly = true;
            // 
            // ColumnLaskuLasku
            // 
            this.ColumnLaskuLasku.DataPropertyName = "ColumnLaskuLasku";
            this.ColumnLaskuLasku.HeaderText = "ColumnLaskuLasku";
            this.ColumnLaskuLasku.Name = "ColumnLaskuLasku";
            this.ColumnLaskuLasku.ReadOnly = true;
            this.ColumnLaskuLasku.Visible = false;
            // 
            // labelBeta
            // 
            this.labelBeta.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.labelBeta.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.labelBeta.Location = new System.Drawing.Point(12, 461);
            this.labelBeta.Name = "labelBeta";
            this.labelBeta.Size = new System.Drawing.Size(352, 23);
            this.labelBeta.TabIndex = 11;
            this.labelBeta.Text = "Beta (anna palautetta Ohjelmatalo Oy:lle)";
            this.labelBeta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pictureBox1
            // 
            this.pictureBox1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.pictureBox1.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox1.Image")));
            this.pictureBox1.Location = new System.Drawing.Point(776, 2);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new System.Drawing.Size(20, 20);
            this.pictureBox1.TabIndex = 12;
            this.pictureBox1.TabStop = false;
            this.pictureBox1.Click += new System.EventHandler(this.PictureBox1Click);
            // 
            // helpProvider1
            // 
            this.helpProvider1.HelpNamespace = "Asiakashallinta.chm";
            // 
            // labelOhje
            // 
            this.labelOhje.Location = new System.Drawing.Point(12, 2);
            this.labelOhje.Name = "labelOhje";
            this.labelOhje.Size = new System.Drawing.Size(492, 23);
            this.labelOhje.TabIndex = 13;
            this.labelOhje.Text = "ohje";
            this.labelOhje.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // ColumnMaksuPaiva
            // 
            dataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            dataGridViewCellStyle5.Format = "d";
            dataGridViewCellStyle5.NullValue = null;
            this.ColumnMaksuPaiva.DefaultCellStyle = dataGridViewCellStyle5;
            this.ColumnMaksuPaiva.FillWeight = 50F;
            this.ColumnMaksuPaiva.HeaderText = "paiva";
            this.ColumnMaksuPaiva.Name = "ColumnMaksuPaiva";
            this.ColumnMaksuPaiva.ReadOnly = true;
            // 
            // ColumnMaksuSumma
            // 
            dataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            dataGridViewCellStyle6.Format = "F2";
            this.ColumnMaksuSumma.DefaultCellStyle = dataGridViewCellStyle6;
            this.ColumnMaksuSumma.FillWeight = 50F;
            this.ColumnMaksuSumma.HeaderText = "summa";
            this.ColumnMaksuSumma.Name = "ColumnMaksuSumma";
            this.ColumnMaksuSumma.ReadOnly = true;
            // 
            // ColumnMaksuViite
            // 
            dataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.ColumnMaksuViite.DefaultCellStyle = dataGridViewCellStyle7;
            this.ColumnMaksuViite.HeaderText = "viite";
            this.ColumnMaksuViite.Name = "ColumnMaksuViite";
            this.ColumnMaksuViite.ReadOnly = true;
            // 
            // ColumnMaksuMaksaja
            // 
            this.ColumnMaksuMaksaja.FillWeight = 150F;
            this.ColumnMaksuMaksaja.HeaderText = "maksaja";
            this.ColumnMaksuMaksaja.Name = "ColumnMaksuMaksaja";
            this.ColumnMaksuMaksaja.ReadOnly = true;
            // 
            // ColumnMaksuMaksajanTili
            // 
            dataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.ColumnMaksuMaksajanTili.DefaultCellStyle = dataGridViewCellStyle8;
            this.ColumnMaksuMaksajanTili.HeaderText = "maksajan tili";
            this.ColumnMaksuMaksajanTili.Name = "ColumnMaksuMaksajanTili";
            this.ColumnMaksuMaksajanTili.ReadOnly = true;
            // 
            // ColumnMaksuYhdista
            // 
            this.ColumnMaksuYhdista.FillWeight = 50F;
            this.ColumnMaksuYhdista.HeaderText = "yhdista";
            this.ColumnMaksuYhdista.Name = "ColumnMaksuYhdista";
            // 
            // ColumnMaksuLaskuNro
            // 
            dataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.ColumnMaksuLaskuNro.DefaultCellStyle = dataGridViewCellStyle9;
            this.ColumnMaksuLaskuNro.FillWeight = 60F;
            this.ColumnMaksuLaskuNro.HeaderText = "laskun numero";
            this.ColumnMaksuLaskuNro.Name = "ColumnMaksuLaskuNro";
            this.ColumnMaksuLaskuNro.ReadOnly = true;
            // 
            // ColumnMaksuLaskuSumma
            // 
            dataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            dataGridViewCellStyle10.Format = "F2";
            dataGridViewCellStyle10.NullValue = null;
            this.ColumnMaksuLaskuSumma.DefaultCellStyle = dataGridViewCellStyle10;
            this.ColumnMaksuLaskuSumma.FillWeight = 60F;
            this.ColumnMaksuLaskuSumma.HeaderText = "l summa";
            this.ColumnMaksuLaskuSumma.Name = "ColumnMaksuLaskuSumma";
            this.ColumnMaksuLaskuSumma.ReadOnly = true;
            // 
            // ColumnMaksuLaskuMaksettu
            // 
            dataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            dataGridViewCellStyle11.Format = "F2";
            this.ColumnMaksuLaskuMaksettu.DefaultCellStyle = dataGridViewCellStyle11;
            this.ColumnMaksuLaskuMaksettu.FillWeight = 60F;
            this.ColumnMaksuLaskuMaksettu.HeaderText = "l maksettu";
            this.ColumnMaksuLaskuMaksettu.Name = "ColumnMaksuLaskuMaksettu";
            this.ColumnMaksuLaskuMaksettu.ReadOnly = true;
            // 
            // ColumnMaksuPoista
            // 
            this.ColumnMaksuPoista.FillWeight = 50F;
            this.ColumnMaksuPoista.HeaderText = "poista";
            this.ColumnMaksuPoista.Name = "ColumnMaksuPoista";
            this.ColumnMaksuPoista.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.ColumnMaksuPoista.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic;
            // 
            // ColumnMaksuLasku
            // 
            this.ColumnMaksuLasku.HeaderText = "lasku";
            this.ColumnMaksuLasku.Name = "ColumnMaksuLasku";
            this.ColumnMaksuLasku.Visible = false;
            // 
            // ColumnMaksuTapahtuma
            // 
            this.ColumnMaksuTapahtuma.HeaderText = "tapahtuma";
            this.ColumnMaksuTapahtuma.Name = "ColumnMaksuTapahtuma";
            this.ColumnMaksuTapahtuma.Visible = false;
            // 
            // KonekTapahtumatlomake
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(808, 496);
            this.Controls.Add(this.labelOhje);
            this.Controls.Add(this.pictureBox1);
            this.Controls.Add(this.labelBeta);
            this.Controls.Add(this.dataGridView2);
            this.Controls.Add(this.button_yhdista);
            this.Controls.Add(this.label_ehdotukset);
            this.Controls.Add(this.button_poista_valinnat);
            this.Controls.Add(this.button_tallenna);
            this.Controls.Add(this.button_hylkaa);
            this.Controls.Add(this.button_valitse_kaikki);
            this.Controls.Add(this.group_laskun_tiedot);
            this.Controls.Add(this.dataGridView1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(824, 534);
            this.Name = "KonekTapahtumatlomake";
            this.Text = "KonekTapahtumatlomake";
            ((System.ComponentModel.ISupportInitialize)(this.dataGridView1)).EndInit();
            this.group_laskun_tiedot.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dataGridView2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
