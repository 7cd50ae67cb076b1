partial class VisitSearchForm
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
		System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(VisitSearchForm));
		this.label_hakusanat = new System.Windows.Forms.Label();
		this.text_hakusanat = new System.Windows.Forms.TextBox();
		this.label_alku = new System.Windows.Forms.Label();
		this.date_alku = new System.Windows.Forms.DateTimePicker();
		this.label_loppu = new System.Windows.Forms.Label();
		this.date_loppu = new System.Windows.Forms.DateTimePicker();
		this.button_hae = new System.Windows.Forms.Button();
		this.dataGrid_kaynnit = new System.Windows.Forms.DataGridView();
		this.button_avaa = new System.Windows.Forms.Button();
		this.button_sulje = new System.Windows.Forms.Button();
		this.statusStrip1 = new System.Windows.Forms.StatusStrip();
		this.toolStripStatusLabel1 = new System.Windows.Forms.ToolStripStatusLabel();
		this.toolStripProgressBar1 = new System.Windows.Forms.ToolStripProgressBar();
		((System.ComponentModel.ISupportInitialize)(this.dataGrid_kaynnit)).BeginInit();
		this.statusStrip1.SuspendLayout();
		this.SuspendLayout();
		// 
		// label_hakusanat
		// 
		this.label_hakusanat.Location = new System.Drawing.Point(12, 15);
		this.label_hakusanat.Name = "label_hakusanat";
		this.label_hakusanat.Size = new System.Drawing.Size(100, 20);
		this.label_hakusanat.Text = "label_hakusanat";
		// 
		// text_hakusanat
		// 
		this.text_hakusanat.Location = new System.Drawing.Point(118, 12);
		this.text_hakusanat.Name = "text_hakusanat";
		this.text_hakusanat.Size = new System.Drawing.Size(250, 20);
		this.text_hakusanat.TabIndex = 0;
		// 
		// label_alku
		// 
		this.label_alku.Location = new System.Drawing.Point(12, 45);
		this.label_alku.Name = "label_alku";
		this.label_alku.Size = new System.Drawing.Size(100, 20);
		this.label_alku.Text = "label_alku";
		// 
		// date_alku
		// 
		this.date_alku.Format = System.Windows.Forms.DateTimePickerFormat.Short;
		this.date_alku.Location = new System.Drawing.Point(118, 42);
		this.date_alku.Name = "date_alku";
		this.date_alku.Size = new System.Drawing.Size(120, 20);
		this.date_alku.TabIndex = 1;
		// 
		// label_loppu
		// 
		this.label_loppu.Location = new System.Drawing.Point(250, 45);
		this.label_loppu.Name = "label_loppu";
		this.label_loppu.Size = new System.Drawing.Size(30, 20);
		this.label_loppu.Text = "label_loppu";
		// 
		// date_loppu
		// 
		this.date_loppu.Format = System.Windows.Forms.DateTimePickerFormat.Short;
		this.date_loppu.Location = new System.Drawing.Point(286, 42);
		this.date_loppu.Name = "date_loppu";
		this.date_loppu.Size = new System.Drawing.Size(120, 20);
		this.date_loppu.TabIndex = 2;
		// 
		// button_hae
		// 
		this.button_hae.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_hae.Location = new System.Drawing.Point(420, 10);
		this.button_hae.Name = "button_hae";
		this.button_hae.Size = new System.Drawing.Size(107, 33);
		this.button_hae.TabIndex = 3;
		this.button_hae.Text = "button_hae";
		this.button_hae.Click += new System.EventHandler(this.Button_haeClick);
		// 
		// dataGrid_kaynnit
		// 
		this.dataGrid_kaynnit.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
		this.dataGrid_kaynnit.AllowUserToAddRows = false;
		this.dataGrid_kaynnit.AllowUserToDeleteRows = false;
		this.dataGrid_kaynnit.ReadOnly = true;
		this.dataGrid_kaynnit.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
		this.dataGrid_kaynnit.MultiSelect = false;
		this.dataGrid_kaynnit.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
		this.dataGrid_kaynnit.Location = new System.Drawing.Point(12, 75);
		this.dataGrid_kaynnit.Name = "dataGrid_kaynnit";
		this.dataGrid_kaynnit.Size = new System.Drawing.Size(640, 300);
		this.dataGrid_kaynnit.TabIndex = 4;
		this.dataGrid_kaynnit.CellDoubleClick += new System.Windows.Forms.DataGridViewCellEventHandler(this.DataGrid_kaynnitCellDoubleClick);
		// 
		// button_avaa
		// 
		this.button_avaa.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
		this.button_avaa.BackColor = System.Drawing.Color.Lime;
		this.button_avaa.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_avaa.UseVisualStyleBackColor = false;
		this.button_avaa.Location = new System.Drawing.Point(426, 385);
		this.button_avaa.Name = "button_avaa";
		this.button_avaa.Size = new System.Drawing.Size(107, 33);
		this.button_avaa.TabIndex = 5;
		this.button_avaa.Text = "button_avaa";
		this.button_avaa.Click += new System.EventHandler(this.Button_avaaClick);
		// 
		// button_sulje
		// 
		this.button_sulje.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
		this.button_sulje.BackColor = System.Drawing.Color.RoyalBlue;
		this.button_sulje.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
		this.button_sulje.UseVisualStyleBackColor = false;
		this.button_sulje.Location = new System.Drawing.Point(545, 385);
		this.button_sulje.Name = "button_sulje";
		this.button_sulje.Size = new System.Drawing.Size(107, 33);
		this.button_sulje.TabIndex = 6;
		this.button_sulje.Text = "button_sulje";
		this.button_sulje.Click += new System.EventHandler(this.Button_suljeClick);
		// 
		// statusStrip1
		// 
		this.statusStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
					this.toolStripStatusLabel1,
					this.toolStripProgressBar1});
		this.statusStrip1.Location = new System.Drawing.Point(0, 428);
		this.statusStrip1.Name = "statusStrip1";
		this.statusStrip1.Size = new System.Drawing.Size(664, 22);
		// 
		// toolStripStatusLabel1
		// 
		this.toolStripStatusLabel1.Name = "toolStripStatusLabel1";
		this.toolStripStatusLabel1.Text = "toolStripStatusLabel1";
		// 
		// toolStripProgressBar1
		// 
		this.toolStripProgressBar1.Visible = false;
		this.toolStripProgressBar1.Name = "toolStripProgressBar1";
		this.toolStripProgressBar1.Size = new System.Drawing.Size(100, 16);
		// 
		// VisitSearchForm
		// 
		this.ClientSize = new System.Drawing.Size(664, 450);
		this.Controls.Add(this.statusStrip1);
		this.Controls.Add(this.button_sulje);
		this.Controls.Add(this.button_avaa);
		this.Controls.Add(this.dataGrid_kaynnit);
		this.Controls.Add(this.button_hae);
		this.Controls.Add(this.date_loppu);
		this.Controls.Add(this.label_loppu);
		this.Controls.Add(this.date_alku);
		this.Controls.Add(this.label_alku);
		this.Controls.Add(this.text_hakusanat);
		this.Controls.Add(this.label_hakusanat);
		this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
		this.AcceptButton = this.button_hae;
		this.MinimumSize = new System.Drawing.Size(560, 300);
		this.Name = "VisitSearchForm";
		this.Text = "Käyntihaku";
		this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.KayntihakulomakeFormClosing);
		((System.ComponentModel.ISupportInitialize)(this.dataGrid_kaynnit)).EndInit();
		this.statusStrip1.ResumeLayout(false);
		this.statusStrip1.PerformLayout();
		this.ResumeLayout(false);
		this.PerformLayout();
	}
	private System.Windows.Forms.Label label_hakusanat;
	private System.Windows.Forms.TextBox text_hakusanat;
	private System.Windows.Forms.Label label_alku;
	private System.Windows.Forms.DateTimePicker date_alku;
	private System.Windows.Forms.Label label_loppu;
	private System.Windows.Forms.DateTimePicker date_loppu;
	private System.Windows.Forms.Button button_hae;
	private System.Windows.Forms.DataGridView dataGrid_kaynnit;
	private System.Windows.Forms.Button button_avaa;
	private System.Windows.Forms.Button button_sulje;
	private System.Windows.Forms.StatusStrip statusStrip1;
	private System.Windows.Forms.ToolStripStatusLabel toolStripStatusLabel1;
	private System.Windows.Forms.ToolStripProgressBar toolStripProgressBar1;
}
