partial class AbsenceForm
{
    private System.ComponentModel.IContainer components = null;
    private System.Windows.Forms.Label label_tyontekija;
    private System.Windows.Forms.ComboBox combo_tyontekija;
    private System.Windows.Forms.Label label_poissaolot;
    private System.Windows.Forms.ListBox list_poissaolot;
    private System.Windows.Forms.Label label_alkaa;
    private System.Windows.Forms.DateTimePicker date_alkaa;
    private System.Windows.Forms.Label label_paattyy;
    private System.Windows.Forms.DateTimePicker date_paattyy;
    private System.Windows.Forms.Label label_lisatietoja;
    private System.Windows.Forms.TextBox text_lisatietoja;
    private System.Windows.Forms.Button button_lisaa;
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
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(AbsenceForm));
        this.components = new System.ComponentModel.Container();
        this.label_tyontekija = new System.Windows.Forms.Label();
        this.combo_tyontekija = new System.Windows.Forms.ComboBox();
        this.label_poissaolot = new System.Windows.Forms.Label();
        this.list_poissaolot = new System.Windows.Forms.ListBox();
        this.label_alkaa = new System.Windows.Forms.Label();
        this.date_alkaa = new System.Windows.Forms.DateTimePicker();
        this.label_paattyy = new System.Windows.Forms.Label();
        this.date_paattyy = new System.Windows.Forms.DateTimePicker();
        this.label_lisatietoja = new System.Windows.Forms.Label();
        this.text_lisatietoja = new System.Windows.Forms.TextBox();
        this.button_lisaa = new System.Windows.Forms.Button();
        this.button_tallenna = new System.Windows.Forms.Button();
        this.button_poista = new System.Windows.Forms.Button();
        this.button_sulje = new System.Windows.Forms.Button();
        this.statusStrip1 = new System.Windows.Forms.StatusStrip();
        this.status_teksti = new System.Windows.Forms.ToolStripStatusLabel();
        this.progress_toiminto = new System.Windows.Forms.ToolStripProgressBar();
        this.statusStrip1.SuspendLayout();
        this.SuspendLayout();
        // 
        // label_tyontekija
        // 
        this.label_tyontekija.Location = new System.Drawing.Point(12, 12);
        this.label_tyontekija.Name = "label_tyontekija";
        this.label_tyontekija.Size = new System.Drawing.Size(260, 16);
        // 
        // combo_tyontekija
        // 
        this.combo_tyontekija.Location = new System.Drawing.Point(12, 30);
        this.combo_tyontekija.Name = "combo_tyontekija";
        this.combo_tyontekija.Size = new System.Drawing.Size(260, 21);
        this.combo_tyontekija.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.combo_tyontekija.SelectedIndexChanged += new System.EventHandler(this.Combo_tyontekijaSelectedIndexChanged);
        // 
        // label_poissaolot
        // 
        this.label_poissaolot.Location = new System.Drawing.Point(12, 60);
        this.label_poissaolot.Name = "label_poissaolot";
        this.label_poissaolot.Size = new System.Drawing.Size(260, 16);
        // 
        // list_poissaolot
        // 
        this.list_poissaolot.Location = new System.Drawing.Point(12, 78);
        this.list_poissaolot.Name = "list_poissaolot";
        this.list_poissaolot.Size = new System.Drawing.Size(260, 238);
        this.list_poissaolot.SelectedIndexChanged += new System.EventHandler(this.List_poissaolotSelectedIndexChanged);
        // 
        // label_alkaa
        // 
        this.label_alkaa.Location = new System.Drawing.Point(290, 60);
        this.label_alkaa.Name = "label_alkaa";
        this.label_alkaa.Size = new System.Drawing.Size(150, 16);
        // 
        // date_alkaa
        // 
        this.date_alkaa.Location = new System.Drawing.Point(290, 78);
        this.date_alkaa.Name = "date_alkaa";
        this.date_alkaa.Size = new System.Drawing.Size(150, 20);
        this.date_alkaa.Format = System.Windows.Forms.DateTimePickerFormat.Short;
        // 
        // label_paattyy
        // 
        this.label_paattyy.Location = new System.Drawing.Point(290, 108);
        this.label_paattyy.Name = "label_paattyy";
        this.label_paattyy.Size = new System.Drawing.Size(150, 16);
        // 
        // date_paattyy
        // 
        this.date_paattyy.Location = new System.Drawing.Point(290, 126);
        this.date_paattyy.Name = "date_paattyy";
        this.date_paattyy.Size = new System.Drawing.Size(150, 20);
        this.date_paattyy.Format = System.Windows.Forms.DateTimePickerFormat.Short;
        // 
        // label_lisatietoja
        // 
        this.label_lisatietoja.Location = new System.Drawing.Point(290, 156);
        this.label_lisatietoja.Name = "label_lisatietoja";
        this.label_lisatietoja.Size = new System.Drawing.Size(200, 16);
        // 
        // text_lisatietoja
        // 
        this.text_lisatietoja.Location = new System.Drawing.Point(290, 174);
        this.text_lisatietoja.Name = "text_lisatietoja";
        this.text_lisatietoja.Size = new System.Drawing.Size(200, 20);
        this.text_lisatietoja.MaxLength = 200;
        // 
        // button_lisaa
        // 
        this.button_lisaa.Location = new System.Drawing.Point(290, 210);
        this.button_lisaa.Name = "button_lisaa";
        this.button_lisaa.Size = new System.Drawing.Size(95, 27);
        this.button_lisaa.BackColor = System.Drawing.Color.Lime;
        this.button_lisaa.UseVisualStyleBackColor = false;
        this.button_lisaa.Click += new System.EventHandler(this.Button_lisaaClick);
        // 
        // button_tallenna
        // 
        this.button_tallenna.Location = new System.Drawing.Point(395, 210);
        this.button_tallenna.Name = "button_tallenna";
        this.button_tallenna.Size = new System.Drawing.Size(95, 27);
        this.button_tallenna.Click += new System.EventHandler(this.Button_tallennaClick);
        // 
        // button_poista
        // 
        this.button_poista.Location = new System.Drawing.Point(290, 245);
        this.button_poista.Name = "button_poista";
        this.button_poista.Size = new System.Drawing.Size(95, 27);
        this.button_poista.Click += new System.EventHandler(this.Button_poistaClick);
        // 
        // button_sulje
        // 
        this.button_sulje.Location = new System.Drawing.Point(395, 289);
        this.button_sulje.Name = "button_sulje";
        this.button_sulje.Size = new System.Drawing.Size(95, 27);
        this.button_sulje.BackColor = System.Drawing.Color.RoyalBlue;
        this.button_sulje.UseVisualStyleBackColor = false;
        this.button_sulje.Click += new System.EventHandler(this.Button_suljeClick);
        // 
        // statusStrip1
        // 
        this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] { this.status_teksti, this.progress_toiminto });
        this.statusStrip1.Location = new System.Drawing.Point(0, 328);
        this.statusStrip1.Name = "statusStrip1";
        this.statusStrip1.Size = new System.Drawing.Size(504, 22);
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
        // AbsenceForm
        // 
        this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.ClientSize = new System.Drawing.Size(504, 350);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
        this.MaximizeBox = false;
        this.Name = "Poissaololomake";
        this.Text = "Poissaolot";
        this.Controls.Add(this.statusStrip1);
        this.Controls.Add(this.button_sulje);
        this.Controls.Add(this.button_poista);
        this.Controls.Add(this.button_tallenna);
        this.Controls.Add(this.button_lisaa);
        this.Controls.Add(this.text_lisatietoja);
        this.Controls.Add(this.label_lisatietoja);
        this.Controls.Add(this.date_paattyy);
        this.Controls.Add(this.label_paattyy);
        this.Controls.Add(this.date_alkaa);
        this.Controls.Add(this.label_alkaa);
        this.Controls.Add(this.list_poissaolot);
        this.Controls.Add(this.label_poissaolot);
        this.Controls.Add(this.combo_tyontekija);
        this.Controls.Add(this.label_tyontekija);
        this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
        this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.AbsenceFormFormClosed);
        this.statusStrip1.ResumeLayout(false);
        this.statusStrip1.PerformLayout();
        this.ResumeLayout(false);
        this.PerformLayout();
    }
}
