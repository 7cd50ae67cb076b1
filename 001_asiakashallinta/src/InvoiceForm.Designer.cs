using System;
using System.Drawing;
using System.Windows.Forms;
using asiakashallinta;

public partial class InvoiceForm
{
	/// <summary>
	/// Designer support: builds the controls declared in InvoiceForm.cs and hooks the handlers of
	/// the other pieces.
	/// </summary>
	private void InitializeComponent()
	{
		this.components = new System.ComponentModel.Container();
		System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(InvoiceForm));
		this.tabControl1 = new TabControl();
		this.tabEtusivu = new TabPage();
		this.tabSuoritukset = new TabPage();
		this.tabLisatiedot = new TabPage();
		this.tabHuomautukset = new TabPage();
		this.group_asiakas = new GroupBox();
		this.label_asiakas_haku = new Label();
		this.text_asiakas_haku = new TextBox();
		this.label_haku_ohje = new Label();
		this.label_asiakas_nimi = new Label();
		this.combo_asiakas = new ComboBox();
		this.label_asiakas_osoite = new Label();
		this.text_asiakas_osoite = new TextBox();
		this.label_asiakas_puhelin = new Label();
		this.text_asiakas_puhelin = new TextBox();
		this.button_asiakas_valitse = new Button();
		this.label_iso_ohje = new Label();
		this.group_saaja = new GroupBox();
		this.label_saaja = new Label();
		this.text_saaja = new TextBox();
		this.label_tilinro = new Label();
		this.combo_tilinro = new ComboBox();
		this.label_pankin_nimi = new Label();
		this.label_pankin_nimi_arvo = new Label();
		this.label_bic_arvo = new Label();
		this.group_tyontekija = new GroupBox();
		this.combo_tyontekijat = new ComboBox();
		this.group_maksaja = new GroupBox();
		this.label_maksaja = new Label();
		this.text_maksaja = new TextBox();
		this.button_valitse_maksaja = new Button();
		this.button_poista_maksaja = new Button();
		this.label_numero = new Label();
		this.text_numero = new TextBox();
		this.label_viitenro = new Label();
		this.text_viitenro = new TextBox();
		this.label_paiva = new Label();
		this.date_paiva = new DateTimePicker();
		this.label_erapaiva = new Label();
		this.date_erapaiva = new DateTimePicker();
		this.label_maksutapa = new Label();
		this.combo_maksutapa = new ComboBox();
		this.check_lahetetty = new CheckBox();
		this.checkPerinta = new CheckBox();
		this.checkTulostaYhthenkilo = new CheckBox();
		this.checkCO = new CheckBox();
		this.combo_tapahtumat = new ComboBox();
		this.button_lisaa = new Button();
		this.button_kaikki = new Button();
		this.button_poista_lt = new Button();
		this.dataGridView1 = new DataGridView();
		this.column_id = new DataGridViewTextBoxColumn();
		this.column_nayta_nappi = new DataGridViewButtonColumn();
		this.column_poista_nappi = new DataGridViewButtonColumn();
		this.column_tapahtuma = new DataGridViewTextBoxColumn();
		this.column_selite = new DataGridViewTextBoxColumn();
		this.column_veroton_kplhinta = new DataGridViewTextBoxColumn();
		this.column_verollinen_kplhinta = new DataGridViewTextBoxColumn();
		this.column_maara = new DataGridViewTextBoxColumn();
		this.column_alv = new DataGridViewTextBoxColumn();
		this.column_veroton_kokonaishinta = new DataGridViewTextBoxColumn();
		this.column_ale_prosentti = new DataGridViewTextBoxColumn();
		this.column_veroton_yht = new DataGridViewTextBoxColumn();
		this.column_verollinen_yht = new DataGridViewTextBoxColumn();
		this.column_korvausperuste = new DataGridViewTextBoxColumn();
		this.laskutapahtuma = new DataGridViewTextBoxColumn();
		this.label_veroton_yht = new Label();
		this.label_verollinen_yht = new Label();
		this.label_kelakorvaus_yht = new Label();
		this.button_laskeKorvaukset = new Button();
		this.label_maksusuoritukset = new Label();
		this.dateTimePicker_maksusuoritus = new DateTimePicker();
		this.textBox_maksusuoritus_summa = new TextBox();
		this.label_euro = new Label();
		this.button_lisaa_ms = new Button();
		this.button_poista_ms = new Button();
		this.button_maksettu = new Button();
		this.label_maksettu_yht = new Label();
		this.dataGridView2 = new DataGridView();
		this.column_ms_kirjauspaiva = new DataGridViewTextBoxColumn();
		this.column_ms_maksupaiva = new DataGridViewTextBoxColumn();
		this.column_ms_maksutapa = new DataGridViewComboBoxColumn();
		this.column_ms_selite = new DataGridViewTextBoxColumn();
		this.column_ms_arkistointitunnus = new DataGridViewTextBoxColumn();
		this.column_ms_summa = new DataGridViewTextBoxColumn();
		this.column_ms_valinta = new DataGridViewCheckBoxColumn();
		this.column_ms_id = new DataGridViewTextBoxColumn();
		this.groupBoxLisatiedot1 = new GroupBox();
		this.checkBoxLisatiedot1 = new CheckBox();
		this.textBoxLisatiedot1 = new TextBox();
		this.groupBoxLisatiedot2 = new GroupBox();
		this.checkBoxLisatiedot2 = new CheckBox();
		this.label_lahetteet_ohje = new Label();
		this.comboLahetteet = new ComboBox();
		this.textBoxLisatiedot2 = new TextBox();
		this.listHuomautukset = new ListBox();
		this.buttonHuomautusUusi = new Button();
		this.buttonHuomautusPoista = new Button();
		this.labelHuomautusViesti = new Label();
		this.textHuomautusViesti = new TextBox();
		this.buttonHuomautusTulosta = new Button();
		this.buttonHuomautusPdf = new Button();
		this.buttonHuomautusEmail = new Button();
		this.label_otsikko = new Label();
		this.label_beta = new Label();
		this.check_salli_muutokset = new CheckBox();
		this.pictureBox1 = new PictureBox();
		this.picturePdf = new PictureBox();
		this.pictureSahkoposti = new PictureBox();
		this.button_tulosta = new Button();
		this.button_poista = new Button();
		this.button_tallenna = new Button();
		this.button_sulje = new Button();
		this.helpProvider1 = new HelpProvider();
		((System.ComponentModel.ISupportInitialize)(this.dataGridView1)).BeginInit();
		((System.ComponentModel.ISupportInitialize)(this.dataGridView2)).BeginInit();
		((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
		((System.ComponentModel.ISupportInitialize)(this.picturePdf)).BeginInit();
		((System.ComponentModel.ISupportInitialize)(this.pictureSahkoposti)).BeginInit();
		this.tabControl1.SuspendLayout();
		this.tabEtusivu.SuspendLayout();
		this.tabSuoritukset.SuspendLayout();
		this.tabLisatiedot.SuspendLayout();
		this.tabHuomautukset.SuspendLayout();
		this.group_asiakas.SuspendLayout();
		this.group_saaja.SuspendLayout();
		this.group_tyontekija.SuspendLayout();
		this.group_maksaja.SuspendLayout();
		this.groupBoxLisatiedot1.SuspendLayout();
		this.groupBoxLisatiedot2.SuspendLayout();
		this.SuspendLayout();
		// 
		// tabControl1
		// 
		this.tabControl1.Anchor = ((AnchorStyles)((((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right)));
		this.tabControl1.Controls.Add(this.tabEtusivu);
		this.tabControl1.Controls.Add(this.tabSuoritukset);
		this.tabControl1.Controls.Add(this.tabLisatiedot);
		this.tabControl1.Controls.Add(this.tabHuomautukset);
		this.tabControl1.Location = new Point(12, 38);
		this.tabControl1.Name = "tabControl1";
		this.tabControl1.Size = new Size(976, 586);
		this.tabControl1.TabIndex = 0;
		// 
		// tabEtusivu
		// 
		this.tabEtusivu.Controls.Add(this.group_asiakas);
		this.tabEtusivu.Controls.Add(this.label_iso_ohje);
		this.tabEtusivu.Controls.Add(this.group_saaja);
		this.tabEtusivu.Controls.Add(this.group_tyontekija);
		this.tabEtusivu.Controls.Add(this.group_maksaja);
		this.tabEtusivu.Controls.Add(this.label_numero);
		this.tabEtusivu.Controls.Add(this.text_numero);
		this.tabEtusivu.Controls.Add(this.label_viitenro);
		this.tabEtusivu.Controls.Add(this.text_viitenro);
		this.tabEtusivu.Controls.Add(this.label_paiva);
		this.tabEtusivu.Controls.Add(this.date_paiva);
		this.tabEtusivu.Controls.Add(this.label_erapaiva);
		this.tabEtusivu.Controls.Add(this.date_erapaiva);
		this.tabEtusivu.Controls.Add(this.label_maksutapa);
		this.tabEtusivu.Controls.Add(this.combo_maksutapa);
		this.tabEtusivu.Controls.Add(this.check_lahetetty);
		this.tabEtusivu.Controls.Add(this.checkPerinta);
		this.tabEtusivu.Controls.Add(this.checkTulostaYhthenkilo);
		this.tabEtusivu.Controls.Add(this.checkCO);
		this.tabEtusivu.Controls.Add(this.combo_tapahtumat);
		this.tabEtusivu.Controls.Add(this.button_lisaa);
		this.tabEtusivu.Controls.Add(this.button_kaikki);
		this.tabEtusivu.Controls.Add(this.button_poista_lt);
		this.tabEtusivu.Controls.Add(this.dataGridView1);
		this.tabEtusivu.Controls.Add(this.label_veroton_yht);
		this.tabEtusivu.Controls.Add(this.label_verollinen_yht);
		this.tabEtusivu.Controls.Add(this.label_kelakorvaus_yht);
		this.tabEtusivu.Controls.Add(this.button_laskeKorvaukset);
		this.tabEtusivu.Padding = new Padding(3);
		this.tabEtusivu.UseVisualStyleBackColor = true;
		this.tabEtusivu.Location = new Point(4, 22);
		this.tabEtusivu.Name = "tabEtusivu";
		this.tabEtusivu.Size = new Size(968, 560);
		this.tabEtusivu.TabIndex = 1;
		// 
		// tabSuoritukset
		// 
		this.tabSuoritukset.Controls.Add(this.label_maksusuoritukset);
		this.tabSuoritukset.Controls.Add(this.dateTimePicker_maksusuoritus);
		this.tabSuoritukset.Controls.Add(this.textBox_maksusuoritus_summa);
		this.tabSuoritukset.Controls.Add(this.label_euro);
		this.tabSuoritukset.Controls.Add(this.button_lisaa_ms);
		this.tabSuoritukset.Controls.Add(this.button_poista_ms);
		this.tabSuoritukset.Controls.Add(this.button_maksettu);
		this.tabSuoritukset.Controls.Add(this.label_maksettu_yht);
		this.tabSuoritukset.Controls.Add(this.dataGridView2);
		this.tabSuoritukset.Padding = new Padding(3);
		this.tabSuoritukset.UseVisualStyleBackColor = true;
		this.tabSuoritukset.Location = new Point(4, 22);
		this.tabSuoritukset.Name = "tabSuoritukset";
		this.tabSuoritukset.Size = new Size(968, 560);
		this.tabSuoritukset.TabIndex = 2;
		// 
		// tabLisatiedot
		// 
		this.tabLisatiedot.Controls.Add(this.groupBoxLisatiedot1);
		this.tabLisatiedot.Controls.Add(this.groupBoxLisatiedot2);
		this.tabLisatiedot.Padding = new Padding(3);
		this.tabLisatiedot.UseVisualStyleBackColor = true;
		this.tabLisatiedot.Location = new Point(4, 22);
		this.tabLisatiedot.Name = "tabLisatiedot";
		this.tabLisatiedot.Size = new Size(968, 560);
		this.tabLisatiedot.TabIndex = 3;
		// 
		// tabHuomautukset
		// 
		this.tabHuomautukset.Controls.Add(this.listHuomautukset);
		this.tabHuomautukset.Controls.Add(this.buttonHuomautusUusi);
		this.tabHuomautukset.Controls.Add(this.buttonHuomautusPoista);
		this.tabHuomautukset.Controls.Add(this.labelHuomautusViesti);
		this.tabHuomautukset.Controls.Add(this.textHuomautusViesti);
		this.tabHuomautukset.Controls.Add(this.buttonHuomautusTulosta);
		this.tabHuomautukset.Controls.Add(this.buttonHuomautusPdf);
		this.tabHuomautukset.Controls.Add(this.buttonHuomautusEmail);
		this.tabHuomautukset.Padding = new Padding(3);
		this.tabHuomautukset.UseVisualStyleBackColor = true;
		this.tabHuomautukset.Location = new Point(4, 22);
		this.tabHuomautukset.Name = "tabHuomautukset";
		this.tabHuomautukset.Size = new Size(968, 560);
		this.tabHuomautukset.TabIndex = 4;
		// 
		// group_asiakas
		// 
		this.group_asiakas.Controls.Add(this.label_asiakas_haku);
		this.group_asiakas.Controls.Add(this.text_asiakas_haku);
		this.group_asiakas.Controls.Add(this.label_haku_ohje);
		this.group_asiakas.Controls.Add(this.label_asiakas_nimi);
		this.group_asiakas.Controls.Add(this.combo_asiakas);
		this.group_asiakas.Controls.Add(this.label_asiakas_osoite);
		this.group_asiakas.Controls.Add(this.text_asiakas_osoite);
		this.group_asiakas.Controls.Add(this.label_asiakas_puhelin);
		this.group_asiakas.Controls.Add(this.text_asiakas_puhelin);
		this.group_asiakas.Controls.Add(this.button_asiakas_valitse);
		this.group_asiakas.Location = new Point(6, 6);
		this.group_asiakas.Name = "group_asiakas";
		this.group_asiakas.Size = new Size(420, 160);
		this.group_asiakas.TabIndex = 5;
		// 
		// label_asiakas_haku
		// 
		this.label_asiakas_haku.Location = new Point(10, 24);
		this.label_asiakas_haku.Name = "label_asiakas_haku";
		this.label_asiakas_haku.Size = new Size(95, 16);
		this.label_asiakas_haku.TabIndex = 6;
		// 
		// text_asiakas_haku
		// 
		this.text_asiakas_haku.Location = new Point(110, 21);
		this.text_asiakas_haku.Name = "text_asiakas_haku";
		this.text_asiakas_haku.Size = new Size(180, 20);
		this.text_asiakas_haku.TabIndex = 7;
		this.text_asiakas_haku.TextChanged += new EventHandler(this.Text_asiakas_hakuTextChanged);
		// 
		// label_haku_ohje
		// 
		this.label_haku_ohje.Font = new Font("Microsoft Sans Serif", 7F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
		this.label_haku_ohje.Location = new Point(295, 18);
		this.label_haku_ohje.Name = "label_haku_ohje";
		this.label_haku_ohje.Size = new Size(120, 26);
		this.label_haku_ohje.TabIndex = 8;
		// 
		// label_asiakas_nimi
		// 
		this.label_asiakas_nimi.Location = new Point(10, 52);
		this.label_asiakas_nimi.Name = "label_asiakas_nimi";
		this.label_asiakas_nimi.Size = new Size(95, 16);
		this.label_asiakas_nimi.TabIndex = 9;
		// 
		// combo_asiakas
		// 
		this.combo_asiakas.DropDownStyle = ComboBoxStyle.DropDownList;
		this.combo_asiakas.FormattingEnabled = true;
		this.combo_asiakas.Location = new Point(110, 49);
		this.combo_asiakas.Name = "combo_asiakas";
		this.combo_asiakas.Size = new Size(300, 21);
		this.combo_asiakas.TabIndex = 10;
		this.combo_asiakas.SelectedIndexChanged += new EventHandler(this.Combo_asiakasSelectedIndexChanged);
		// 
		// label_asiakas_osoite
		// 
		this.label_asiakas_osoite.Location = new Point(10, 80);
		this.label_asiakas_osoite.Name = "label_asiakas_osoite";
		this.label_asiakas_osoite.Size = new Size(95, 16);
		this.label_asiakas_osoite.TabIndex = 11;
		// 
		// text_asiakas_osoite
		// 
		this.text_asiakas_osoite.ReadOnly = true;
		this.text_asiakas_osoite.Location = new Point(110, 77);
		this.text_asiakas_osoite.Name = "text_asiakas_osoite";
		this.text_asiakas_osoite.Size = new Size(300, 20);
		this.text_asiakas_osoite.TabIndex = 12;
		// 
		// label_asiakas_puhelin
		// 
		this.label_asiakas_puhelin.Location = new Point(10, 108);
		this.label_asiakas_puhelin.Name = "label_asiakas_puhelin";
		this.label_asiakas_puhelin.Size = new Size(95, 16);
		this.label_asiakas_puhelin.TabIndex = 13;
		// 
		// text_asiakas_puhelin
		// 
		this.text_asiakas_puhelin.ReadOnly = true;
		this.text_asiakas_puhelin.Location = new Point(110, 105);
		this.text_asiakas_puhelin.Name = "text_asiakas_puhelin";
		this.text_asiakas_puhelin.Size = new Size(140, 20);
		this.text_asiakas_puhelin.TabIndex = 14;
		// 
		// button_asiakas_valitse
		// 
		this.button_asiakas_valitse.Location = new Point(110, 130);
		this.button_asiakas_valitse.Name = "button_asiakas_valitse";
		this.button_asiakas_valitse.Size = new Size(300, 24);
		this.button_asiakas_valitse.TabIndex = 15;
		this.button_asiakas_valitse.Click += new EventHandler(this.Button_asiakas_valitseClick);
		// 
		// label_iso_ohje
		// 
		this.label_iso_ohje.Font = new Font("Microsoft Sans Serif", 12F, FontStyle.Regular, GraphicsUnit.Point, ((byte)(0)));
		this.label_iso_ohje.Location = new Point(440, 16);
		this.label_iso_ohje.Name = "label_iso_ohje";
		this.label_iso_ohje.Size = new Size(500, 140);
		this.label_iso_ohje.TabIndex = 16;
		// 
		// group_saaja
		// 
		this.group_saaja.Controls.Add(this.label_saaja);
		this.group_saaja.Controls.Add(this.text_saaja);
		this.group_saaja.Controls.Add(this.label_tilinro);
		this.group_saaja.Controls.Add(this.combo_tilinro);
		this.group_saaja.Controls.Add(this.label_pankin_nimi);
		this.group_saaja.Controls.Add(this.label_pankin_nimi_arvo);
		this.group_saaja.Controls.Add(this.label_bic_arvo);
		this.group_saaja.Location = new Point(432, 6);
		this.group_saaja.Name = "group_saaja";
		this.group_saaja.Size = new Size(340, 160);
		this.group_saaja.TabIndex = 17;
		// 
		// label_saaja
		// 
		this.label_saaja.Location = new Point(10, 24);
		this.label_saaja.Name = "label_saaja";
		this.label_saaja.Size = new Size(90, 16);
		this.label_saaja.TabIndex = 18;
		// 
		// text_saaja
		// 
		this.text_saaja.Location = new Point(105, 21);
		this.text_saaja.Name = "text_saaja";
		this.text_saaja.Size = new Size(225, 20);
		this.text_saaja.TabIndex = 19;
		// 
		// label_tilinro
		// 
		this.label_tilinro.Location = new Point(10, 52);
		this.label_tilinro.Name = "label_tilinro";
		this.label_tilinro.Size = new Size(90, 16);
		this.label_tilinro.TabIndex = 20;
		// 
		// combo_tilinro
		// 
		this.combo_tilinro.DropDownStyle = ComboBoxStyle.DropDownList;
		this.combo_tilinro.FormattingEnabled = true;
		this.combo_tilinro.Location = new Point(105, 49);
		this.combo_tilinro.Name = "combo_tilinro";
		this.combo_tilinro.Size = new Size(225, 21);
		this.combo_tilinro.TabIndex = 21;
		this.combo_tilinro.SelectedIndexChanged += new EventHandler(this.Combo_tilinroSelectedIndexChanged);
		// 
		// label_pankin_nimi
		// 
		this.label_pankin_nimi.Location = new Point(10, 80);
		this.label_pankin_nimi.Name = "label_pankin_nimi";
		this.label_pankin_nimi.Size = new Size(90, 16);
		this.label_pankin_nimi.TabIndex = 22;
		// 
		// label_pankin_nimi_arvo
		// 
		this.label_pankin_nimi_arvo.Location = new Point(105, 80);
		this.label_pankin_nimi_arvo.Name = "label_pankin_nimi_arvo";
		this.label_pankin_nimi_arvo.Size = new Size(225, 16);
		this.label_pankin_nimi_arvo.TabIndex = 23;
		// 
		// label_bic_arvo
		// 
		this.label_bic_arvo.Location = new Point(105, 104);
		this.label_bic_arvo.Name = "label_bic_arvo";
		this.label_bic_arvo.Size = new Size(225, 16);
		this.label_bic_arvo.TabIndex = 24;
		// 
		// group_tyontekija
		// 
		this.group_tyontekija.Anchor = ((AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Left) | AnchorStyles.Right)));
		this.group_tyontekija.Controls.Add(this.combo_tyontekijat);
		this.group_tyontekija.Location = new Point(778, 6);
		this.group_tyontekija.Name = "group_tyontekija";
		this.group_tyontekija.Size = new Size(184, 56);
		this.group_tyontekija.TabIndex = 25;
		// 
		// combo_tyontekijat
		// 
		this.combo_tyontekijat.DropDownStyle = ComboBoxStyle.DropDownList;
		this.combo_tyontekijat.FormattingEnabled = true;
		this.combo_tyontekijat.Location = new Point(8, 22);
		this.combo_tyontekijat.Name = "combo_tyontekijat";
		this.combo_tyontekijat.Size = new Size(168, 21);
		this.combo_tyontekijat.TabIndex = 26;
		// 
		// group_maksaja
		// 
		this.group_maksaja.Anchor = ((AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Left) | AnchorStyles.Right)));
		this.group_maksaja.Controls.Add(this.label_maksaja);
		this.group_maksaja.Controls.Add(this.text_maksaja);
		this.group_maksaja.Controls.Add(this.button_valitse_maksaja);
		this.group_maksaja.Controls.Add(this.button_poista_maksaja);
		this.group_maksaja.Location = new Point(778, 66);
		this.group_maksaja.Name = "group_maksaja";
		this.group_maksaja.Size = new Size(184, 100);
		this.group_maksaja.TabIndex = 27;
		// 
		// label_maksaja
		// 
		this.label_maksaja.Location = new Point(8, 20);
		this.label_maksaja.Name = "label_maksaja";
		this.label_maksaja.Size = new Size(168, 16);
		this.label_maksaja.TabIndex = 28;
		// 
		// text_maksaja
		// 
		this.text_maksaja.ReadOnly = true;
		this.text_maksaja.Location = new Point(8, 38);
		this.text_maksaja.Name = "text_maksaja";
		this.text_maksaja.Size = new Size(168, 20);
		this.text_maksaja.TabIndex = 29;
		// 
		// button_valitse_maksaja
		// 
		this.button_valitse_maksaja.Location = new Point(8, 66);
		this.button_valitse_maksaja.Name = "button_valitse_maksaja";
		this.button_valitse_maksaja.Size = new Size(82, 24);
		this.button_valitse_maksaja.TabIndex = 30;
		this.button_valitse_maksaja.Click += new EventHandler(this.Button_valitse_maksajaClick);
		// 
		// button_poista_maksaja
		// 
		this.button_poista_maksaja.Location = new Point(94, 66);
		this.button_poista_maksaja.Name = "button_poista_maksaja";
		this.button_poista_maksaja.Size = new Size(82, 24);
		this.button_poista_maksaja.TabIndex = 31;
		this.button_poista_maksaja.Click += new EventHandler(this.Button_poista_maksajaClick);
		// 
		// label_numero
		// 
		this.label_numero.Location = new Point(6, 174);
		this.label_numero.Name = "label_numero";
		this.label_numero.Size = new Size(80, 16);
		this.label_numero.TabIndex = 32;
		// 
		// text_numero
		// 
		this.text_numero.ReadOnly = true;
		this.text_numero.Location = new Point(6, 192);
		this.text_numero.Name = "text_numero";
		this.text_numero.Size = new Size(80, 20);
		this.text_numero.TabIndex = 33;
		// 
		// label_viitenro
		// 
		this.label_viitenro.Location = new Point(92, 174);
		this.label_viitenro.Name = "label_viitenro";
		this.label_viitenro.Size = new Size(130, 16);
		this.label_viitenro.TabIndex = 34;
		// 
		// text_viitenro
		// 
		this.text_viitenro.ReadOnly = true;
		this.text_viitenro.Location = new Point(92, 192);
		this.text_viitenro.Name = "text_viitenro";
		this.text_viitenro.Size = new Size(130, 20);
		this.text_viitenro.TabIndex = 35;
		// 
		// label_paiva
		// 
		this.label_paiva.Location = new Point(228, 174);
		this.label_paiva.Name = "label_paiva";
		this.label_paiva.Size = new Size(110, 16);
		this.label_paiva.TabIndex = 36;
		// 
		// date_paiva
		// 
		this.date_paiva.Format = DateTimePickerFormat.Short;
		this.date_paiva.Location = new Point(228, 192);
		this.date_paiva.Name = "date_paiva";
		this.date_paiva.Size = new Size(110, 20);
		this.date_paiva.TabIndex = 37;
		// 
		// label_erapaiva
		// 
		this.label_erapaiva.Location = new Point(344, 174);
		this.label_erapaiva.Name = "label_erapaiva";
		this.label_erapaiva.Size = new Size(110, 16);
		this.label_erapaiva.TabIndex = 38;
		// 
		// date_erapaiva
		// 
		this.date_erapaiva.Format = DateTimePickerFormat.Short;
		this.date_erapaiva.Location = new Point(344, 192);
		this.date_erapaiva.Name = "date_erapaiva";
		this.date_erapaiva.Size = new Size(110, 20);
		this.date_erapaiva.TabIndex = 39;
		// 
		// label_maksutapa
		// 
		this.label_maksutapa.Location = new Point(460, 174);
		this.label_maksutapa.Name = "label_maksutapa";
		this.label_maksutapa.Size = new Size(130, 16);
		this.label_maksutapa.TabIndex = 40;
		// 
		// combo_maksutapa
		// 
		this.combo_maksutapa.DropDownStyle = ComboBoxStyle.DropDownList;
		this.combo_maksutapa.FormattingEnabled = true;
		this.combo_maksutapa.Location = new Point(460, 192);
		this.combo_maksutapa.Name = "combo_maksutapa";
		this.combo_maksutapa.Size = new Size(130, 21);
		this.combo_maksutapa.TabIndex = 41;
		// 
		// check_lahetetty
		// 
		this.check_lahetetty.Location = new Point(600, 172);
		this.check_lahetetty.Name = "check_lahetetty";
		this.check_lahetetty.Size = new Size(120, 20);
		this.check_lahetetty.TabIndex = 42;
		// 
		// checkPerinta
		// 
		this.checkPerinta.Location = new Point(600, 194);
		this.checkPerinta.Name = "checkPerinta";
		this.checkPerinta.Size = new Size(120, 20);
		this.checkPerinta.TabIndex = 43;
		// 
		// checkTulostaYhthenkilo
		// 
		this.checkTulostaYhthenkilo.Visible = false;
		this.checkTulostaYhthenkilo.Location = new Point(726, 172);
		this.checkTulostaYhthenkilo.Name = "checkTulostaYhthenkilo";
		this.checkTulostaYhthenkilo.Size = new Size(236, 20);
		this.checkTulostaYhthenkilo.TabIndex = 44;
		// 
		// checkCO
		// 
		this.checkCO.Text = "c/o";
		this.checkCO.Location = new Point(726, 194);
		this.checkCO.Name = "checkCO";
		this.checkCO.Size = new Size(60, 20);
		this.checkCO.TabIndex = 45;
		// 
		// combo_tapahtumat
		// 
		this.combo_tapahtumat.DropDownStyle = ComboBoxStyle.DropDownList;
		this.combo_tapahtumat.FormattingEnabled = true;
		this.combo_tapahtumat.Location = new Point(6, 224);
		this.combo_tapahtumat.Name = "combo_tapahtumat";
		this.combo_tapahtumat.Size = new Size(420, 21);
		this.combo_tapahtumat.TabIndex = 46;
		// 
		// button_lisaa
		// 
		this.button_lisaa.Location = new Point(432, 222);
		this.button_lisaa.Name = "button_lisaa";
		this.button_lisaa.Size = new Size(100, 24);
		this.button_lisaa.TabIndex = 47;
		this.button_lisaa.Click += new EventHandler(this.Button_lisaaClick);
		// 
		// button_kaikki
		// 
		this.button_kaikki.Location = new Point(538, 222);
		this.button_kaikki.Name = "button_kaikki";
		this.button_kaikki.Size = new Size(100, 24);
		this.button_kaikki.TabIndex = 48;
		this.button_kaikki.Click += new EventHandler(this.Button_kaikkiClick);
		// 
		// button_poista_lt
		// 
		this.button_poista_lt.Location = new Point(644, 222);
		this.button_poista_lt.Name = "button_poista_lt";
		this.button_poista_lt.Size = new Size(150, 24);
		this.button_poista_lt.TabIndex = 49;
		this.button_poista_lt.Click += new EventHandler(this.Button_poista_ltClick);
		// 
		// dataGridView1
		// 
		this.dataGridView1.Anchor = ((AnchorStyles)((((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right)));
		this.dataGridView1.Columns.AddRange(new DataGridViewColumn[] {
			this.column_id,
			this.column_nayta_nappi,
			this.column_poista_nappi,
			this.column_tapahtuma,
			this.column_selite,
			this.column_veroton_kplhinta,
			this.column_verollinen_kplhinta,
			this.column_maara,
			this.column_alv,
			this.column_veroton_kokonaishinta,
			this.column_ale_prosentti,
			this.column_veroton_yht,
			this.column_verollinen_yht,
			this.column_korvausperuste,
			this.laskutapahtuma});
		this.dataGridView1.AllowUserToAddRows = false;
		this.dataGridView1.AllowUserToDeleteRows = false;
		this.dataGridView1.AllowUserToResizeRows = false;
		this.dataGridView1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
		this.dataGridView1.RowHeadersVisible = false;
		this.dataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect;
		this.dataGridView1.MultiSelect = false;
		this.dataGridView1.Location = new Point(6, 252);
		this.dataGridView1.Name = "dataGridView1";
		this.dataGridView1.Size = new Size(956, 262);
		this.dataGridView1.TabIndex = 50;
		this.dataGridView1.CellValueChanged += new DataGridViewCellEventHandler(this.DataGridView1CellValueChanged);
		this.dataGridView1.CellContentClick += new DataGridViewCellEventHandler(this.DataGridView1CellContentClick);
		this.dataGridView1.EditingControlShowing += new DataGridViewEditingControlShowingEventHandler(this.DataGridView1EditingControlShowing);
		this.dataGridView1.SelectionChanged += new EventHandler(this.DataGridView1SelectionChanged);
		// 
		// label_veroton_yht
		// 
		this.label_veroton_yht.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Left)));
		this.label_veroton_yht.Location = new Point(6, 522);
		this.label_veroton_yht.Name = "label_veroton_yht";
		this.label_veroton_yht.Size = new Size(200, 16);
		this.label_veroton_yht.TabIndex = 51;
		// 
		// label_verollinen_yht
		// 
		this.label_verollinen_yht.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Left)));
		this.label_verollinen_yht.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.label_verollinen_yht.Location = new Point(212, 522);
		this.label_verollinen_yht.Name = "label_verollinen_yht";
		this.label_verollinen_yht.Size = new Size(200, 16);
		this.label_verollinen_yht.TabIndex = 52;
		// 
		// label_kelakorvaus_yht
		// 
		this.label_kelakorvaus_yht.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Left)));
		this.label_kelakorvaus_yht.Location = new Point(418, 522);
		this.label_kelakorvaus_yht.Name = "label_kelakorvaus_yht";
		this.label_kelakorvaus_yht.Size = new Size(220, 16);
		this.label_kelakorvaus_yht.TabIndex = 53;
		// 
		// button_laskeKorvaukset
		// 
		this.button_laskeKorvaukset.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
		this.button_laskeKorvaukset.Location = new Point(782, 518);
		this.button_laskeKorvaukset.Name = "button_laskeKorvaukset";
		this.button_laskeKorvaukset.Size = new Size(180, 24);
		this.button_laskeKorvaukset.TabIndex = 54;
		this.button_laskeKorvaukset.Click += new EventHandler(this.Button_laskeKorvauksetClick);
		// 
		// label_maksusuoritukset
		// 
		this.label_maksusuoritukset.Location = new Point(6, 10);
		this.label_maksusuoritukset.Name = "label_maksusuoritukset";
		this.label_maksusuoritukset.Size = new Size(400, 16);
		this.label_maksusuoritukset.TabIndex = 55;
		// 
		// dateTimePicker_maksusuoritus
		// 
		this.dateTimePicker_maksusuoritus.Format = DateTimePickerFormat.Short;
		this.dateTimePicker_maksusuoritus.Location = new Point(6, 34);
		this.dateTimePicker_maksusuoritus.Name = "dateTimePicker_maksusuoritus";
		this.dateTimePicker_maksusuoritus.Size = new Size(110, 20);
		this.dateTimePicker_maksusuoritus.TabIndex = 56;
		// 
		// textBox_maksusuoritus_summa
		// 
		this.textBox_maksusuoritus_summa.TextAlign = HorizontalAlignment.Right;
		this.textBox_maksusuoritus_summa.Location = new Point(122, 34);
		this.textBox_maksusuoritus_summa.Name = "textBox_maksusuoritus_summa";
		this.textBox_maksusuoritus_summa.Size = new Size(90, 20);
		this.textBox_maksusuoritus_summa.TabIndex = 57;
		// 
		// label_euro
		// 
		this.label_euro.Location = new Point(216, 37);
		this.label_euro.Name = "label_euro";
		this.label_euro.Size = new Size(30, 16);
		this.label_euro.TabIndex = 58;
		// 
		// button_lisaa_ms
		// 
		this.button_lisaa_ms.Location = new Point(250, 32);
		this.button_lisaa_ms.Name = "button_lisaa_ms";
		this.button_lisaa_ms.Size = new Size(130, 24);
		this.button_lisaa_ms.TabIndex = 59;
		this.button_lisaa_ms.Click += new EventHandler(this.Button_lisaa_msClick);
		// 
		// button_poista_ms
		// 
		this.button_poista_ms.Location = new Point(386, 32);
		this.button_poista_ms.Name = "button_poista_ms";
		this.button_poista_ms.Size = new Size(130, 24);
		this.button_poista_ms.TabIndex = 60;
		this.button_poista_ms.Click += new EventHandler(this.Button_poista_msClick);
		// 
		// button_maksettu
		// 
		this.button_maksettu.Location = new Point(522, 32);
		this.button_maksettu.Name = "button_maksettu";
		this.button_maksettu.Size = new Size(170, 24);
		this.button_maksettu.TabIndex = 61;
		this.button_maksettu.Click += new EventHandler(this.Button_maksettuClick);
		// 
		// label_maksettu_yht
		// 
		this.label_maksettu_yht.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Left)));
		this.label_maksettu_yht.Font = new Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.label_maksettu_yht.Location = new Point(6, 522);
		this.label_maksettu_yht.Name = "label_maksettu_yht";
		this.label_maksettu_yht.Size = new Size(300, 16);
		this.label_maksettu_yht.TabIndex = 62;
		// 
		// dataGridView2
		// 
		this.dataGridView2.Anchor = ((AnchorStyles)((((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left) | AnchorStyles.Right)));
		this.dataGridView2.Columns.AddRange(new DataGridViewColumn[] {
			this.column_ms_kirjauspaiva,
			this.column_ms_maksupaiva,
			this.column_ms_maksutapa,
			this.column_ms_selite,
			this.column_ms_arkistointitunnus,
			this.column_ms_summa,
			this.column_ms_valinta,
			this.column_ms_id});
		this.dataGridView2.AllowUserToAddRows = false;
		this.dataGridView2.AllowUserToDeleteRows = false;
		this.dataGridView2.AllowUserToResizeRows = false;
		this.dataGridView2.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
		this.dataGridView2.RowHeadersVisible = false;
		this.dataGridView2.Location = new Point(6, 64);
		this.dataGridView2.Name = "dataGridView2";
		this.dataGridView2.Size = new Size(956, 450);
		this.dataGridView2.TabIndex = 63;
		this.dataGridView2.CellValueChanged += new DataGridViewCellEventHandler(this.DataGridView2CellValueChanged);
		// 
		// groupBoxLisatiedot1
		// 
		this.groupBoxLisatiedot1.Controls.Add(this.checkBoxLisatiedot1);
		this.groupBoxLisatiedot1.Controls.Add(this.textBoxLisatiedot1);
		this.groupBoxLisatiedot1.Location = new Point(6, 6);
		this.groupBoxLisatiedot1.Name = "groupBoxLisatiedot1";
		this.groupBoxLisatiedot1.Size = new Size(470, 300);
		this.groupBoxLisatiedot1.TabIndex = 64;
		// 
		// checkBoxLisatiedot1
		// 
		this.checkBoxLisatiedot1.Location = new Point(10, 20);
		this.checkBoxLisatiedot1.Name = "checkBoxLisatiedot1";
		this.checkBoxLisatiedot1.Size = new Size(450, 20);
		this.checkBoxLisatiedot1.TabIndex = 65;
		// 
		// textBoxLisatiedot1
		// 
		this.textBoxLisatiedot1.Multiline = true;
		this.textBoxLisatiedot1.ScrollBars = ScrollBars.Vertical;
		this.textBoxLisatiedot1.Location = new Point(10, 46);
		this.textBoxLisatiedot1.Name = "textBoxLisatiedot1";
		this.textBoxLisatiedot1.Size = new Size(450, 244);
		this.textBoxLisatiedot1.TabIndex = 66;
		// 
		// groupBoxLisatiedot2
		// 
		this.groupBoxLisatiedot2.Controls.Add(this.checkBoxLisatiedot2);
		this.groupBoxLisatiedot2.Controls.Add(this.label_lahetteet_ohje);
		this.groupBoxLisatiedot2.Controls.Add(this.comboLahetteet);
		this.groupBoxLisatiedot2.Controls.Add(this.textBoxLisatiedot2);
		this.groupBoxLisatiedot2.Location = new Point(486, 6);
		this.groupBoxLisatiedot2.Name = "groupBoxLisatiedot2";
		this.groupBoxLisatiedot2.Size = new Size(470, 300);
		this.groupBoxLisatiedot2.TabIndex = 67;
		// 
		// checkBoxLisatiedot2
		// 
		this.checkBoxLisatiedot2.Location = new Point(10, 20);
		this.checkBoxLisatiedot2.Name = "checkBoxLisatiedot2";
		this.checkBoxLisatiedot2.Size = new Size(450, 20);
		this.checkBoxLisatiedot2.TabIndex = 68;
		// 
		// label_lahetteet_ohje
		// 
		this.label_lahetteet_ohje.Location = new Point(10, 46);
		this.label_lahetteet_ohje.Name = "label_lahetteet_ohje";
		this.label_lahetteet_ohje.Size = new Size(180, 16);
		this.label_lahetteet_ohje.TabIndex = 69;
		// 
		// comboLahetteet
		// 
		this.comboLahetteet.DropDownStyle = ComboBoxStyle.DropDownList;
		this.comboLahetteet.FormattingEnabled = true;
		this.comboLahetteet.Location = new Point(196, 43);
		this.comboLahetteet.Name = "comboLahetteet";
		this.comboLahetteet.Size = new Size(264, 21);
		this.comboLahetteet.TabIndex = 70;
		this.comboLahetteet.SelectedIndexChanged += new EventHandler(this.ComboLahetteetSelectedIndexChanged);
		// 
		// textBoxLisatiedot2
		// 
		this.textBoxLisatiedot2.Multiline = true;
		this.textBoxLisatiedot2.ScrollBars = ScrollBars.Vertical;
		this.textBoxLisatiedot2.Location = new Point(10, 72);
		this.textBoxLisatiedot2.Name = "textBoxLisatiedot2";
		this.textBoxLisatiedot2.Size = new Size(450, 218);
		this.textBoxLisatiedot2.TabIndex = 71;
		// 
		// listHuomautukset
		// 
		this.listHuomautukset.Anchor = ((AnchorStyles)(((AnchorStyles.Top | AnchorStyles.Bottom) | AnchorStyles.Left)));
		this.listHuomautukset.FormattingEnabled = true;
		this.listHuomautukset.Location = new Point(6, 6);
		this.listHuomautukset.Name = "listHuomautukset";
		this.listHuomautukset.Size = new Size(250, 472);
		this.listHuomautukset.TabIndex = 72;
		this.listHuomautukset.SelectedIndexChanged += new EventHandler(this.ListHuomautuksetSelectedIndexChanged);
		// 
		// buttonHuomautusUusi
		// 
		this.buttonHuomautusUusi.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Left)));
		this.buttonHuomautusUusi.Location = new Point(6, 486);
		this.buttonHuomautusUusi.Name = "buttonHuomautusUusi";
		this.buttonHuomautusUusi.Size = new Size(122, 24);
		this.buttonHuomautusUusi.TabIndex = 73;
		this.buttonHuomautusUusi.Click += new EventHandler(this.ButtonHuomautusUusiClick);
		// 
		// buttonHuomautusPoista
		// 
		this.buttonHuomautusPoista.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Left)));
		this.buttonHuomautusPoista.Location = new Point(134, 486);
		this.buttonHuomautusPoista.Name = "buttonHuomautusPoista";
		this.buttonHuomautusPoista.Size = new Size(122, 24);
		this.buttonHuomautusPoista.TabIndex = 74;
		this.buttonHuomautusPoista.Click += new EventHandler(this.ButtonHuomautusPoistaClick);
		// 
		// labelHuomautusViesti
		// 
		this.labelHuomautusViesti.Location = new Point(270, 6);
		this.labelHuomautusViesti.Name = "labelHuomautusViesti";
		this.labelHuomautusViesti.Size = new Size(400, 16);
		this.labelHuomautusViesti.TabIndex = 75;
		// 
		// textHuomautusViesti
		// 
		this.textHuomautusViesti.Multiline = true;
		this.textHuomautusViesti.ScrollBars = ScrollBars.Vertical;
		this.textHuomautusViesti.Location = new Point(270, 26);
		this.textHuomautusViesti.Name = "textHuomautusViesti";
		this.textHuomautusViesti.Size = new Size(690, 300);
		this.textHuomautusViesti.TabIndex = 76;
		this.textHuomautusViesti.TextChanged += new EventHandler(this.TextHuomautusViestiTextChanged);
		// 
		// buttonHuomautusTulosta
		// 
		this.buttonHuomautusTulosta.Location = new Point(270, 334);
		this.buttonHuomautusTulosta.Name = "buttonHuomautusTulosta";
		this.buttonHuomautusTulosta.Size = new Size(150, 24);
		this.buttonHuomautusTulosta.TabIndex = 77;
		this.buttonHuomautusTulosta.Click += new EventHandler(this.ButtonHuomautusTulostaClick);
		// 
		// buttonHuomautusPdf
		// 
		this.buttonHuomautusPdf.Location = new Point(426, 334);
		this.buttonHuomautusPdf.Name = "buttonHuomautusPdf";
		this.buttonHuomautusPdf.Size = new Size(150, 24);
		this.buttonHuomautusPdf.TabIndex = 78;
		this.buttonHuomautusPdf.Click += new EventHandler(this.ButtonHuomautusPdfClick);
		// 
		// buttonHuomautusEmail
		// 
		this.buttonHuomautusEmail.Location = new Point(582, 334);
		this.buttonHuomautusEmail.Name = "buttonHuomautusEmail";
		this.buttonHuomautusEmail.Size = new Size(150, 24);
		this.buttonHuomautusEmail.TabIndex = 79;
		this.buttonHuomautusEmail.Click += new EventHandler(this.ButtonHuomautusEmailClick);
		// 
		// label_otsikko
		// 
		this.label_otsikko.Font = new Font("Microsoft Sans Serif", 12F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
		this.label_otsikko.Location = new Point(12, 9);
		this.label_otsikko.Name = "label_otsikko";
		this.label_otsikko.Size = new Size(500, 24);
		this.label_otsikko.TabIndex = 80;
		// 
		// label_beta
		// 
		this.label_beta.ForeColor = Color.Red;
		this.label_beta.Visible = false;
		this.label_beta.Location = new Point(520, 12);
		this.label_beta.Name = "label_beta";
		this.label_beta.Size = new Size(60, 18);
		this.label_beta.TabIndex = 81;
		// 
		// check_salli_muutokset
		// 
		this.check_salli_muutokset.Anchor = ((AnchorStyles)((AnchorStyles.Top | AnchorStyles.Right)));
		this.check_salli_muutokset.Location = new Point(760, 10);
		this.check_salli_muutokset.Name = "check_salli_muutokset";
		this.check_salli_muutokset.Size = new Size(200, 20);
		this.check_salli_muutokset.TabIndex = 82;
		this.check_salli_muutokset.CheckedChanged += new EventHandler(this.Check_salli_muutoksetCheckedChanged);
		// 
		// pictureBox1
		// 
		this.pictureBox1.Anchor = ((AnchorStyles)((AnchorStyles.Top | AnchorStyles.Right)));
		this.pictureBox1.Image = ((Image)(resources.GetObject("pictureBox1.Image")));
		this.pictureBox1.SizeMode = PictureBoxSizeMode.StretchImage;
		this.pictureBox1.TabStop = false;
		this.pictureBox1.Cursor = Cursors.Hand;
		this.pictureBox1.Location = new Point(966, 9);
		this.pictureBox1.Name = "pictureBox1";
		this.pictureBox1.Size = new Size(20, 20);
		this.pictureBox1.TabIndex = 83;
		this.pictureBox1.Click += new EventHandler(this.PictureBox1Click);
		// 
		// picturePdf
		// 
		this.picturePdf.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Left)));
		this.picturePdf.Image = ((Image)(resources.GetObject("picturePdf.Image")));
		this.picturePdf.SizeMode = PictureBoxSizeMode.StretchImage;
		this.picturePdf.TabStop = false;
		this.picturePdf.Cursor = Cursors.Hand;
		this.picturePdf.Location = new Point(130, 632);
		this.picturePdf.Name = "picturePdf";
		this.picturePdf.Size = new Size(26, 26);
		this.picturePdf.TabIndex = 84;
		this.picturePdf.Click += new EventHandler(this.PicturePdfClick);
		// 
		// pictureSahkoposti
		// 
		this.pictureSahkoposti.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Left)));
		this.pictureSahkoposti.Image = ((Image)(resources.GetObject("pictureSahkoposti.Image")));
		this.pictureSahkoposti.SizeMode = PictureBoxSizeMode.StretchImage;
		this.pictureSahkoposti.TabStop = false;
		this.pictureSahkoposti.Cursor = Cursors.Hand;
		this.pictureSahkoposti.Location = new Point(162, 632);
		this.pictureSahkoposti.Name = "pictureSahkoposti";
		this.pictureSahkoposti.Size = new Size(26, 26);
		this.pictureSahkoposti.TabIndex = 85;
		this.pictureSahkoposti.Click += new EventHandler(this.PictureSahkopostiClick);
		// 
		// button_tulosta
		// 
		this.button_tulosta.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Left)));
		this.button_tulosta.Location = new Point(12, 632);
		this.button_tulosta.Name = "button_tulosta";
		this.button_tulosta.Size = new Size(110, 26);
		this.button_tulosta.TabIndex = 86;
		this.button_tulosta.Click += new EventHandler(this.Button_tulostaClick);
		// 
		// button_poista
		// 
		this.button_poista.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
		this.button_poista.Location = new Point(642, 632);
		this.button_poista.Name = "button_poista";
		this.button_poista.Size = new Size(110, 26);
		this.button_poista.TabIndex = 87;
		this.button_poista.Click += new EventHandler(this.Button_poistaClick);
		// 
		// button_tallenna
		// 
		this.button_tallenna.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
		this.button_tallenna.Location = new Point(760, 632);
		this.button_tallenna.Name = "button_tallenna";
		this.button_tallenna.Size = new Size(110, 26);
		this.button_tallenna.TabIndex = 88;
		this.button_tallenna.Click += new EventHandler(this.Button_tallennaClick);
		// 
		// button_sulje
		// 
		this.button_sulje.Anchor = ((AnchorStyles)((AnchorStyles.Bottom | AnchorStyles.Right)));
		this.button_sulje.Location = new Point(878, 632);
		this.button_sulje.Name = "button_sulje";
		this.button_sulje.Size = new Size(110, 26);
		this.button_sulje.TabIndex = 89;
		this.button_sulje.Click += new EventHandler(this.Button_suljeClick);
		// 
		// column_id
		// 
		this.column_id.HeaderText = "";
		this.column_id.Name = "column_id";
		this.column_id.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_id.Visible = false;
		// 
		// column_nayta_nappi
		// 
		this.column_nayta_nappi.HeaderText = "";
		this.column_nayta_nappi.Name = "column_nayta_nappi";
		this.column_nayta_nappi.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_nayta_nappi.Width = 50;
		// 
		// column_poista_nappi
		// 
		this.column_poista_nappi.HeaderText = "";
		this.column_poista_nappi.Name = "column_poista_nappi";
		this.column_poista_nappi.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_poista_nappi.Width = 50;
		// 
		// column_tapahtuma
		// 
		this.column_tapahtuma.HeaderText = "";
		this.column_tapahtuma.Name = "column_tapahtuma";
		this.column_tapahtuma.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_tapahtuma.ReadOnly = true;
		this.column_tapahtuma.Width = 160;
		// 
		// column_selite
		// 
		this.column_selite.HeaderText = "";
		this.column_selite.Name = "column_selite";
		this.column_selite.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_selite.Width = 200;
		// 
		// column_veroton_kplhinta
		// 
		this.column_veroton_kplhinta.HeaderText = "";
		this.column_veroton_kplhinta.Name = "column_veroton_kplhinta";
		this.column_veroton_kplhinta.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_veroton_kplhinta.Width = 70;
		// 
		// column_verollinen_kplhinta
		// 
		this.column_verollinen_kplhinta.HeaderText = "";
		this.column_verollinen_kplhinta.Name = "column_verollinen_kplhinta";
		this.column_verollinen_kplhinta.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_verollinen_kplhinta.Width = 70;
		// 
		// column_maara
		// 
		this.column_maara.HeaderText = "";
		this.column_maara.Name = "column_maara";
		this.column_maara.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_maara.Width = 50;
		// 
		// column_alv
		// 
		this.column_alv.HeaderText = "";
		this.column_alv.Name = "column_alv";
		this.column_alv.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_alv.Width = 45;
		// 
		// column_veroton_kokonaishinta
		// 
		this.column_veroton_kokonaishinta.HeaderText = "";
		this.column_veroton_kokonaishinta.Name = "column_veroton_kokonaishinta";
		this.column_veroton_kokonaishinta.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_veroton_kokonaishinta.ReadOnly = true;
		this.column_veroton_kokonaishinta.Width = 75;
		// 
		// column_ale_prosentti
		// 
		this.column_ale_prosentti.HeaderText = "";
		this.column_ale_prosentti.Name = "column_ale_prosentti";
		this.column_ale_prosentti.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_ale_prosentti.Width = 45;
		// 
		// column_veroton_yht
		// 
		this.column_veroton_yht.HeaderText = "";
		this.column_veroton_yht.Name = "column_veroton_yht";
		this.column_veroton_yht.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_veroton_yht.ReadOnly = true;
		this.column_veroton_yht.Width = 70;
		// 
		// column_verollinen_yht
		// 
		this.column_verollinen_yht.HeaderText = "";
		this.column_verollinen_yht.Name = "column_verollinen_yht";
		this.column_verollinen_yht.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_verollinen_yht.ReadOnly = true;
		this.column_verollinen_yht.Width = 70;
		// 
		// column_korvausperuste
		// 
		this.column_korvausperuste.HeaderText = "";
		this.column_korvausperuste.Name = "column_korvausperuste";
		this.column_korvausperuste.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_korvausperuste.ReadOnly = true;
		this.column_korvausperuste.Width = 70;
		// 
		// laskutapahtuma
		// 
		this.laskutapahtuma.HeaderText = "";
		this.laskutapahtuma.Name = "laskutapahtuma";
		this.laskutapahtuma.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.laskutapahtuma.Visible = false;
		// 
		// column_ms_kirjauspaiva
		// 
		this.column_ms_kirjauspaiva.HeaderText = "";
		this.column_ms_kirjauspaiva.Name = "column_ms_kirjauspaiva";
		this.column_ms_kirjauspaiva.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_ms_kirjauspaiva.Width = 100;
		// 
		// column_ms_maksupaiva
		// 
		this.column_ms_maksupaiva.HeaderText = "";
		this.column_ms_maksupaiva.Name = "column_ms_maksupaiva";
		this.column_ms_maksupaiva.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_ms_maksupaiva.Width = 100;
		// 
		// column_ms_maksutapa
		// 
		this.column_ms_maksutapa.HeaderText = "";
		this.column_ms_maksutapa.Name = "column_ms_maksutapa";
		this.column_ms_maksutapa.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_ms_maksutapa.Width = 130;
		// 
		// column_ms_selite
		// 
		this.column_ms_selite.HeaderText = "";
		this.column_ms_selite.Name = "column_ms_selite";
		this.column_ms_selite.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_ms_selite.Width = 250;
		// 
		// column_ms_arkistointitunnus
		// 
		this.column_ms_arkistointitunnus.HeaderText = "";
		this.column_ms_arkistointitunnus.Name = "column_ms_arkistointitunnus";
		this.column_ms_arkistointitunnus.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_ms_arkistointitunnus.Width = 160;
		// 
		// column_ms_summa
		// 
		this.column_ms_summa.HeaderText = "";
		this.column_ms_summa.Name = "column_ms_summa";
		this.column_ms_summa.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_ms_summa.Width = 90;
		// 
		// column_ms_valinta
		// 
		this.column_ms_valinta.HeaderText = "";
		this.column_ms_valinta.Name = "column_ms_valinta";
		this.column_ms_valinta.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_ms_valinta.Width = 60;
		// 
		// column_ms_id
		// 
		this.column_ms_id.HeaderText = "";
		this.column_ms_id.Name = "column_ms_id";
		this.column_ms_id.SortMode = DataGridViewColumnSortMode.NotSortable;
		this.column_ms_id.Visible = false;
		// 
		// helpProvider1
		// 
		this.helpProvider1.HelpNamespace = "Asiakashallinta.chm";
		// 
		// InvoiceForm
		// 
		this.AutoScaleDimensions = new SizeF(6F, 13F);
		this.AutoScaleMode = AutoScaleMode.Font;
		this.ClientSize = new Size(1000, 670);
		this.Controls.Add(this.tabControl1);
		this.Controls.Add(this.label_otsikko);
		this.Controls.Add(this.label_beta);
		this.Controls.Add(this.check_salli_muutokset);
		this.Controls.Add(this.pictureBox1);
		this.Controls.Add(this.picturePdf);
		this.Controls.Add(this.pictureSahkoposti);
		this.Controls.Add(this.button_tulosta);
		this.Controls.Add(this.button_poista);
		this.Controls.Add(this.button_tallenna);
		this.Controls.Add(this.button_sulje);
		this.helpProvider1.SetHelpKeyword(this, "Laskulomake.htm");
		this.helpProvider1.SetHelpNavigator(this, HelpNavigator.Topic);
		this.helpProvider1.SetShowHelp(this, true);
		this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
		this.MinimumSize = new Size(1016, 708);
		this.Name = "Laskulomake";
		this.StartPosition = FormStartPosition.CenterScreen;
		this.Text = "Laskulomake";
		this.Shown += new EventHandler(this.LaskulomakeShown);
		this.FormClosing += new FormClosingEventHandler(this.LaskulomakeFormClosing);
		this.FormClosed += new FormClosedEventHandler(this.LaskulomakeFormClosed);
		((System.ComponentModel.ISupportInitialize)(this.dataGridView1)).EndInit();
		((System.ComponentModel.ISupportInitialize)(this.dataGridView2)).EndInit();
		((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
		((System.ComponentModel.ISupportInitialize)(this.picturePdf)).EndInit();
		((System.ComponentModel.ISupportInitialize)(this.pictureSahkoposti)).EndInit();
		this.tabControl1.ResumeLayout(false);
		this.tabEtusivu.ResumeLayout(false);
		this.tabEtusivu.PerformLayout();
		this.tabSuoritukset.ResumeLayout(false);
		this.tabSuoritukset.PerformLayout();
		this.tabLisatiedot.ResumeLayout(false);
		this.tabLisatiedot.PerformLayout();
		this.tabHuomautukset.ResumeLayout(false);
		this.tabHuomautukset.PerformLayout();
		this.group_asiakas.ResumeLayout(false);
		this.group_asiakas.PerformLayout();
		this.group_saaja.ResumeLayout(false);
		this.group_saaja.PerformLayout();
		this.group_tyontekija.ResumeLayout(false);
		this.group_tyontekija.PerformLayout();
		this.group_maksaja.ResumeLayout(false);
		this.group_maksaja.PerformLayout();
		this.groupBoxLisatiedot1.ResumeLayout(false);
		this.groupBoxLisatiedot1.PerformLayout();
		this.groupBoxLisatiedot2.ResumeLayout(false);
		this.groupBoxLisatiedot2.PerformLayout();
		this.ResumeLayout(false);
		this.PerformLayout();
	}
}
