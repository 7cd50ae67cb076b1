partial class Tyontekijalomake
{
    private System.ComponentModel.IContainer components = null;
    private System.Windows.Forms.Label label_tyontekijat;
    private System.Windows.Forms.ListBox list_tyontekijat;
    private System.Windows.Forms.Label label_etunimi;
    private System.Windows.Forms.TextBox text_etunimi;
    private System.Windows.Forms.Label label_sukunimi;
    private System.Windows.Forms.TextBox text_sukunimi;
    private System.Windows.Forms.Label label_toimipiste;
    private System.Windows.Forms.ComboBox combo_toimipiste;
    private System.Windows.Forms.Label label_tyoryhma;
    private System.Windows.Forms.ComboBox combo_tyoryhma;
    private System.Windows.Forms.Label label_alkaa;
    private System.Windows.Forms.DateTimePicker date_alkaa;
    private System.Windows.Forms.Label label_paattyy;
    private System.Windows.Forms.DateTimePicker date_paattyy;
    private System.Windows.Forms.CheckBox check_netissa;
    private System.Windows.Forms.Label label_kayttajatunnus;
    private System.Windows.Forms.TextBox text_kayttajatunnus;
    private System.Windows.Forms.Label label_salasana;
    private System.Windows.Forms.TextBox text_salasana;
    private System.Windows.Forms.Label label_poissaolot;
    private System.Windows.Forms.ListBox list_poissaolot;
    private System.Windows.Forms.Button button_poissaolot;
    private System.Windows.Forms.Button button_uusi;
    private System.Windows.Forms.Button button_tallenna;
    private System.Windows.Forms.Button button_poista;
    private System.Windows.Forms.Button button_sulje;
    private System.Windows.Forms.StatusStrip statusStrip1;
    private System.Windows.Forms.ToolStripStatusLabel status_teksti;
    private System.Windows.Forms.ToolStripProgressBar progress_toiminto;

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
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Tyontekijalomake));
        this.components = new System.ComponentModel.Container();
        this.label_tyontekijat = new System.Windows.Forms.Label();
        this.list_tyontekijat = new System.Windows.Forms.ListBox();
        this.label_etunimi = new System.Windows.Forms.Label();
        this.text_etunimi = new System.Windows.Forms.TextBox();
        this.label_sukunimi = new System.Windows.Forms.Label();
        this.text_sukunimi = new System.Windows.Forms.TextBox();
        this.label_toimipiste = new System.Windows.Forms.Label();
        this.combo_toimipiste = new System.Windows.Forms.ComboBox();
        this.label_tyoryhma = new System.Windows.Forms.Label();
        this.combo_tyoryhma = new System.Windows.Forms.ComboBox();
        this.label_alkaa = new System.Windows.Forms.Label();
        this.date_alkaa = new System.Windows.Forms.DateTimePicker();
        this.label_paattyy = new System.Windows.Forms.Label();
        this.date_paattyy = new System.Windows.Forms.DateTimePicker();
        this.check_netissa = new System.Windows.Forms.CheckBox();
        this.label_kayttajatunnus = new System.Windows.Forms.Label();
        this.text_kayttajatunnus = new System.Windows.Forms.TextBox();
        this.label_salasana = new System.Windows.Forms.Label();
        this.text_salasana = new System.Windows.Forms.TextBox();
        this.label_poissaolot = new System.Windows.Forms.Label();
        this.list_poissaolot = new System.Windows.Forms.ListBox();
        this.button_poissaolot = new System.Windows.Forms.Button();
        this.button_uusi = new System.Windows.Forms.Button();
        this.button_tallenna = new System.Windows.Forms.Button();
        this.button_poista = new System.Windows.Forms.Button();
        this.button_sulje = new System.Windows.Forms.Button();
        this.statusStrip1 = new System.Windows.Forms.StatusStrip();
        this.status_teksti = new System.Windows.Forms.ToolStripStatusLabel();
        this.progress_toiminto = new System.Windows.Forms.ToolStripProgressBar();
        this.statusStrip1.SuspendLayout();
        this.SuspendLayout();
        // 
        // label_tyontekijat
        // 
        this.label_tyontekijat.Location = new System.Drawing.Point(12, 12);
        this.label_tyontekijat.Name = "label_tyontekijat";
        this.label_tyontekijat.Size = new System.Drawing.Size(220, 16);
        // 
        // list_tyontekijat
        // 
        this.list_tyontekijat.Location = new System.Drawing.Point(12, 30);
        this.list_tyontekijat.Name = "list_tyontekijat";
        this.list_tyontekijat.Size = new System.Drawing.Size(220, 355);
        this.list_tyontekijat.SelectedIndexChanged += new System.EventHandler(this.List_tyontekijatSelectedIndexChanged);
        // 
        // label_etunimi
        // 
        this.label_etunimi.Location = new System.Drawing.Point(250, 33);
        this.label_etunimi.Name = "label_etunimi";
        this.label_etunimi.Size = new System.Drawing.Size(130, 16);
        // 
        // text_etunimi
        // 
        this.text_etunimi.Location = new System.Drawing.Point(385, 30);
        this.text_etunimi.Name = "text_etunimi";
        this.text_etunimi.Size = new System.Drawing.Size(200, 20);
        this.text_etunimi.MaxLength = 45;
        // 
        // label_sukunimi
        // 
        this.label_sukunimi.Location = new System.Drawing.Point(250, 59);
        this.label_sukunimi.Name = "label_sukunimi";
        this.label_sukunimi.Size = new System.Drawing.Size(130, 16);
        // 
        // text_sukunimi
        // 
        this.text_sukunimi.Location = new System.Drawing.Point(385, 56);
        this.text_sukunimi.Name = "text_sukunimi";
        this.text_sukunimi.Size = new System.Drawing.Size(200, 20);
        this.text_sukunimi.MaxLength = 45;
        // 
        // label_toimipiste
        // 
        this.label_toimipiste.Location = new System.Drawing.Point(250, 85);
        this.label_toimipiste.Name = "label_toimipiste";
        this.label_toimipiste.Size = new System.Drawing.Size(130, 16);
        // 
        // combo_toimipiste
        // 
        this.combo_toimipiste.Location = new System.Drawing.Point(385, 82);
        this.combo_toimipiste.Name = "combo_toimipiste";
        this.combo_toimipiste.Size = new System.Drawing.Size(200, 21);
        this.combo_toimipiste.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        // 
        // label_tyoryhma
        // 
        this.label_tyoryhma.Location = new System.Drawing.Point(250, 111);
        this.label_tyoryhma.Name = "label_tyoryhma";
        this.label_tyoryhma.Size = new System.Drawing.Size(130, 16);
        // 
        // combo_tyoryhma
        // 
        this.combo_tyoryhma.Location = new System.Drawing.Point(385, 108);
        this.combo_tyoryhma.Name = "combo_tyoryhma";
        this.combo_tyoryhma.Size = new System.Drawing.Size(200, 21);
        this.combo_tyoryhma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        // 
        // label_alkaa
        // 
        this.label_alkaa.Location = new System.Drawing.Point(250, 137);
        this.label_alkaa.Name = "label_alkaa";
        this.label_alkaa.Size = new System.Drawing.Size(130, 16);
        // 
        // date_alkaa
        // 
        this.date_alkaa.Location = new System.Drawing.Point(385, 134);
        this.date_alkaa.Name = "date_alkaa";
        this.date_alkaa.Size = new System.Drawing.Size(120, 20);
        this.date_alkaa.Format = System.Windows.Forms.DateTimePickerFormat.Short;
        // 
        // label_paattyy
        // 
        this.label_paattyy.Location = new System.Drawing.Point(250, 163);
        this.label_paattyy.Name = "label_paattyy";
        this.label_paattyy.Size = new System.Drawing.Size(130, 16);
        // 
        // date_paattyy
        // 
        this.date_paattyy.Location = new System.Drawing.Point(385, 160);
        this.date_paattyy.Name = "date_paattyy";
        this.date_paattyy.Size = new System.Drawing.Size(120, 20);
        this.date_paattyy.Format = System.Windows.Forms.DateTimePickerFormat.Short;
        // 
        // check_netissa
        // 
        this.check_netissa.Location = new System.Drawing.Point(385, 186);
        this.check_netissa.Name = "check_netissa";
        this.check_netissa.Size = new System.Drawing.Size(200, 20);
        // 
        // label_kayttajatunnus
        // 
        this.label_kayttajatunnus.Location = new System.Drawing.Point(250, 215);
        this.label_kayttajatunnus.Name = "label_kayttajatunnus";
        this.label_kayttajatunnus.Size = new System.Drawing.Size(130, 16);
        // 
        // text_kayttajatunnus
        // 
        this.text_kayttajatunnus.Location = new System.Drawing.Point(385, 212);
        this.text_kayttajatunnus.Name = "text_kayttajatunnus";
        this.text_kayttajatunnus.Size = new System.Drawing.Size(200, 20);
        this.text_kayttajatunnus.MaxLength = 100;
        // 
        // label_salasana
        // 
        this.label_salasana.Location = new System.Drawing.Point(250, 241);
        this.label_salasana.Name = "label_salasana";
        this.label_salasana.Size = new System.Drawing.Size(130, 16);
        // 
        // text_salasana
        // 
        this.text_salasana.Location = new System.Drawing.Point(385, 238);
        this.text_salasana.Name = "text_salasana";
        this.text_salasana.Size = new System.Drawing.Size(200, 20);
        this.text_salasana.PasswordChar = '*';
        // 
        // label_poissaolot
        // 
        this.label_poissaolot.Location = new System.Drawing.Point(250, 268);
        this.label_poissaolot.Name = "label_poissaolot";
        this.label_poissaolot.Size = new System.Drawing.Size(200, 16);
        // 
        // list_poissaolot
        // 
        this.list_poissaolot.Location = new System.Drawing.Point(250, 286);
        this.list_poissaolot.Name = "list_poissaolot";
        this.list_poissaolot.Size = new System.Drawing.Size(230, 99);
        // 
        // button_poissaolot
        // 
        this.button_poissaolot.Location = new System.Drawing.Point(490, 286);
        this.button_poissaolot.Name = "button_poissaolot";
        this.button_poissaolot.Size = new System.Drawing.Size(95, 27);
        this.button_poissaolot.Click += new System.EventHandler(this.Button_poissaolotClick);
        // 
        // button_uusi
        // 
        this.button_uusi.Location = new System.Drawing.Point(12, 395);
        this.button_uusi.Name = "button_uusi";
        this.button_uusi.Size = new System.Drawing.Size(100, 27);
        this.button_uusi.Click += new System.EventHandler(this.Button_uusiClick);
        // 
        // button_tallenna
        // 
        this.button_tallenna.Location = new System.Drawing.Point(120, 395);
        this.button_tallenna.Name = "button_tallenna";
        this.button_tallenna.Size = new System.Drawing.Size(100, 27);
        this.button_tallenna.BackColor = System.Drawing.Color.Lime;
        this.button_tallenna.UseVisualStyleBackColor = false;
        this.button_tallenna.Click += new System.EventHandler(this.Button_tallennaClick);
        // 
        // button_poista
        // 
        this.button_poista.Location = new System.Drawing.Point(250, 395);
        this.button_poista.Name = "button_poista";
        this.button_poista.Size = new System.Drawing.Size(100, 27);
        this.button_poista.Click += new System.EventHandler(this.Button_poistaClick);
        // 
        // button_sulje
        // 
        this.button_sulje.Location = new System.Drawing.Point(485, 395);
        this.button_sulje.Name = "button_sulje";
        this.button_sulje.Size = new System.Drawing.Size(100, 27);
        this.button_sulje.BackColor = System.Drawing.Color.RoyalBlue;
        this.button_sulje.UseVisualStyleBackColor = false;
        this.button_sulje.Click += new System.EventHandler(this.Button_suljeClick);
        // 
        // statusStrip1
        // 
        this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] { this.status_teksti, this.progress_toiminto });
        this.statusStrip1.Location = new System.Drawing.Point(0, 432);
        this.statusStrip1.Name = "statusStrip1";
        this.statusStrip1.Size = new System.Drawing.Size(600, 22);
        // 
        // status_teksti
        // 
        this.status_teksti.Name = "status_teksti";
        this.status_teksti.Spring = true;
        this.status_teksti.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // progress_toiminto
        // 
        this.progress_toiminto.Name = "progress_toiminto";
        this.progress_toiminto.Size = new System.Drawing.Size(100, 16);
        // 
        // Tyontekijalomake
        // 
        this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.ClientSize = new System.Drawing.Size(600, 454);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
        this.MaximizeBox = false;
        this.Name = "Tyontekijalomake";
        this.Text = "Työntekijät";
        this.Controls.Add(this.statusStrip1);
        this.Controls.Add(this.button_sulje);
        this.Controls.Add(this.button_poista);
        this.Controls.Add(this.button_tallenna);
        this.Controls.Add(this.button_uusi);
        this.Controls.Add(this.button_poissaolot);
        this.Controls.Add(this.list_poissaolot);
        this.Controls.Add(this.label_poissaolot);
        this.Controls.Add(this.text_salasana);
        this.Controls.Add(this.label_salasana);
        this.Controls.Add(this.text_kayttajatunnus);
        this.Controls.Add(this.label_kayttajatunnus);
        this.Controls.Add(this.check_netissa);
        this.Controls.Add(this.date_paattyy);
        this.Controls.Add(this.label_paattyy);
        this.Controls.Add(this.date_alkaa);
        this.Controls.Add(this.label_alkaa);
        this.Controls.Add(this.combo_tyoryhma);
        this.Controls.Add(this.label_tyoryhma);
        this.Controls.Add(this.combo_toimipiste);
        this.Controls.Add(this.label_toimipiste);
        this.Controls.Add(this.text_sukunimi);
        this.Controls.Add(this.label_sukunimi);
        this.Controls.Add(this.text_etunimi);
        this.Controls.Add(this.label_etunimi);
        this.Controls.Add(this.list_tyontekijat);
        this.Controls.Add(this.label_tyontekijat);
        this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
        this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.TyontekijalomakeFormClosed);
        this.statusStrip1.ResumeLayout(false);
        this.statusStrip1.PerformLayout();
        this.ResumeLayout(false);
        this.PerformLayout();
    }
}
