/*
 * Searches customers, shows them in a grid and runs actions on the rows whose "valinta" box is
 * checked: opening one customer, printing address labels, marking customers deleted or restoring
 * them, creating invoices from unbilled billing transactions and starting a mass email. The search
 * criteria go to a CustomerSearchPresenter that is given this form. The public methods
 * SetSearchingState, ClearSearchingState, FillCustomerGrid and RemoveCustomerFromGrid fill and
 * update the grid from outside. The grid is bound to the DataTable in dataGridiin, and each bulk
 * action collects ids from checked cells, then maps each id back to a row of that table to build
 * Asiakas objects. Only one instance can exist at a time: the static avattu field is set in the
 * constructor, cleared on FormClosing, and a second construction while it is set throws.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using log4net;
using System.Drawing.Printing;
using System.Runtime.InteropServices;
using asiakashallinta;
using Utils.MessageBoxExLib;

/// <summary>
/// Luokka hakulomakkeelle.
/// </summary>
public class CustomerSearchForm : BrivavikForm
{
    /// <summary>
    /// Registration of the open form. The constructor throws while this is non-null, and
    /// FormClosing resets it so that a new form can be created after the old one closes. It is also
    /// exposed through OpenInstance.
    /// </summary>
    private static CustomerSearchForm avattu;
    private const Int32 WM_PAINT = 0xF;
    private System.ComponentModel.IContainer components;
    /// <summary>
    /// Table currently bound to the grid. Actions look up full customer rows here by asiakas_id,
    /// because most columns are hidden in the grid. It is null before the first fill and after
    /// FillCustomerGrid(null).
    /// </summary>
    private DataTable dataGridiin;
    /// <summary>
    /// Presenter that receives this form in the constructor and runs the searches; it is set to
    /// null when the form closes.
    /// </summary>
    private CustomerSearchPresenter kontrolleri;
    /// <summary>
    /// Running count of labels printed in the current print job. It is reset to 0 before Print, and
    /// PrintLabelPage reads it as the start index of each new page.
    /// </summary>
    private int tulostettuYhteensa;
    /// <summary>
    /// Customers queued for label printing, rebuilt each time the label button is pressed and read
    /// page by page by PrintLabelPage.
    /// </summary>
    private List<Asiakas> tulostettavat = new List<Asiakas>();
    private const Int32 WM_WINDOWPOSCHANGED = 0x47;
    private const Int32 WM_WINDOWPOSCHANGING = 0x46;
    private const Int32 WM_SETREDRAW = 11;
    private const Int32 WM_NCPAINT = 133;
    private const Int32 WM_SYNCPAINT = 136;
    private static readonly ILog log = LogManager.GetLogger(typeof(CustomerSearchForm));

    private System.Windows.Forms.Button buttonEmail;
    private System.Windows.Forms.HelpProvider helpProvider1;
    private System.Windows.Forms.Button button_laskuta;
    private System.Windows.Forms.CheckBox check_laskuttamattomat;
    private System.Windows.Forms.Button buttonPalauta;
    private System.Windows.Forms.CheckBox check_poistetut;
    private System.Windows.Forms.CheckBox check_edistynyt;
    private System.Windows.Forms.Label label_asiakasryhma;
    private System.Windows.Forms.ComboBox combo_asiakasryhma;
    private System.Windows.Forms.CheckBox check_vahvistamaton;
    private System.Windows.Forms.CheckBox check_normaalit;
    private System.Windows.Forms.Button button_poista_asiakkaat;
    private System.Windows.Forms.CheckBox check_tulosta_reunat;
    private System.Windows.Forms.GroupBox group_osoitetarrat;
    private System.Windows.Forms.Button button_poista_valinnat;
    private System.Windows.Forms.Button button_valitse_kaikki;
    private System.Windows.Forms.Button button_osoitetarrat;
    private System.Windows.Forms.ToolStripProgressBar toolStripProgressBar1;
    private System.Windows.Forms.DataGridView dataGrid_asiakas;
    private System.Windows.Forms.ToolStripStatusLabel toolStripStatusLabel1;
    private System.Windows.Forms.StatusStrip statusStrip1;
    private System.Windows.Forms.Button nappula_valitse;
    private System.Windows.Forms.Button nappula_peruuta;
    private System.Windows.Forms.Button nappula_hae;
    private System.Windows.Forms.TextBox boxi_hakuteksti;
    private System.Windows.Forms.Label label2;
    private System.Windows.Forms.Label label1;
    
    /// <summary>
    /// Muodostin.
    /// </summary>
    public CustomerSearchForm()
        : base()
    {
        // Guards the single-instance rule with a plain Exception, so a second form can only be
        // built after the first one has cleared avattu on closing.
        if (avattu != null)
        {
            throw new Exception();
            // Ohjelmisto virhe
        }
        
        //
        // Windows Form Designer support.
        //
        InitializeComponent();

        // Runs after InitializeComponent so the translated captions replace the designer's default
        // texts.
        paivitaTekstit();
        
        // Avaa
        avattu = this;
        
        // The CheckedChanged handler is already wired at this point. If the stored value differs
        // from the unchecked default, this raises Check_edistynytCheckedChanged, which writes the
        // same value back and saves the settings.
        this.check_edistynyt.Checked = Settings.CustomerSearchFormAdvanced;
        
        // Permission level 0 disables deleting and restoring outright. Levels 1 and 2 are checked
        // per customer later in Button_poista_asiakkaatClick.
        if (Kayttooikeudet.AsiakaskortistonMuutokset(0) == 0)
        {
            this.button_poista_asiakkaat.Enabled=false;
            this.buttonPalauta.Enabled = false;
        }
        
        // The presenter is created only after the controls exist, since it is handed this form.
        kontrolleri = new CustomerSearchPresenter(this);
        // Full-row selection is required because the select button and the double-click handler
        // read SelectedRows[0].
        dataGrid_asiakas.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
        // Without the empty new-row placeholder, loops over dataGrid_asiakas.Rows see only data
        // rows.
        dataGrid_asiakas.AllowUserToAddRows = false;
        this.MinimizeBox = false;
        this.MaximizeBox = false;
        
        // When the license does not allow showing deleted customers, the show-deleted filter and
        // the restore button are both hidden.
        if (!LicenseForm.SalliPoistettujenNaytto)
        {
            check_poistetut.Visible=false;
            buttonPalauta.Visible=false;
        }
        
        // Entry with group id 0 comes first. Nappula_haeClick treats index 0 as "no group filter"
        // and sends 0.
        Asiakasryhma defaultryhma = new Asiakasryhma();
        defaultryhma.Asiakasryhma_id = 0;
        defaultryhma.Nimi = Translator.Translate("Asiakashakulomake", "kaikki_asiakkaat");
        combo_asiakasryhma.Items.Add(defaultryhma);
        combo_asiakasryhma.SelectedIndex=0;
        
        // If the groups fail to load, the error is logged and shown in a dialog, but the form
        // still opens with only the "all customers" entry.
        try
        {
            ICustomerGroupService helper = ServiceFactory.GetCustomerGroupService();
            List<Asiakasryhma> asiakasryhmat = helper.annaKaikki();
            
            for (int i = 0; i < asiakasryhmat.Count; ++i)
            {
                // Groups marked Poistettu == 1 are left out so they cannot be chosen as a filter.
                if (1 == asiakasryhmat[i].Poistettu)
                {
                    continue;
                }
                
                this.combo_asiakasryhma.Items.Add(asiakasryhmat[i]);
            }

        }
        catch (Exception exs)
        {
            (LogManager.GetLogger(typeof(CustomerSearchForm)) as ILog).Error(exs.ToString());
            Huomiolomake huom_lomake = new Huomiolomake(exs);
            huom_lomake.ShowDialog();
        }
    }
    
    /// <summary>
    /// Sets every caption from translator keys in the "Asiakashakulomake" section, except the
    /// status text, which comes from the shared "Yleiset" section. It runs once, from the
    /// constructor.
    /// </summary>
    private void paivitaTekstit()
    {
        this.Text = Translator.Translate("Asiakashakulomake", "form_otsikko");
        toolStripStatusLabel1.Text = Translator.Translate("Yleiset", "status_normaalitila");
        group_osoitetarrat.Text = Translator.Translate("Asiakashakulomake", "group_osoitetarrat");
        label1.Text = Translator.Translate("Asiakashakulomake", "label_otsikko");
        label2.Text = Translator.Translate("Asiakashakulomake", "label_jata_tyhjaksi");
        label_asiakasryhma.Text = Translator.Translate("Asiakashakulomake", "label_asiakasryhma");
        nappula_hae.Text = Translator.Translate("Asiakashakulomake", "button_hae");
        nappula_peruuta.Text = Translator.Translate("Asiakashakulomake", "button_sulje");
        nappula_valitse.Text = Translator.Translate("Asiakashakulomake", "button_valitse");
        button_osoitetarrat.Text = Translator.Translate("Asiakashakulomake", "button_osoitetarrat");
        button_valitse_kaikki.Text = Translator.Translate("Asiakashakulomake", "button_valitse_kaikki");
        button_poista_valinnat.Text = Translator.Translate("Asiakashakulomake", "button_poista_valinnat");
        button_poista_asiakkaat.Text = Translator.Translate("Asiakashakulomake", "button_poista_asiakkaat");
        check_tulosta_reunat.Text = Translator.Translate("Asiakashakulomake", "check_tulosta_reunat");
        check_normaalit.Text = Translator.Translate("Asiakashakulomake", "check_normaalit");
        check_vahvistamaton.Text = Translator.Translate("Asiakashakulomake", "check_vahvistamattomat");
        check_edistynyt.Text = Translator.Translate("Asiakashakulomake", "check_edistynyt");
        check_poistetut.Text = Translator.Translate("Asiakashakulomake", "check_poistetut");
        buttonPalauta.Text = Translator.Translate("Asiakashakulomake", "button_palauta");
        check_laskuttamattomat.Text = Translator.Translate("Asiakashakulomake", "check_laskuttamattomat");
        button_laskuta.Text = Translator.Translate("Asiakashakulomake", "button_laskuta");
        buttonEmail.Text = Translator.Translate("Asiakashakulomake", "button_email");
    }

    #region System metodeja
    
    /// <summary>
    /// Disposes the designer's components container when disposing managed resources, then lets the
    /// base form release the rest.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
        if (disposing)
        {
            if (null != components)
            {
                components.Dispose();
            }
        }
        base.Dispose(disposing);
    }
    
    /// <summary>
    /// Designer layout. It also wires the grid's Sorted, RowEnter, RowLeave, double-click and
    /// DataBindingComplete events, the button clicks, and the form's Shown and FormClosing events.
    /// The select button starts disabled. The search button is the AcceptButton, so Enter in the
    /// search box runs a search. Help keywords point into Asiakashallinta.chm.
    /// </summary>
    private void InitializeComponent()
    {
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CustomerSearchForm));
        this.nappula_valitse = new System.Windows.Forms.Button();
        this.nappula_peruuta = new System.Windows.Forms.Button();
        this.label1 = new System.Windows.Forms.Label();
        this.nappula_hae = new System.Windows.Forms.Button();
        this.boxi_hakuteksti = new System.Windows.Forms.TextBox();
        this.label2 = new System.Windows.Forms.Label();
        this.statusStrip1 = new System.Windows.Forms.StatusStrip();
        this.toolStripStatusLabel1 = new System.Windows.Forms.ToolStripStatusLabel();
        this.toolStripProgressBar1 = new System.Windows.Forms.ToolStripProgressBar();
        this.dataGrid_asiakas = new System.Windows.Forms.DataGridView();
        this.button_osoitetarrat = new System.Windows.Forms.Button();
        this.group_osoitetarrat = new System.Windows.Forms.GroupBox();
        this.buttonEmail = new System.Windows.Forms.Button();
        this.button_laskuta = new System.Windows.Forms.Button();
        this.buttonPalauta = new System.Windows.Forms.Button();
        this.button_poista_asiakkaat = new System.Windows.Forms.Button();
        this.check_tulosta_reunat = new System.Windows.Forms.CheckBox();
        this.button_poista_valinnat = new System.Windows.Forms.Button();
        this.button_valitse_kaikki = new System.Windows.Forms.Button();
        this.check_normaalit = new System.Windows.Forms.CheckBox();
        this.check_vahvistamaton = new System.Windows.Forms.CheckBox();
        this.combo_asiakasryhma = new System.Windows.Forms.ComboBox();
        this.label_asiakasryhma = new System.Windows.Forms.Label();
        this.check_edistynyt = new System.Windows.Forms.CheckBox();
        this.check_poistetut = new System.Windows.Forms.CheckBox();
        this.check_laskuttamattomat = new System.Windows.Forms.CheckBox();
        this.helpProvider1 = new System.Windows.Forms.HelpProvider();
        this.statusStrip1.SuspendLayout();
        ((System.ComponentModel.ISupportInitialize)(this.dataGrid_asiakas)).BeginInit();
        this.group_osoitetarrat.SuspendLayout();
        this.SuspendLayout();
        // 
        // nappula_valitse
        // 
        this.nappula_valitse.Anchor = ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right));
        this.nappula_valitse.BackColor = System.Drawing.Color.Lime;
        this.nappula_valitse.Enabled = false;
        this.nappula_valitse.FlatAppearance.BorderColor = System.Drawing.Color.White;
        this.nappula_valitse.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.helpProvider1.SetHelpKeyword(this.nappula_valitse, "asiakashaku.htm#asiakasHaku_naytaAsiakas");
        this.helpProvider1.SetHelpNavigator(this.nappula_valitse, System.Windows.Forms.HelpNavigator.Topic);
        this.nappula_valitse.Location = new System.Drawing.Point(809, 448);
        this.nappula_valitse.Name = "nappula_valitse";
        this.helpProvider1.SetShowHelp(this.nappula_valitse, true);
        this.nappula_valitse.Size = new System.Drawing.Size(167, 31);
        this.nappula_valitse.TabIndex = 9;
        this.nappula_valitse.Text = "Valitse";
        this.nappula_valitse.UseVisualStyleBackColor = false;
        this.nappula_valitse.Click += new System.EventHandler(this.Nappula_valitseClick);
        // 
        // nappula_peruuta
        // 
        this.nappula_peruuta.Anchor = ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right));
        this.nappula_peruuta.BackColor = System.Drawing.Color.RoyalBlue;
        this.nappula_peruuta.FlatAppearance.BorderColor = System.Drawing.Color.White;
        this.nappula_peruuta.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.nappula_peruuta.Location = new System.Drawing.Point(809, 485);
        this.nappula_peruuta.Name = "nappula_peruuta";
        this.nappula_peruuta.Size = new System.Drawing.Size(167, 31);
        this.nappula_peruuta.TabIndex = 11;
        this.nappula_peruuta.Text = "Peruuta";
        this.nappula_peruuta.UseVisualStyleBackColor = false;
        this.nappula_peruuta.Click += new System.EventHandler(this.Nappula_peruutaClick);
        // 
        // label1
        // 
        this.label1.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.label1.Location = new System.Drawing.Point(12, 3);
        this.label1.Name = "label1";
        this.label1.Size = new System.Drawing.Size(258, 23);
        this.label1.TabIndex = 12;
        this.label1.Text = "Hae asiakasta";
        // 
        // nappula_hae
        // 
        this.nappula_hae.Anchor = ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left));
        this.nappula_hae.BackColor = System.Drawing.Color.DeepSkyBlue;
        this.nappula_hae.FlatAppearance.BorderColor = System.Drawing.Color.White;
        this.nappula_hae.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.nappula_hae.Location = new System.Drawing.Point(559, 485);
        this.nappula_hae.Name = "nappula_hae";
        this.nappula_hae.Size = new System.Drawing.Size(78, 31);
        this.nappula_hae.TabIndex = 13;
        this.nappula_hae.Text = "Hae";
        this.nappula_hae.UseVisualStyleBackColor = false;
        this.nappula_hae.Click += new System.EventHandler(this.Nappula_haeClick);
        // 
        // boxi_hakuteksti
        // 
        this.boxi_hakuteksti.Anchor = ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left));
        this.boxi_hakuteksti.Location = new System.Drawing.Point(287, 491);
        this.boxi_hakuteksti.MaxLength = 50;
        this.boxi_hakuteksti.Name = "boxi_hakuteksti";
        this.boxi_hakuteksti.Size = new System.Drawing.Size(266, 20);
        this.boxi_hakuteksti.TabIndex = 14;
        // 
        // label2
        // 
        this.label2.Anchor = ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left));
        this.label2.Location = new System.Drawing.Point(287, 467);
        this.label2.Name = "label2";
        this.label2.Size = new System.Drawing.Size(302, 14);
        this.label2.TabIndex = 15;
        this.label2.Text = "Jätä hakukenttä tyhjäksi, jos haluat koko asiakaslistauksen.";
        // 
        // statusStrip1
        // 
        this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
        this.toolStripStatusLabel1,
        this.toolStripProgressBar1});
        this.statusStrip1.Location = new System.Drawing.Point(0, 526);
        this.statusStrip1.Name = "statusStrip1";
        this.statusStrip1.Size = new System.Drawing.Size(988, 22);
        this.statusStrip1.TabIndex = 16;
        this.statusStrip1.Text = "statusStrip1";
        // 
        // toolStripStatusLabel1
        // 
        this.toolStripStatusLabel1.Name = "toolStripStatusLabel1";
        this.toolStripStatusLabel1.Size = new System.Drawing.Size(42, 17);
        this.toolStripStatusLabel1.Text = "Valmis";
        // 
        // toolStripProgressBar1
        // 
        this.toolStripProgressBar1.Name = "toolStripProgressBar1";
        this.toolStripProgressBar1.Size = new System.Drawing.Size(100, 16);
        this.toolStripProgressBar1.Visible = false;
        // 
        // dataGrid_asiakas
        // 
        this.dataGrid_asiakas.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
        | System.Windows.Forms.AnchorStyles.Left) 
        | System.Windows.Forms.AnchorStyles.Right)));
        this.dataGrid_asiakas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
        this.dataGrid_asiakas.Location = new System.Drawing.Point(12, 27);
        this.dataGrid_asiakas.MultiSelect = false;
        this.dataGrid_asiakas.Name = "dataGrid_asiakas";
        this.dataGrid_asiakas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
        this.dataGrid_asiakas.Size = new System.Drawing.Size(964, 314);
        this.dataGrid_asiakas.TabIndex = 17;
        this.dataGrid_asiakas.Sorted += new System.EventHandler(this.DataGrid_Sorted);
        this.dataGrid_asiakas.RowEnter += new System.Windows.Forms.DataGridViewCellEventHandler(this.DataGrid_RowEnter);
        this.dataGrid_asiakas.RowLeave += new System.Windows.Forms.DataGridViewCellEventHandler(this.DataGrid_PiilotaValitse);
        this.dataGrid_asiakas.CellMouseDoubleClick += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.DataGrid_asiakasCellMouseDoubleClick);
        this.dataGrid_asiakas.DataBindingComplete += new System.Windows.Forms.DataGridViewBindingCompleteEventHandler(this.DataGrid_asiakasDataBindingComplete);
        // 
        // button_osoitetarrat
        // 
        this.button_osoitetarrat.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.helpProvider1.SetHelpKeyword(this.button_osoitetarrat, "asiakashaku.htm#asiakasHaku_tulostaTarrat");
        this.helpProvider1.SetHelpNavigator(this.button_osoitetarrat, System.Windows.Forms.HelpNavigator.Topic);
        this.button_osoitetarrat.Location = new System.Drawing.Point(6, 49);
        this.button_osoitetarrat.Name = "button_osoitetarrat";
        this.helpProvider1.SetShowHelp(this.button_osoitetarrat, true);
        this.button_osoitetarrat.Size = new System.Drawing.Size(158, 23);
        this.button_osoitetarrat.TabIndex = 18;
        this.button_osoitetarrat.Text = "tulosta osoitetarroja";
        this.button_osoitetarrat.UseVisualStyleBackColor = true;
        this.button_osoitetarrat.Click += new System.EventHandler(this.Button_osoitetarratClick);
        // 
        // group_osoitetarrat
        // 
        this.group_osoitetarrat.Anchor = ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left));
        this.group_osoitetarrat.BackColor = System.Drawing.Color.Lavender;
        this.group_osoitetarrat.Controls.Add(this.buttonEmail);
        this.group_osoitetarrat.Controls.Add(this.button_laskuta);
        this.group_osoitetarrat.Controls.Add(this.buttonPalauta);
        this.group_osoitetarrat.Controls.Add(this.button_poista_asiakkaat);
        this.group_osoitetarrat.Controls.Add(this.check_tulosta_reunat);
        this.group_osoitetarrat.Controls.Add(this.button_osoitetarrat);
        this.helpProvider1.SetHelpNavigator(this.group_osoitetarrat, System.Windows.Forms.HelpNavigator.Topic);
        this.group_osoitetarrat.Location = new System.Drawing.Point(12, 376);
        this.group_osoitetarrat.Name = "group_osoitetarrat";
        this.helpProvider1.SetShowHelp(this.group_osoitetarrat, true);
        this.group_osoitetarrat.Size = new System.Drawing.Size(258, 140);
        this.group_osoitetarrat.TabIndex = 19;
        this.group_osoitetarrat.TabStop = false;
        this.group_osoitetarrat.Text = "valinnat";
        // 
        // buttonEmail
        // 
        this.buttonEmail.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.buttonEmail.Location = new System.Drawing.Point(170, 78);
        this.buttonEmail.Name = "buttonEmail";
        this.buttonEmail.Size = new System.Drawing.Size(82, 23);
        this.buttonEmail.TabIndex = 24;
        this.buttonEmail.Text = "email";
        this.buttonEmail.UseVisualStyleBackColor = true;
        this.buttonEmail.Click += new System.EventHandler(this.ButtonEmailClick);
        // 
        // button_laskuta
        // 
        this.button_laskuta.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.helpProvider1.SetHelpKeyword(this.button_laskuta, "asiakashaku.htm#asiakasHaku_laskuta");
        this.helpProvider1.SetHelpNavigator(this.button_laskuta, System.Windows.Forms.HelpNavigator.Topic);
        this.button_laskuta.Location = new System.Drawing.Point(170, 49);
        this.button_laskuta.Name = "button_laskuta";
        this.helpProvider1.SetShowHelp(this.button_laskuta, true);
        this.button_laskuta.Size = new System.Drawing.Size(82, 23);
        this.button_laskuta.TabIndex = 23;
        this.button_laskuta.Text = "laskuta";
        this.button_laskuta.UseVisualStyleBackColor = true;
        this.button_laskuta.Click += new System.EventHandler(this.Button_laskutaClick);
        // 
        // buttonPalauta
        // 
        this.buttonPalauta.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.helpProvider1.SetHelpKeyword(this.buttonPalauta, "asiakashaku.htm#asiakasHaku_palautaPoistetut");
        this.helpProvider1.SetHelpNavigator(this.buttonPalauta, System.Windows.Forms.HelpNavigator.Topic);
        this.buttonPalauta.Location = new System.Drawing.Point(6, 106);
        this.buttonPalauta.Name = "buttonPalauta";
        this.helpProvider1.SetShowHelp(this.buttonPalauta, true);
        this.buttonPalauta.Size = new System.Drawing.Size(158, 23);
        this.buttonPalauta.TabIndex = 22;
        this.buttonPalauta.Text = "palauta";
        this.buttonPalauta.UseVisualStyleBackColor = true;
        this.buttonPalauta.Click += new System.EventHandler(this.ButtonPalautaClick);
        // 
        // button_poista_asiakkaat
        // 
        this.button_poista_asiakkaat.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.helpProvider1.SetHelpKeyword(this.button_poista_asiakkaat, "asiakashaku.htm#asiakasHaku_poistaAsiakas");
        this.helpProvider1.SetHelpNavigator(this.button_poista_asiakkaat, System.Windows.Forms.HelpNavigator.Topic);
        this.button_poista_asiakkaat.Location = new System.Drawing.Point(6, 78);
        this.button_poista_asiakkaat.Name = "button_poista_asiakkaat";
        this.helpProvider1.SetShowHelp(this.button_poista_asiakkaat, true);
        this.button_poista_asiakkaat.Size = new System.Drawing.Size(158, 23);
        this.button_poista_asiakkaat.TabIndex = 21;
        this.button_poista_asiakkaat.Text = "poista asiakkaat";
        this.button_poista_asiakkaat.UseVisualStyleBackColor = true;
        this.button_poista_asiakkaat.Click += new System.EventHandler(this.Button_poista_asiakkaatClick);
        // 
        // check_tulosta_reunat
        // 
        this.check_tulosta_reunat.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.helpProvider1.SetHelpKeyword(this.check_tulosta_reunat, "asiakashaku.htm#asiakasHaku_tulostaKehykset");
        this.helpProvider1.SetHelpNavigator(this.check_tulosta_reunat, System.Windows.Forms.HelpNavigator.Topic);
        this.check_tulosta_reunat.Location = new System.Drawing.Point(6, 19);
        this.check_tulosta_reunat.Name = "check_tulosta_reunat";
        this.helpProvider1.SetShowHelp(this.check_tulosta_reunat, true);
        this.check_tulosta_reunat.Size = new System.Drawing.Size(158, 24);
        this.check_tulosta_reunat.TabIndex = 19;
        this.check_tulosta_reunat.Text = "tulosta reunat";
        this.check_tulosta_reunat.UseVisualStyleBackColor = true;
        // 
        // button_poista_valinnat
        // 
        this.button_poista_valinnat.Anchor = ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left));
        this.button_poista_valinnat.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.button_poista_valinnat.Location = new System.Drawing.Point(150, 347);
        this.button_poista_valinnat.Name = "button_poista_valinnat";
        this.button_poista_valinnat.Size = new System.Drawing.Size(120, 23);
        this.button_poista_valinnat.TabIndex = 20;
        this.button_poista_valinnat.Text = "poista valinnat";
        this.button_poista_valinnat.UseVisualStyleBackColor = true;
        this.button_poista_valinnat.Click += new System.EventHandler(this.Button_poista_valinnatClick);
        // 
        // button_valitse_kaikki
        // 
        this.button_valitse_kaikki.Anchor = ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left));
        this.button_valitse_kaikki.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
        this.button_valitse_kaikki.Location = new System.Drawing.Point(12, 347);
        this.button_valitse_kaikki.Name = "button_valitse_kaikki";
        this.button_valitse_kaikki.Size = new System.Drawing.Size(120, 23);
        this.button_valitse_kaikki.TabIndex = 19;
        this.button_valitse_kaikki.Text = "valitse kaikki";
        this.button_valitse_kaikki.UseVisualStyleBackColor = true;
        this.button_valitse_kaikki.Click += new System.EventHandler(this.Button_valitse_kaikkiClick);
        // 
        // check_normaalit
        // 
        this.check_normaalit.Anchor = ((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left));
        this.check_normaalit.Checked = true;
        this.check_normaalit.CheckState = System.Windows.Forms.CheckState.Checked;
        this.helpProvider1.SetHelpKeyword(this.check_normaalit, "asiakashaku.htm#asiakasHaku_naytaNormaalit");
        this.helpProvider1.SetHelpNavigator(this.check_normaalit, System.Windows.Forms.HelpNavigator.Topic);
        this.check_normaalit.Location = new System.Drawing.Point(287, 353);
        this.check_normaalit.Name = "check_normaalit";
        this.helpProvider1.SetShowHelp(this.check_normaalit, true);
        this.check_normaalit.Size = new System.Drawing.Size(322, 18);
        this.check_normaalit.TabIndex = 20;
        this.check_normaalit.Text = "normaali asiakas";
        this.check_normaalit.UseVisualStyleBackColor = true;
        // 
        // check_vahvistamaton
        // 
        this.check_vahvistamaton.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
        this.check_vahvistamaton.Checked = true;
        this.check_vahvistamaton.CheckState = System.Windows.Forms.CheckState.Checked;
        this.helpProvider1.SetHelpKeyword(this.check_vahvistamaton, "asiakashaku.htm#asiakasHaku_naytaEsitaytetyt");
        this.helpProvider1.SetHelpNavigator(this.check_vahvistamaton, System.Windows.Forms.HelpNavigator.Topic);
        this.check_vahvistamaton.Location = new System.Drawing.Point(287, 374);
        this.check_vahvistamaton.Name = "check_vahvistamaton";
        this.helpProvider1.SetShowHelp(this.check_vahvistamaton, true);
        this.check_vahvistamaton.Size = new System.Drawing.Size(322, 18);
        this.check_vahvistamaton.TabIndex = 21;
        this.check_vahvistamaton.Text = "vahvistamaton asiakas";
        this.check_vahvistamaton.UseVisualStyleBackColor = true;
        // 
        // combo_asiakasryhma
        // 
        this.combo_asiakasryhma.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
        this.combo_asiakasryhma.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
        this.combo_asiakasryhma.FormattingEnabled = true;
        this.helpProvider1.SetHelpKeyword(this.combo_asiakasryhma, "asiakashaku.htm#asiakasHaku_asiakasryhma");
        this.helpProvider1.SetHelpNavigator(this.combo_asiakasryhma, System.Windows.Forms.HelpNavigator.Topic);
        this.combo_asiakasryhma.Location = new System.Drawing.Point(418, 441);
        this.combo_asiakasryhma.Name = "combo_asiakasryhma";
        this.helpProvider1.SetShowHelp(this.combo_asiakasryhma, true);
        this.combo_asiakasryhma.Size = new System.Drawing.Size(135, 21);
        this.combo_asiakasryhma.TabIndex = 22;
        // 
        // label_asiakasryhma
        // 
        this.label_asiakasryhma.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
        this.label_asiakasryhma.Location = new System.Drawing.Point(287, 443);
        this.label_asiakasryhma.Name = "label_asiakasryhma";
        this.label_asiakasryhma.Size = new System.Drawing.Size(125, 14);
        this.label_asiakasryhma.TabIndex = 23;
        this.label_asiakasryhma.Text = "asiakasryhma";
        this.label_asiakasryhma.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
        // 
        // check_edistynyt
        // 
        this.check_edistynyt.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
        this.helpProvider1.SetHelpKeyword(this.check_edistynyt, "asiakashaku.htm#asiakasHaku_edistynytKaytto");
        this.helpProvider1.SetHelpNavigator(this.check_edistynyt, System.Windows.Forms.HelpNavigator.Topic);
        this.check_edistynyt.Location = new System.Drawing.Point(809, 352);
        this.check_edistynyt.Name = "check_edistynyt";
        this.helpProvider1.SetShowHelp(this.check_edistynyt, true);
        this.check_edistynyt.Size = new System.Drawing.Size(167, 24);
        this.check_edistynyt.TabIndex = 24;
        this.check_edistynyt.Text = "edistynyt";
        this.check_edistynyt.UseVisualStyleBackColor = true;
        this.check_edistynyt.CheckedChanged += new System.EventHandler(this.Check_edistynytCheckedChanged);
        // 
        // check_poistetut
        // 
        this.check_poistetut.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
        this.helpProvider1.SetHelpKeyword(this.check_poistetut, "asiakashaku.htm#asiakasHaku_naytaPoistetut");
        this.helpProvider1.SetHelpNavigator(this.check_poistetut, System.Windows.Forms.HelpNavigator.Topic);
        this.check_poistetut.Location = new System.Drawing.Point(287, 395);
        this.check_poistetut.Name = "check_poistetut";
        this.helpProvider1.SetShowHelp(this.check_poistetut, true);
        this.check_poistetut.Size = new System.Drawing.Size(266, 18);
        this.check_poistetut.TabIndex = 25;
        this.check_poistetut.Text = "poistetut";
        this.check_poistetut.UseVisualStyleBackColor = true;
        // 
        // check_laskuttamattomat
        // 
        this.check_laskuttamattomat.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
        this.helpProvider1.SetHelpKeyword(this.check_laskuttamattomat, "asiakashaku.htm#asiakasHaku_laskuttamattomat");
        this.helpProvider1.SetHelpNavigator(this.check_laskuttamattomat, System.Windows.Forms.HelpNavigator.Topic);
        this.check_laskuttamattomat.Location = new System.Drawing.Point(287, 417);
        this.check_laskuttamattomat.Name = "check_laskuttamattomat";
        this.helpProvider1.SetShowHelp(this.check_laskuttamattomat, true);
        this.check_laskuttamattomat.Size = new System.Drawing.Size(350, 18);
        this.check_laskuttamattomat.TabIndex = 26;
        this.check_laskuttamattomat.Text = "laskuttamattomat";
        this.check_laskuttamattomat.UseVisualStyleBackColor = true;
        // 
        // helpProvider1
        // 
        this.helpProvider1.HelpNamespace = "Asiakashallinta.chm";
        // 
        // CustomerSearchForm
        // 
        this.AcceptButton = this.nappula_hae;
        this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.ClientSize = new System.Drawing.Size(988, 548);
        this.Controls.Add(this.check_laskuttamattomat);
        this.Controls.Add(this.check_poistetut);
        this.Controls.Add(this.button_poista_valinnat);
        this.Controls.Add(this.check_edistynyt);
        this.Controls.Add(this.button_valitse_kaikki);
        this.Controls.Add(this.label_asiakasryhma);
        this.Controls.Add(this.combo_asiakasryhma);
        this.Controls.Add(this.check_vahvistamaton);
        this.Controls.Add(this.check_normaalit);
        this.Controls.Add(this.group_osoitetarrat);
        this.Controls.Add(this.dataGrid_asiakas);
        this.Controls.Add(this.statusStrip1);
        this.Controls.Add(this.label2);
        this.Controls.Add(this.boxi_hakuteksti);
        this.Controls.Add(this.nappula_hae);
        this.Controls.Add(this.label1);
        this.Controls.Add(this.nappula_peruuta);
        this.Controls.Add(this.nappula_valitse);
        this.HelpButton = true;
        this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
        this.Location = new System.Drawing.Point(10, 10);
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.MinimumSize = new System.Drawing.Size(840, 400);
        this.Name = "Asiakashakulomake";
        this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
        this.Text = "Asiakashakulomake";
        this.TopMost = true;
        this.Shown += new System.EventHandler(this.AsiakashakulomakeShown);
        this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.AsiakashakulomakeFormClosing);
        this.statusStrip1.ResumeLayout(false);
        this.statusStrip1.PerformLayout();
        ((System.ComponentModel.ISupportInitialize)(this.dataGrid_asiakas)).EndInit();
        this.group_osoitetarrat.ResumeLayout(false);
        this.ResumeLayout(false);
        this.PerformLayout();
    }
    #endregion
    
    #region Ominaisuudet
    
    /// <summary>
    /// Win32 MoveWindow from user32.dll; it returns nonzero on success.
    /// </summary>
    [DllImport("user32.dll", EntryPoint = "MoveWindow", CharSet = CharSet.Auto)]
    private static extern int MoveWindow(IntPtr hWnd, Int32 x, Int32 y, Int32 width, Int32 height, Boolean repaint);

    /// <summary>
    /// Nykyinen instanssi. Null jos ei avattu.
    /// </summary>
    public static CustomerSearchForm OpenInstance
    {
        // The setter lets outside code change the registration that the constructor's
        // single-instance guard checks.
        get { return avattu; }
        set { avattu = value; }
    }
    
    #endregion
    
    #region Metodeja

    /// <summary>
    /// Peittää UI:n taustalla tapahtuvien toimenpiteiden ajaksi.
    /// </summary>
    public void SetSearchingState()
    {
        // The three action buttons stay disabled until ClearSearchingState; only the search and
        // cancel buttons are re-enabled there.
        nappula_valitse.Enabled = false;
        nappula_peruuta.Enabled = false;
        nappula_hae.Enabled = false;

        toolStripProgressBar1.Visible = true;
        // The bar is set to a fixed 50 as a busy indicator, not as measured progress.
        toolStripProgressBar1.Value = 50;
        toolStripStatusLabel1.Text = Translator.Translate("Yleiset", "status_haku");
        // Update repaints the status strip immediately, so the searching text appears even while
        // the UI thread stays busy with the work.
        statusStrip1.Update();
    }

    /// <summary>
    /// Paljastaa UI:n. Toiminnon on oltava päättynyt.
    /// </summary>
    public void ClearSearchingState()
    {
        // The select button is not re-enabled here; it follows row selection through RowEnter and
        // RowLeave.
        nappula_peruuta.Enabled = true;
        nappula_hae.Enabled = true;

        toolStripProgressBar1.Visible = false;
        toolStripStatusLabel1.Text = Translator.Translate("Yleiset", "status_normaalitila");
    }

    /// <summary>
    /// Asettaa hakuasiakkaat gridiin.
    /// </summary>
    /// <param name="asiakkaat">Lista asiakkaista.</param>
    public void asetaAsiakkaatGridiin(List<Asiakas> asiakkaat)
    {
        // Passes three empty lists, so every row gets 0 reservations and 0 visits and no note
        // text.
        FillCustomerGrid(AppUtilities.ToDataTable(asiakkaat), new List<LaskutettuVaraus>(), new List<LaskutettuVaraus>(), new List<LaskutettuVaraus>());
    }

    /// <summary>
    /// Asettaa hakuasiakkaat gridiin.
    /// </summary>
    /// <param name="taulukko">Taulukko asiakkaista.</param>
    public void FillCustomerGrid(DataTable taulukko, List<LaskutettuVaraus> varaustenmaara, List<LaskutettuVaraus> kayntienmaara, List<LaskutettuVaraus> tapahtumat)
    {
        // A null table only clears the binding and returns, before the column work below that
        // needs a table.
        if (null==taulukko)
        {
            dataGridiin = taulukko;
            this.dataGrid_asiakas.DataSource = dataGridiin;
            dataGrid_asiakas.Refresh();
            return;
        }
        
        // Unbinding and clearing first removes the previous checkbox column and visibility
        // settings before the new columns are generated.
        dataGrid_asiakas.DataSource = null;
        dataGrid_asiakas.Columns.Clear();
        
        // The five extra columns are added to the caller's table itself. A table must not be
        // passed in twice, since adding an existing column name throws.
        DataColumn piilosulkee = new DataColumn("asiakas_id_naytettava");
        taulukko.Columns.Add(piilosulkee);
        
        piilosulkee = new DataColumn("varaukset");
        taulukko.Columns.Add(piilosulkee);
        
        piilosulkee = new DataColumn("kaynnit");
        taulukko.Columns.Add(piilosulkee);
        
        piilosulkee = new DataColumn("huomioitavaa");
        taulukko.Columns.Add(piilosulkee);
        
        piilosulkee = new DataColumn("tyontekija");
        taulukko.Columns.Add(piilosulkee);
        
        if (Settings.Asiakaslomake_uusi_nakyma)
        {
            taulukko.Columns["teksti5"].SetOrdinal(2);
        }
        taulukko.Columns["aikatunniste"].SetOrdinal(taulukko.Columns.Count - 1);
        
        foreach (DataRow rivi in taulukko.Rows)
        {
            // Both ids are read through ToString, so the columns must exist and hold numbers; a
            // DBNull value becomes an empty string, and Convert.ToInt32 throws on it.
            Int32 asiakas_id = Convert.ToInt32(rivi["asiakas_id"].ToString());
            Int32 tyotekija_id = Convert.ToInt32(rivi["tyontekija_id"].ToString());
            
            // Shows the absolute value, so an id of -42 appears as 42, while the signed id stays
            // in asiakas_id for every lookup.
            rivi["asiakas_id_naytettava"] = Math.Abs(asiakas_id);
            rivi["varaukset"] = 0;
            rivi["kaynnit"] = 0;
            
            // Each entry is matched by comparing its Varaus_id with the customer id, and its
            // Toimipiste_id is written as the count, first match wins. For example, {Varaus_id =
            // 7, Toimipiste_id = 3} gives customer 7 a varaukset value of 3.
            foreach (LaskutettuVaraus varaustensumma in varaustenmaara)
            {
                if (varaustensumma.Varaus_id == asiakas_id)
                {
                    rivi["varaukset"] = varaustensumma.Toimipiste_id;
                    break;
                }
            }

            foreach (LaskutettuVaraus kaynnintensumma in kayntienmaara)
            {
                if (kaynnintensumma.Varaus_id == asiakas_id)
                {
                    rivi["kaynnit"] = kaynnintensumma.Toimipiste_id;
                    break;
                }
            }
            
            // Only in advanced mode: the first matching entry in tapahtumat decides the note. A
            // positive Toimipiste_id writes the translated unbilled-events text, otherwise the
            // note is an empty string.
            if (check_edistynyt.Checked)
            {
                foreach (LaskutettuVaraus tapahtuma in tapahtumat)
                {
                    if (tapahtuma.Varaus_id == asiakas_id)
                    {
                        if (tapahtuma.Toimipiste_id > 0)
                        {
                            rivi["huomioitavaa"] = Translator.Translate("Asiakashakulomake", "laskuttamattomia_tapahtumia");
                            break;
                        }

                        rivi["huomioitavaa"] = "";
                        break;
                    }
                }

                if (tyotekija_id != 0 && tyotekija_id != -1) // -1 on korjauskirjausasiakkaita varten, (syistä) joitakin korjauskirjauksia saattaa olla kohdistettuna virheeks oleviin yritysasiakkaisiin
                {
                    // One name lookup through ServiceFactory per row that has an employee id.
                    rivi["tyontekija"] = ServiceFactory.annaTyontekijaStr(tyotekija_id);
                }
            }
        }
        
        // Stored before binding so that later lookups by asiakas_id use the same table the grid
        // shows.
        dataGridiin = taulukko;
        
        this.dataGrid_asiakas.DataSource = dataGridiin;

        // piilotetaan niiltä, jotka sitä eivät tarvitse. Nämä on piilotetaan kerralla, sillä erillisissä hässäköidään joka solukoodin jälkeen :)
        foreach (DataGridViewColumn dgcoln in dataGrid_asiakas.Columns)
        {
            dgcoln.Visible = false;
            // All bound columns become read-only; only the checkbox column inserted below stays
            // editable.
            dgcoln.ReadOnly = true;
        }

        // The grid indexer returns null for a missing name, so each column named here must exist
        // in the caller's table or the next property access throws.
        dataGrid_asiakas.Columns["etunimi"].Visible = true;
        dataGrid_asiakas.Columns["etunimi"].HeaderText = Translator.Translate("Asiakashakulomake", "column_etunimi");

        dataGrid_asiakas.Columns["sukunimi"].Visible = true;
        dataGrid_asiakas.Columns["sukunimi"].HeaderText = Translator.Translate("Asiakashakulomake", "column_sukunimi");
        
        dataGrid_asiakas.Columns["osoite"].Visible = true;
        dataGrid_asiakas.Columns["osoite"].HeaderText = Translator.Translate("Asiakashakulomake", "column_osoite");
        
        dataGrid_asiakas.Columns["puhelinnumero"].Visible = true;
        dataGrid_asiakas.Columns["puhelinnumero"].HeaderText = Translator.Translate("Asiakashakulomake", "column_puhelin");
                    
        dataGrid_asiakas.Columns["teksti5"].Visible = true;
        dataGrid_asiakas.Columns["teksti5"].HeaderText = Translator.Translate("Asiakashakulomake", "column_syntymavuosi");
        dataGrid_asiakas.Columns["teksti5"].Width = 90;
        
        dataGrid_asiakas.Columns["sahkoposti"].Visible = true;
        dataGrid_asiakas.Columns["sahkoposti"].HeaderText = Translator.Translate("Asiakashakulomake", "column_sahkoposti");
                    
        dataGrid_asiakas.Columns["varaukset"].Visible = true;
        dataGrid_asiakas.Columns["varaukset"].HeaderText = Translator.Translate("Asiakashakulomake", "column_varaukset");
        dataGrid_asiakas.Columns["varaukset"].Width = 60;
        
        dataGrid_asiakas.Columns["kaynnit"].Visible = true;
        dataGrid_asiakas.Columns["kaynnit"].HeaderText = Translator.Translate("Asiakashakulomake", "column_kaynnit");
        dataGrid_asiakas.Columns["kaynnit"].Width = 60;

        // Advanced mode adds the id, note, employee, teksti6 and teksti7 columns. The aikatunniste
        // column is shown only when the online license flag is set as well.
        if (check_edistynyt.Checked)
        {
            dataGrid_asiakas.Columns["asiakas_id_naytettava"].Visible = true;
            dataGrid_asiakas.Columns["asiakas_id_naytettava"].HeaderText = Translator.Translate("Asiakashakulomake", "column_id");
            dataGrid_asiakas.Columns["asiakas_id_naytettava"].Width = 45;
            
            if (LicenseForm.AllowOnline)
            {
                dataGrid_asiakas.Columns["aikatunniste"].Visible = true;
                dataGrid_asiakas.Columns["aikatunniste"].HeaderText = Translator.Translate("Asiakashakulomake", "column_aikatunniste");
                dataGrid_asiakas.Columns["aikatunniste"].Width = 90;
            }
            
            dataGrid_asiakas.Columns["huomioitavaa"].Visible = true;
            dataGrid_asiakas.Columns["huomioitavaa"].HeaderText = Translator.Translate("Asiakashakulomake", "column_huomioitavaa");
            dataGrid_asiakas.Columns["huomioitavaa"].Width = 90;
            
            dataGrid_asiakas.Columns["tyontekija"].Visible = true;
            dataGrid_asiakas.Columns["tyontekija"].HeaderText = Translator.Translate("Asiakashakulomake", "column_tyontekija");
            dataGrid_asiakas.Columns["tyontekija"].Width = 90;
            
            dataGrid_asiakas.Columns["teksti6"].Visible = true;
            dataGrid_asiakas.Columns["teksti6"].HeaderText = Translator.Translate("Asiakashakulomake", "column_yritys");

            dataGrid_asiakas.Columns["teksti7"].Visible = true;
            dataGrid_asiakas.Columns["teksti7"].HeaderText = Translator.Translate("Asiakashakulomake", "column_ytunnus");
            dataGrid_asiakas.Columns["teksti7"].Width = 60;
        }

        // Valintaruutujen sarake
        DataGridViewCheckBoxColumn valintaruudut = new DataGridViewCheckBoxColumn();
        
        // Unbound checkbox column inserted at index 0. Its values live only in the grid, so every
        // check is lost on the next fill. All bulk actions read it by the name "valinta".
        valintaruudut.HeaderText = Translator.Translate("Asiakashakulomake", "column_valinta");
        valintaruudut.Name = "valinta";
        valintaruudut.Width = 45;
        
        dataGrid_asiakas.Columns.Insert(0, valintaruudut);
        
        // Highlighting is applied again after each fill, and DataGrid_Sorted repeats it after
        // sorting, since sorting reorders the rows.
        AppUtilities.HighlightSpecialCells(dataGrid_asiakas);
        dataGrid_asiakas.Refresh();
    }

    /// <summary>Poistaa taulukosta taulukon hakutoiminnolla poistetun asiakkaan rivin.</summary>
    /// <param name="poistettu">Poistettu asiakas.</param>
    public void RemoveCustomerFromGrid(Asiakas poistettu)
    {
        // The bound table has no primary key, so the row is looked up by its customer id.
        if (dataGridiin == null)
        {
            return;
        }
        foreach (DataRow rivi in dataGridiin.Rows)
        {
            // Only the first row with the same id is removed; the loop breaks at once, which also
            // keeps it from going on over a modified collection.
            if (Convert.ToInt32(rivi["asiakas_id"]) == poistettu.Asiakas_id)
            {
                dataGridiin.Rows.Remove(rivi);
                break;
            }
        }
        // The current selection may have pointed at the removed row, so the select button waits
        // for the next RowEnter.
        nappula_valitse.Enabled = false;
    }
    #endregion                

    #region Eventit
    void Nappula_haeClick(object sender, EventArgs e)
    {
        // Stays 0 (all groups) unless a real group past the first entry is chosen.
        Int32 asiakasryhma_id = 0;
        if (combo_asiakasryhma.SelectedIndex > 0)
        {
            asiakasryhma_id = (combo_asiakasryhma.SelectedItem as Asiakasryhma).Asiakasryhma_id;
        }
        
        // Reads the current control values on every call, which is why the delete and restore
        // actions can call this with null arguments to rerun the search.
        kontrolleri.SearchCustomers(boxi_hakuteksti.Text.Trim(), check_normaalit.Checked, check_vahvistamaton.Checked, check_poistetut.Checked, check_laskuttamattomat.Checked, asiakasryhma_id);
    }

    void Nappula_valitseClick(object sender, EventArgs e)
    {
        // The buttons are locked while the customer form opens and unlocked again below, whether
        // or not a row was found.
        SetSearchingState();

        Int32 asiakasid = 0;
        Asiakas asiakas = null;

        if (dataGrid_asiakas.SelectedRows.Count == 1)
        {
            // The direct Int32 cast needs the column to hold Int32 values; the table rows below
            // use the same cast.
            asiakasid = (Int32)dataGrid_asiakas.SelectedRows[0].Cells["asiakas_id"].Value;

            DataRow haettu = null;

            // Scans every row without breaking, so if ids repeat, the last matching row is used.
            foreach (DataRow rivi in dataGridiin.Rows)
            {
                if (asiakasid == (Int32)rivi["asiakas_id"])
                {
                    haettu = rivi;
                }
            }

            if (null != haettu)
            {
                asiakas = new Asiakas(haettu);

                CustomerForm asiakaslomake = new CustomerForm();
                // The customer form opens as an MDI child of the main form from ServiceFactory.
                asiakaslomake.MdiParent = ServiceFactory.GetMainForm();
                asiakaslomake.OpenExistingCustomer(asiakas);
            }
        }

        ClearSearchingState();
        
        // Closes according to the setting even when no row was selected or found, unlike the
        // double-click path.
        if (Settings.Sulje_hakulomake_asiakasta_avattaessa)
        {
            this.Close();
        }
    }

    void Nappula_peruutaClick(object sender, EventArgs e)
    {
        // Closing raises FormClosing, which clears the single-instance registration.
        Close();
    }

    void AsiakashakulomakeFormClosing(object sender, FormClosingEventArgs e)
    {
        // Viitteiden poisto - alku
        kontrolleri = null;
        // Clearing the static reference lets the next CustomerSearchForm pass the constructor
        // guard.
        avattu = null;
        // Viitteiden poisto - loppu
    }

    void DataGrid_PiilotaValitse(object sender, DataGridViewCellEventArgs e)
    {
        // Leaving a row disables selecting only when no row remains selected; RowEnter turns it
        // back on.
        if (dataGrid_asiakas.SelectedRows.Count == 0)
        {
            nappula_valitse.Enabled = false;
        }
    }

    void DataGrid_RowEnter(object sender, DataGridViewCellEventArgs e)
    {
        nappula_valitse.Enabled = true;
    }

    void DataGrid_asiakasDataBindingComplete(object sender, DataGridViewBindingCompleteEventArgs e)
    {
        // Hidden after each binding, but the cells keep their values, and ButtonPalautaClick reads
        // them.
        dataGrid_asiakas.Columns["poistettu"].Visible = false;
    }

    void DataGrid_Sorted(object sender, EventArgs e)
    {
        // Sorting reorders rows, so the special-cell highlighting is applied again.
        AppUtilities.HighlightSpecialCells(dataGrid_asiakas);
    }

    void Button_osoitetarratClick(object sender, EventArgs e)
    {
        // Rows whose checkbox or id cannot be converted are skipped by the empty catch.
        List<Int32> valitut = new List<Int32>();
        foreach (DataGridViewRow rivi in dataGrid_asiakas.Rows)
        {
            try
            {
                if (Convert.ToBoolean(rivi.Cells["valinta"].Value))
                {
                    Int32 idsikki = Convert.ToInt32(rivi.Cells["asiakas_id"].Value);
                    valitut.Add(idsikki);
                }
            }
            catch (Exception)
            {
            }
        }
        if (0 == valitut.Count)
        {
            return;
        }
        
        // The queue follows grid row order and holds at most one customer per checked id.
        tulostettavat.Clear();
        foreach (Int32 valinta in valitut)
        {
            foreach (DataRow rivi in dataGridiin.Rows)
            {
                if (Convert.ToInt32(rivi["asiakas_id"]) == valinta)
                {
                    Asiakas uusi = new Asiakas(rivi);
                    tulostettavat.Add(uusi);
                    break;
                }
            }
        }
        PrintDocument document = new PrintDocument();
        // The PrintPage handler runs once per page for as long as it sets HasMorePages to true.
        document.PrintPage += new PrintPageEventHandler(PrintLabelPage);
        
        PrintDialog printDialog1 = new PrintDialog();
        printDialog1.Document = document;

        if (DialogResult.OK == printDialog1.ShowDialog())
        {
            // Reset just before printing, because each page starts from this index.
            tulostettuYhteensa = 0;
            document.Print();
        }
    }

    /// <summary>Tulosta suurin piirtein A4 arkille 3x8=24 tarraa (virallinen mitta on 64.6x33.8mm).</summary>
    /// <param name="sender">-</param>
    /// <param name="e">-</param>
    public void PrintLabelPage(object sender, PrintPageEventArgs e)
    {
        // Lays out 3 labels across and 8 down, 24 per page. The printable area minus the margins
        // is divided evenly: with page bounds of 800 by 1100, raja_x = 12 and raja_y = 22, so each
        // label is yks_y = (800 - 24) / 3 = 258 wide and ab_x = (1100 - 44) / 8 = 132 high.
        AppUtilities.asetaTulostusyksikko(e.Graphics);
        int tarroja_pysty = 3;
        int tarroja_vaaka = 8;
        int tarroja_max = tarroja_pysty * tarroja_vaaka;
        int tarroja_tama = 0;
        // Starts at the running total, so page two begins at queue index 24.
        int tulostetaan = tulostettuYhteensa;

        int tarratoinen_sarake = 0;
        int tarratoinen_rivi = 0;

        Int32 tx = e.PageBounds.Width;
        Int32 ty = e.PageBounds.Height;
        Int32 raja_x = (Int32)(tx * 0.015f);
        Int32 raja_y = (Int32)(ty * 0.02f);
        // Inset of the drawn frame from each label's edge.
        Int32 yks_x = 5;
        Int32 yks_y = (tx - raja_x - raja_x) / tarroja_pysty;
        Int32 ab_x = (ty - raja_y - raja_y) / tarroja_vaaka;

        Font fontti = new Font("Arial", 14);
        Pen kyna = new Pen(Color.Black, 1);

        while (tulostetaan < tulostettavat.Count && tarroja_tama < tarroja_max)
        {
            Asiakas poimittu = tulostettavat[tulostetaan];
            
            // (x, y) is the label's top-left corner and (t, a) its bottom-right. With the numbers
            // above, column 1 and row 0 give x = 270, y = 22, t = 527 and a = 153.
            Int32 x = raja_x + tarratoinen_sarake * yks_y;
            Int32 y = raja_y + tarratoinen_rivi * ab_x;
            Int32 t = x + yks_y - 1;
            Int32 a = y + ab_x - 1;

            if (check_tulosta_reunat.Checked)
            {
                // The four straight edges are shortened by 10 at each end, and 20 by 20 quarter
                // arcs starting at 180, 270, 0 and 90 degrees join them into rounded corners.
                e.Graphics.DrawLine(kyna, x + yks_x + 10, y + yks_x, t - yks_x - 10, y + yks_x);
                e.Graphics.DrawLine(kyna, x + yks_x + 10, a - yks_x, t - yks_x - 10, a - yks_x);
                e.Graphics.DrawLine(kyna, x + yks_x, y + yks_x + 10, x + yks_x, a - yks_x - 10);
                e.Graphics.DrawLine(kyna, t - yks_x, y + yks_x + 10, t - yks_x, a - yks_x - 10);
                
                e.Graphics.DrawArc(kyna, x + yks_x, y + yks_x, 20, 20, 180, 90);
                e.Graphics.DrawArc(kyna, t - yks_x - 20, y + yks_x, 20, 20, 270, 90);
                e.Graphics.DrawArc(kyna, t - yks_x - 20, a - yks_x - 20, 20, 20, 0, 90);
                e.Graphics.DrawArc(kyna, x + yks_x, a - yks_x - 20, 20, 20, 90, 90);
            }

            // Text starts 20 in from the label's corner and moves down 20 per line: name, teksti6,
            // then the street part and the postal code and city part split from the address by
            // AppUtilities.
            Int32 y2 = y + 20;
            Int32 x2 = x + 20;
            e.Graphics.DrawString(poimittu.Etunimi + " " + poimittu.Sukunimi,fontti,Brushes.Black, x2,y2);
                y2 = y2 + 20;
            e.Graphics.DrawString(poimittu.Teksti6,fontti,Brushes.Black, x2,y2);
                y2 = y2 + 20;
            e.Graphics.DrawString(AppUtilities.GetStreetPart(poimittu.Osoite),fontti,Brushes.Black, x2,y2);
                y2 = y2 + 20;
            e.Graphics.DrawString(AppUtilities.GetPostalAndCityPart(poimittu.Osoite),fontti,Brushes.Black, x2,y2);
                y2 = y2 + 20;

            // After the third column, the position wraps to the first column of the next row.
            if (tarratoinen_sarake == tarroja_pysty - 1)
            {
                // sarake o nolla ja 2
                tarratoinen_sarake = 0;
                tarratoinen_rivi = tarratoinen_rivi + 1;
            }
            else
            {
                tarratoinen_sarake = tarratoinen_sarake + 1;
            }
            tulostetaan = tulostetaan + 1;
            tulostettuYhteensa = tulostettuYhteensa + 1;
            tarroja_tama = tarroja_tama + 1;
        }
        // Checked after the loop, so exactly 24 queued customers end after one page with no empty
        // second page.
        if (tulostetaan < tulostettavat.Count)
        {
            e.HasMorePages = true;
        }
        else
        {
            e.HasMorePages = false;
        }
    }

    /// <summary>
    /// Same lookup as the select button, but without the busy state. The form closes only when a
    /// customer was actually opened.
    /// </summary>
    void DataGrid_asiakasCellMouseDoubleClick(object sender, DataGridViewCellMouseEventArgs e)
    {
        Int32 asiakasid = 0;
        Asiakas asiakas = null;

        if (dataGrid_asiakas.SelectedRows.Count == 1)
        {
            asiakasid = (Int32)dataGrid_asiakas.SelectedRows[0].Cells["asiakas_id"].Value;

            DataRow haettu = null;

            foreach (DataRow rivi in dataGridiin.Rows)
            {
                if (asiakasid == (Int32)rivi["asiakas_id"])
                {
                    haettu = rivi;
                }
            }

            if (null != haettu)
            {
                asiakas = new Asiakas(haettu);

                CustomerForm asiakaslomake = new CustomerForm();
                asiakaslomake.MdiParent = ServiceFactory.GetMainForm();
                asiakaslomake.OpenExistingCustomer(asiakas);
                
                if (Settings.Sulje_hakulomake_asiakasta_avattaessa)
                {
                    this.Close();
                }
            }
        }
    }

    void Button_valitse_kaikkiClick(object sender, EventArgs e)
    {
        foreach (DataGridViewRow rivi in dataGrid_asiakas.Rows)
        {
            // Checks every row's box; Button_poista_valinnatClick below clears them all the same
            // way.
            rivi.Cells["valinta"].Value = true;
        }
    }

    void Button_poista_valinnatClick(object sender, EventArgs e)
    {
        foreach (DataGridViewRow rivi in dataGrid_asiakas.Rows)
        {
            rivi.Cells["valinta"].Value = false;
        }
    }

    void Button_poista_asiakkaatClick(object sender, EventArgs e)
    {
        List<Asiakas> valitut = new List<Asiakas>();
        List<Int32> valitutids = new List<Int32>();
        // Collects the checked ids; rows that fail conversion are skipped.
        foreach (DataGridViewRow rivi in dataGrid_asiakas.Rows)
        {
            try
            {
                if (Convert.ToBoolean(rivi.Cells["valinta"].Value))
                {
                    Int32 idsikki = Convert.ToInt32(rivi.Cells["asiakas_id"].Value);
                    valitutids.Add(idsikki);
                }
            }
            catch (Exception)
            {
            }
        }
        
        if (0 == valitutids.Count)
        {
            return;
        }
        
        foreach (Int32 id in valitutids)
        {
            foreach (DataRow rivi in dataGridiin.Rows)
            {
                if (Convert.ToInt32(rivi["asiakas_id"]) == id)
                {
                    // Permission filter: level 2 may delete any customer, and level 1 only
                    // customers whose Tyontekija_id equals the logged-in employee's. Other
                    // customers are dropped without a message, and if none remain, the method
                    // returns quietly.
                    Asiakas uusi = new Asiakas(rivi);
                    // Poisto - alku
                    if (2 == Kayttooikeudet.AsiakaskortistonMuutokset(0) || (1 == Kayttooikeudet.AsiakaskortistonMuutokset(0) && null != ServiceFactory.KirjautunutTyontekija && ServiceFactory.KirjautunutTyontekija.Tyontekija_id == uusi.Tyontekija_id))
                    {
                        valitut.Add(uusi);
                    }
                    // Poisto - loppu
                    break;
                }
            }
        }
        
        // Poisto - alku
        if (valitut.Count == 0)
        {
            return;
        }
        // Poisto - loppu
        
        MessageBoxEx kysymys = ServiceFactory.CreateConfirmMessageBox();
        // The count goes between the two translated parts; for three customers the text is
        // poisto_1, then "3", then poisto_2.
        kysymys.Caption = Translator.Translate("Asiakashakulomake", "poisto_otsikko");
        kysymys.Text = Translator.Translate("Asiakashakulomake", "poisto_1") + valitut.Count + Translator.Translate("Asiakashakulomake", "poisto_2");
        // Only the exact answer "ei" cancels; any other return value goes ahead.
        if ("ei" == kysymys.Show())
        {
            return;
        }
        try
        {
            CustomerRepository2 asiakas_helper = ServiceFactory.GetCustomerRepository();
            foreach (Asiakas asiakas in valitut)
            {
                // Deleting only sets Poistettu to 1 and saves the customer; the row itself stays
                // in the database. Customers saved before a failure stay marked.
                asiakas.Poistettu = 1;
                asiakas_helper.paivita(asiakas);
            }
        }
        catch (Exception exs)
        {
            (LogManager.GetLogger(typeof(CustomerSearchForm)) as ILog).Error(exs.ToString());
            Huomiolomake huom_lomake = new Huomiolomake(exs);
            huom_lomake.ShowDialog();
        }
        // Reruns the search with the current filters, so the changed customers appear or drop out
        // as the filters say.
        Nappula_haeClick(null, null);
    }

    void Check_edistynytCheckedChanged(object sender, EventArgs e)
    {
        // Saved at once. The grid is not refilled here; the new mode applies from the next search.
        Settings.CustomerSearchFormAdvanced = check_edistynyt.Checked;
        Settings.Save();
    }

    void ButtonPalautaClick(object sender, EventArgs e)
    {
        List<Asiakas> valitut = new List<Asiakas>();
        List<Int32> valitutids = new List<Int32>();
        foreach (DataGridViewRow rivi in dataGrid_asiakas.Rows)
        {
            try
            {
                // Only rows that are both checked and already marked deleted (poistettu cell 1)
                // can be restored.
                if (Convert.ToBoolean(rivi.Cells["valinta"].Value) && Convert.ToInt32(rivi.Cells["poistettu"].Value) == 1)
                {
                    Int32 idsikki = Convert.ToInt32(rivi.Cells["asiakas_id"].Value);
                    valitutids.Add(idsikki);
                }
            }
            catch (Exception)
            {
            }
        }
        
        if (0 == valitutids.Count)
        {
            return;
        }
        
        foreach (Int32 id in valitutids)
        {
            foreach (DataRow rivi in dataGridiin.Rows)
            {
                if (Convert.ToInt32(rivi["asiakas_id"]) == id)
                {
                    valitut.Add(new Asiakas(rivi));
                    break;
                }
            }
        }
        
        if (0 == valitut.Count)
        {
            return;
        }
        
        MessageBoxEx kysymys = ServiceFactory.CreateConfirmMessageBox();
        kysymys.Caption = Translator.Translate("Asiakashakulomake", "vahv_palautus_otsikko");
        kysymys.Text = Translator.Translate("Asiakashakulomake", "vahv_palautus_1") + valitut.Count + Translator.Translate("Asiakashakulomake", "vahv_palautus_2");
        if ("ei" == kysymys.Show())
        {
            return;
        }
        try
        {
            CustomerRepository2 asiakas_helper = ServiceFactory.GetCustomerRepository();
            foreach (Asiakas asiakas in valitut)
            {
                // Restoring sets Poistettu back to 0 and saves each customer; the search then
                // reruns as after deleting.
                asiakas.Poistettu = 0;
                asiakas_helper.paivita(asiakas);
            }
        }
        catch (Exception exs)
        {
            (LogManager.GetLogger(typeof(CustomerSearchForm)) as ILog).Error(exs.ToString());
            Huomiolomake huom_lomake = new Huomiolomake(exs);
            huom_lomake.ShowDialog();
        }
        Nappula_haeClick(null, null);
    }

    void AsiakashakulomakeShown(object sender, EventArgs e)
    {
        boxi_hakuteksti.Focus();
    }

    void Button_laskutaClick(object sender, EventArgs e)
    {
        List<Lasku> laskut = new List<Lasku>();
        List<Int32> valitut = new List<Int32>();
        foreach (DataGridViewRow rivi in dataGrid_asiakas.Rows)
        {
            try
            {
                if (Convert.ToBoolean(rivi.Cells["valinta"].Value))
                {
                    Int32 idsikki = Convert.ToInt32(rivi.Cells["asiakas_id"].Value);
                    valitut.Add(idsikki);
                }
            }
            catch (Exception)
            {
            }
        }
        
        if (0 == valitut.Count)
        {
            // With nothing checked, a notice is shown instead of returning silently.
            MessageBoxEx huom_lomake = ServiceFactory.CreateMessageBox();
            huom_lomake.Caption = Translator.Translate("Asiakashakulomake", "ei_asiakkaita_valittu_otsikko");
            huom_lomake.Text = Translator.Translate("Asiakashakulomake", "ei_asiakkaita_valittu");
            huom_lomake.Show();
            return;
        }
        
        try
        {
            InvoiceRepository laskudao = ServiceFactory.GetInvoiceRepository();
            IBillingTransactionService laskutapahtumadao = ServiceFactory.GetBillingTransactionService();
            
            List<Laskutapahtuma> laskettavat = new List<Laskutapahtuma>();
            foreach (Int32 idsikki in valitut)
            {
                laskettavat.Clear();
                
                // Loads every billing transaction of the customer, then keeps only the unbilled
                // ones.
                laskettavat = laskutapahtumadao.haeAsiakkaalla(idsikki);
                // poiston sijoitus - alku
                for (int i = 0; i < laskettavat.Count; ++i)
                {
                    // Transactions with Lasku_id 0 are unbilled and kept; the others are removed
                    // in place, and --i re-examines the item that moved into the freed index. For
                    // Lasku_id values [0, 5, 0], index 1 is removed and the loop then checks the
                    // former index 2.
                    if (0 == laskettavat[i].Lasku_id)
                    {
                        continue;
                    }
                    
                    laskettavat.RemoveAt(i);
                    --i;
                }
                // poiston sijoitus - loppu
                
                if (0 == laskettavat.Count)
                {
                    // Customers with no unbilled transactions get no invoice.
                    continue;
                }
                
                Lasku lasku = new Lasku();
                lasku.Asiakas_id = idsikki;
                lasku.Paivamaara = DateTime.Now.Date;
                // The due date is the invoice date plus Laskun_maksuaika days.
                lasku.Erapaiva = DateTime.Now.AddDays(Settings.Laskun_maksuaika).Date;

                // Saved first so that the Lasku_id assigned to the transactions below exists. The
                // reference number is added afterwards and written with a second save.
                laskudao.tallenna(lasku);
                lasku.lisaaViitenumero();
                laskudao.paivita(lasku);
                
                laskut.Add(lasku);

                foreach (Laskutapahtuma siirrettava in laskettavat)
                {
                    // Moving each transaction onto the new invoice marks it billed, so the next
                    // run skips it.
                    siirrettava.Lasku_id = lasku.Lasku_id;
                    laskutapahtumadao.paivita(siirrettava);
                }
            }
        }
        catch (Exception exs)
        {
            (LogManager.GetLogger(typeof(CustomerSearchForm)) as ILog).Error(exs.ToString());
            Huomiolomake huom_lomake = new Huomiolomake(exs);
            huom_lomake.ShowDialog();
            // Invoices and transactions saved before the failure stay; no summary is shown.
            return;
        }

        // Laskun luonti loppu
        if (laskut.Count > 0)
        {
            MessageBoxEx huom_lomake = ServiceFactory.CreateConfirmMessageBox();
            huom_lomake.Caption = Translator.Translate("Asiakashakulomake", "laskuja_luotu_otsikko");
            huom_lomake.Text = Translator.Translate("Asiakashakulomake", "laskuja_luotu_1") + laskut.Count + Translator.Translate("Asiakashakulomake", "laskuja_luotu_2");
            // "ei" skips opening the ledger view; the invoices remain created.
            if ("ei" == huom_lomake.Show())
            {
                return;
            }

            // Opens the ledger view for the created invoices as an MDI child of the main form.
            LedgerForm naytalahetys = new LedgerForm(laskut);
            naytalahetys.MdiParent = ServiceFactory.GetMainForm();
            naytalahetys.Show();
        }
        else
        {
            MessageBoxEx huom_lomake = ServiceFactory.CreateMessageBox();
            huom_lomake.Caption = Translator.Translate("Asiakashakulomake", "ei_laskuja_luotu_otsikko");
            huom_lomake.Text = Translator.Translate("Asiakashakulomake", "ei_laskuja_luotu");
            huom_lomake.Show();
        }
    }

    void ButtonEmailClick(object sender, EventArgs e)
    {
        // Mass mailing needs its license flag; without it, a no-permission notice is shown.
        if (!LicenseForm.SalliMassaPostitus)
        {
            MessageBoxEx huom_uusi = ServiceFactory.CreateMessageBox();
            huom_uusi.Caption = Translator.Translate("Yleiset", "ei_oikeuksia_otsikko");
            huom_uusi.Text = Translator.Translate("Yleiset", "ei_oikeuksia");
            huom_uusi.Show();
            return;
        }
        
        List<Asiakas> valitut = new List<Asiakas>();
        List<Asiakas> valitutsahkoposteilla = new List<Asiakas>();

        List<Int32> valitutids = new List<Int32>();
        foreach (DataGridViewRow rivi in dataGrid_asiakas.Rows)
        {
            try
            {
                if (Convert.ToBoolean(rivi.Cells["valinta"].Value))
                {
                    Int32 idsikki = Convert.ToInt32(rivi.Cells["asiakas_id"].Value);
                    valitutids.Add(idsikki);
                }
            }
            catch (Exception)
            {
            }
        }
        
        if (0 == valitutids.Count)
        {
            MessageBoxEx huom_lomake = ServiceFactory.CreateMessageBox();
            huom_lomake.Caption = Translator.Translate("Asiakashakulomake", "ei_asiakkaita_valittu_otsikko");
            huom_lomake.Text = Translator.Translate("Asiakashakulomake", "ei_asiakkaita_valittu");
            huom_lomake.Show();
            return;
        }
        
        foreach (Int32 id in valitutids)
        {
            foreach (DataRow rivi in dataGridiin.Rows)
            {
                if (Convert.ToInt32(rivi["asiakas_id"]) == id)
                {
                    valitut.Add(new Asiakas(rivi));
                    break;
                }
            }
        }
        
        if (0 == valitut.Count)
        {
            return;
        }
        
        // Sähköpostiosoitteellisten poimiminen - alku
        
        foreach (Asiakas asiakas in valitut)
        {
            // A customer counts as having an email only when the address contains '@'.
            if (asiakas.Sahkoposti.IndexOf('@') >= 0)
            {
                valitutsahkoposteilla.Add(asiakas);
            }
        }
        
        // Sähköpostiosoitteellisten poimiminen - loppu
        
        if (valitutsahkoposteilla.Count != valitut.Count)
        {
            // Customers without an address are listed one per line using Asiakas.ToString, so the
            // user can cancel with "ei" before the rest are mailed.
            String teksti = "\r\n\r\n";
            
            foreach (Asiakas asiakas in valitut)
            {
                if (valitutsahkoposteilla.IndexOf(asiakas) < 0)
                {
                    teksti += asiakas.ToString() + "\r\n";
                }
            }
        
            MessageBoxEx kysymys = ServiceFactory.CreateConfirmMessageBox();
            kysymys.Caption = Translator.Translate("SahkopostiLomake", "asiakkaita_joilla_ei_sahkoposteja_otsikko");
            kysymys.Text = Translator.Translate("SahkopostiLomake", "asiakkaita_joilla_ei_sahkoposteja") + teksti;
            if ("ei" == kysymys.Show())
            {
                return;
            }
        }
        
        if (valitutsahkoposteilla.Count == 0)
        {
            // Returns without a message when none of the chosen customers has an address.
            return;
        }
        
        // Vastaanottajien pakkaaminen sähköpostilomakkeen ymmärtämään muotoon
        String[,] vastaanottajat = new String[valitutsahkoposteilla.Count,2];

        for (int i = 0; i < valitutsahkoposteilla.Count; ++i)
        {
            // Each recipient row holds the address in column 0 and null in column 1, the
            // two-column shape the email form takes.
            vastaanottajat[i, 0] = valitutsahkoposteilla[i].Sahkoposti;
            vastaanottajat[i, 1] = null;
        }
        
        SahkopostiLomake sahkopostilomake = new SahkopostiLomake(vastaanottajat, false);
        // The email form gets this form's own MDI parent, not the main form from ServiceFactory.
        sahkopostilomake.MdiParent = this.MdiParent;
        sahkopostilomake.Show();
    }

    #endregion
}
