using System.Windows.Forms;

partial class MainForm
{
    private System.ComponentModel.IContainer components = null;
    private MenuStrip menuStrip1;
    private ToolStripMenuItem menu_tiedosto;
    private ToolStripMenuItem menu_asetukset;
    private ToolStripMenuItem menu_varmuuskopio;
    private ToolStripMenuItem menu_lisenssi;
    private ToolStripMenuItem menu_kirjaudu;
    private ToolStripMenuItem menu_paivitykset;
    private ToolStripMenuItem menu_lopeta;
    private ToolStripMenuItem menu_nakyma;
    private ToolStripMenuItem menu_varausnakyma;
    private ToolStripMenuItem menu_painikkeet;
    private ToolStripMenuItem menu_henkilosto;
    private ToolStripMenuItem menu_tyontekijat;
    private ToolStripMenuItem menu_poissaolot;
    private ToolStripMenuItem menu_tyovuorot;
    private ToolStripMenuItem menu_aukiolot;
    private ToolStripMenuItem menu_rekisterit;
    private ToolStripMenuItem menu_varaushaku;
    private ToolStripMenuItem menu_asiakasryhmat;
    private ToolStripMenuItem menu_toimenpiteet;
    private ToolStripMenuItem menu_fysioselvitys;
    private ToolStripMenuItem menu_tuotteet;
    private ToolStripMenuItem menu_suorakorvaus;
    private StatusStrip statusStrip1;
    private ToolStripStatusLabel status_asiakas;
    private ToolStripProgressBar progress_synkro;

    protected override void Dispose(bool disposing)
    {
        if (disposing && (components != null))
        {
            components.Dispose();
        }
        // A closed main window is no longer the parent of new windows.
        if (Instance == this)
            Instance = null;
        base.Dispose(disposing);
    }

    private void InitializeComponent()
    {
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MainForm));
        this.menuStrip1 = new MenuStrip();
        this.menu_tiedosto = new ToolStripMenuItem();
        this.menu_asetukset = new ToolStripMenuItem();
        this.menu_varmuuskopio = new ToolStripMenuItem();
        this.menu_lisenssi = new ToolStripMenuItem();
        this.menu_kirjaudu = new ToolStripMenuItem();
        this.menu_paivitykset = new ToolStripMenuItem();
        this.menu_lopeta = new ToolStripMenuItem();
        this.menu_nakyma = new ToolStripMenuItem();
        this.menu_varausnakyma = new ToolStripMenuItem();
        this.menu_painikkeet = new ToolStripMenuItem();
        this.menu_henkilosto = new ToolStripMenuItem();
        this.menu_tyontekijat = new ToolStripMenuItem();
        this.menu_poissaolot = new ToolStripMenuItem();
        this.menu_tyovuorot = new ToolStripMenuItem();
        this.menu_aukiolot = new ToolStripMenuItem();
        this.menu_rekisterit = new ToolStripMenuItem();
        this.menu_varaushaku = new ToolStripMenuItem();
        this.menu_asiakasryhmat = new ToolStripMenuItem();
        this.menu_toimenpiteet = new ToolStripMenuItem();
        this.menu_fysioselvitys = new ToolStripMenuItem();
        this.menu_tuotteet = new ToolStripMenuItem();
        this.menu_suorakorvaus = new ToolStripMenuItem();
        this.statusStrip1 = new StatusStrip();
        this.status_asiakas = new ToolStripStatusLabel();
        this.progress_synkro = new ToolStripProgressBar();
        this.menuStrip1.SuspendLayout();
        this.statusStrip1.SuspendLayout();
        this.SuspendLayout();
        // 
        // menuStrip1
        // 
        this.menuStrip1.Items.AddRange(new ToolStripItem[] { this.menu_tiedosto, this.menu_nakyma, this.menu_henkilosto, this.menu_rekisterit });
        this.menuStrip1.Location = new System.Drawing.Point(0, 0);
        this.menuStrip1.Name = "menuStrip1";
        this.menuStrip1.Size = new System.Drawing.Size(1024, 24);
        this.menuStrip1.TabIndex = 1;
        // 
        // menu_tiedosto
        // 
        this.menu_tiedosto.DropDownItems.AddRange(new ToolStripItem[] { this.menu_asetukset, this.menu_varmuuskopio, this.menu_lisenssi, this.menu_kirjaudu, this.menu_paivitykset, new ToolStripSeparator(), this.menu_lopeta });
        this.menu_tiedosto.Name = "menu_tiedosto";
        this.menu_tiedosto.Text = "Tiedosto";
        this.menu_asetukset.Name = "menu_asetukset";
        this.menu_asetukset.Text = "Asetukset";
        this.menu_asetukset.Click += new System.EventHandler(this.Menu_asetuksetClick);
        this.menu_varmuuskopio.Name = "menu_varmuuskopio";
        this.menu_varmuuskopio.Text = "Varmuuskopiointi";
        this.menu_varmuuskopio.Click += new System.EventHandler(this.Menu_varmuuskopioClick);
        this.menu_lisenssi.Name = "menu_lisenssi";
        this.menu_lisenssi.Text = "Lisenssi";
        this.menu_lisenssi.Click += new System.EventHandler(this.Menu_lisenssiClick);
        this.menu_kirjaudu.Name = "menu_kirjaudu";
        this.menu_kirjaudu.Text = "Kirjaudu";
        this.menu_kirjaudu.Click += new System.EventHandler(this.Menu_kirjauduClick);
        this.menu_paivitykset.Name = "menu_paivitykset";
        this.menu_paivitykset.Text = "Tarkista päivitykset";
        this.menu_paivitykset.Click += new System.EventHandler(this.Menu_paivityksetClick);
        this.menu_lopeta.Name = "menu_lopeta";
        this.menu_lopeta.Text = "Lopeta";
        this.menu_lopeta.Click += new System.EventHandler(this.Menu_lopetaClick);
        // 
        // menu_nakyma
        // 
        this.menu_nakyma.DropDownItems.AddRange(new ToolStripItem[] { this.menu_varausnakyma, this.menu_painikkeet });
        this.menu_nakyma.Name = "menu_nakyma";
        this.menu_nakyma.Text = "Näkymä";
        this.menu_varausnakyma.Name = "menu_varausnakyma";
        this.menu_varausnakyma.Text = "Varausnäkymä";
        this.menu_varausnakyma.Click += new System.EventHandler(this.Menu_varausnakymaClick);
        this.menu_painikkeet.Name = "menu_painikkeet";
        this.menu_painikkeet.Text = "Painikkeet";
        this.menu_painikkeet.Click += new System.EventHandler(this.Menu_painikkeetClick);
        // 
        // menu_henkilosto
        // 
        this.menu_henkilosto.DropDownItems.AddRange(new ToolStripItem[] { this.menu_tyontekijat, this.menu_poissaolot, this.menu_tyovuorot, this.menu_aukiolot });
        this.menu_henkilosto.Name = "menu_henkilosto";
        this.menu_henkilosto.Text = "Henkilöstö";
        this.menu_tyontekijat.Name = "menu_tyontekijat";
        this.menu_tyontekijat.Text = "Työntekijät";
        this.menu_tyontekijat.Click += new System.EventHandler(this.Menu_tyontekijatClick);
        this.menu_poissaolot.Name = "menu_poissaolot";
        this.menu_poissaolot.Text = "Poissaolot";
        this.menu_poissaolot.Click += new System.EventHandler(this.Menu_poissaolotClick);
        this.menu_tyovuorot.Name = "menu_tyovuorot";
        this.menu_tyovuorot.Text = "Työryhmät ja työvuorot";
        this.menu_tyovuorot.Click += new System.EventHandler(this.Menu_tyovuorotClick);
        this.menu_aukiolot.Name = "menu_aukiolot";
        this.menu_aukiolot.Text = "Aukioloajat";
        this.menu_aukiolot.Click += new System.EventHandler(this.Menu_aukiolotClick);
        // 
        // menu_rekisterit
        // 
        this.menu_rekisterit.DropDownItems.AddRange(new ToolStripItem[] { this.menu_varaushaku, this.menu_asiakasryhmat, this.menu_toimenpiteet, this.menu_fysioselvitys, this.menu_tuotteet, this.menu_suorakorvaus });
        this.menu_rekisterit.Name = "menu_rekisterit";
        this.menu_rekisterit.Text = "Rekisterit";
        this.menu_varaushaku.Name = "menu_varaushaku";
        this.menu_varaushaku.Text = "Varaushaku";
        this.menu_varaushaku.Click += new System.EventHandler(this.Menu_varaushakuClick);
        this.menu_asiakasryhmat.Name = "menu_asiakasryhmat";
        this.menu_asiakasryhmat.Text = "Asiakasryhmät";
        this.menu_asiakasryhmat.Click += new System.EventHandler(this.Menu_asiakasryhmatClick);
        this.menu_toimenpiteet.Name = "menu_toimenpiteet";
        this.menu_toimenpiteet.Text = "Toimenpiteet";
        this.menu_toimenpiteet.Click += new System.EventHandler(this.Menu_toimenpiteetClick);
        this.menu_fysioselvitys.Name = "menu_fysioselvitys";
        this.menu_fysioselvitys.Text = "Fysioterapian selvityslomake";
        this.menu_fysioselvitys.Click += new System.EventHandler(this.Menu_fysioselvitysClick);
        this.menu_tuotteet.Name = "menu_tuotteet";
        this.menu_tuotteet.Text = "Tuotteet";
        this.menu_tuotteet.Click += new System.EventHandler(this.Menu_tuotteetClick);
        this.menu_suorakorvaus.Name = "menu_suorakorvaus";
        this.menu_suorakorvaus.Text = "Kela-suorakorvaus";
        this.menu_suorakorvaus.Click += new System.EventHandler(this.Menu_suorakorvausClick);
        // 
        // statusStrip1
        // 
        this.statusStrip1.Items.AddRange(new ToolStripItem[] { this.status_asiakas, this.progress_synkro });
        this.statusStrip1.Location = new System.Drawing.Point(0, 746);
        this.statusStrip1.Name = "statusStrip1";
        this.statusStrip1.Size = new System.Drawing.Size(1024, 22);
        this.statusStrip1.TabIndex = 2;
        this.status_asiakas.Name = "status_asiakas";
        this.status_asiakas.Spring = true;
        this.status_asiakas.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        this.progress_synkro.Name = "progress_synkro";
        this.progress_synkro.Maximum = 20;
        this.progress_synkro.Size = new System.Drawing.Size(100, 16);
        this.progress_synkro.Visible = false;
        // 
        // MainForm
        // 
        this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
        this.AutoScaleMode = AutoScaleMode.Font;
        this.ClientSize = new System.Drawing.Size(1024, 768);
        this.Controls.Add(this.statusStrip1);
        this.Controls.Add(this.menuStrip1);
        this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
        this.IsMdiContainer = true;
        this.MainMenuStrip = this.menuStrip1;
        this.Name = "MainForm";
        this.StartPosition = FormStartPosition.CenterScreen;
        this.Text = "Asiakashallinta";
        this.WindowState = FormWindowState.Maximized;
        this.Load += new System.EventHandler(this.MainFormLoad);
        this.Shown += new System.EventHandler(this.MainFormShown);
        this.FormClosed += new FormClosedEventHandler(this.MainFormFormClosed);
        this.menuStrip1.ResumeLayout(false);
        this.menuStrip1.PerformLayout();
        this.statusStrip1.ResumeLayout(false);
        this.statusStrip1.PerformLayout();
        this.ResumeLayout(false);
        this.PerformLayout();
    }
}
