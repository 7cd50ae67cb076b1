namespace asiakashallinta
{
	partial class Muistiolomake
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
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Muistiolomake));
			this.dataGrid_muistio = new System.Windows.Forms.DataGridView();
			this.button_lisaa_rivi = new System.Windows.Forms.Button();
			this.button_poista_valitut = new System.Windows.Forms.Button();
			this.button_sarakkeet = new System.Windows.Forms.Button();
			this.button_tallenna = new System.Windows.Forms.Button();
			this.button_sulje = new System.Windows.Forms.Button();
			((System.ComponentModel.ISupportInitialize)(this.dataGrid_muistio)).BeginInit();
			this.SuspendLayout();
			// 
			// dataGrid_muistio
			// 
			this.dataGrid_muistio.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
			this.dataGrid_muistio.AllowUserToAddRows = false;
			this.dataGrid_muistio.AllowUserToDeleteRows = false;
			this.dataGrid_muistio.Location = new System.Drawing.Point(12, 12);
			this.dataGrid_muistio.Name = "dataGrid_muistio";
			this.dataGrid_muistio.Size = new System.Drawing.Size(660, 360);
			this.dataGrid_muistio.TabIndex = 0;
			this.dataGrid_muistio.CellBeginEdit += new System.Windows.Forms.DataGridViewCellCancelEventHandler(this.DataGrid_muistioCellBeginEdit);
			this.dataGrid_muistio.CellValueChanged += new System.Windows.Forms.DataGridViewCellEventHandler(this.DataGrid_muistioCellValueChanged);
			this.dataGrid_muistio.DataBindingComplete += new System.Windows.Forms.DataGridViewBindingCompleteEventHandler(this.DataGrid_muistioDataBindingComplete);
			// 
			// button_lisaa_rivi
			// 
			this.button_lisaa_rivi.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.button_lisaa_rivi.Location = new System.Drawing.Point(12, 382);
			this.button_lisaa_rivi.Name = "button_lisaa_rivi";
			this.button_lisaa_rivi.Size = new System.Drawing.Size(107, 33);
			this.button_lisaa_rivi.TabIndex = 1;
			this.button_lisaa_rivi.Text = "button_lisaa_rivi";
			this.button_lisaa_rivi.Click += new System.EventHandler(this.Button_lisaa_riviClick);
			// 
			// button_poista_valitut
			// 
			this.button_poista_valitut.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.button_poista_valitut.Location = new System.Drawing.Point(125, 382);
			this.button_poista_valitut.Name = "button_poista_valitut";
			this.button_poista_valitut.Size = new System.Drawing.Size(107, 33);
			this.button_poista_valitut.TabIndex = 2;
			this.button_poista_valitut.Text = "button_poista_valitut";
			this.button_poista_valitut.Click += new System.EventHandler(this.Button_poista_valitutClick);
			// 
			// button_sarakkeet
			// 
			this.button_sarakkeet.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.button_sarakkeet.Location = new System.Drawing.Point(238, 382);
			this.button_sarakkeet.Name = "button_sarakkeet";
			this.button_sarakkeet.Size = new System.Drawing.Size(107, 33);
			this.button_sarakkeet.TabIndex = 3;
			this.button_sarakkeet.Text = "button_sarakkeet";
			this.button_sarakkeet.Click += new System.EventHandler(this.Button_sarakkeetClick);
			// 
			// button_tallenna
			// 
			this.button_tallenna.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.button_tallenna.BackColor = System.Drawing.Color.Lime;
			this.button_tallenna.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.button_tallenna.UseVisualStyleBackColor = false;
			this.button_tallenna.Location = new System.Drawing.Point(446, 382);
			this.button_tallenna.Name = "button_tallenna";
			this.button_tallenna.Size = new System.Drawing.Size(107, 33);
			this.button_tallenna.TabIndex = 4;
			this.button_tallenna.Text = "button_tallenna";
			this.button_tallenna.Click += new System.EventHandler(this.Button_tallennaClick);
			// 
			// button_sulje
			// 
			this.button_sulje.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.button_sulje.BackColor = System.Drawing.Color.RoyalBlue;
			this.button_sulje.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.button_sulje.UseVisualStyleBackColor = false;
			this.button_sulje.Location = new System.Drawing.Point(565, 382);
			this.button_sulje.Name = "button_sulje";
			this.button_sulje.Size = new System.Drawing.Size(107, 33);
			this.button_sulje.TabIndex = 5;
			this.button_sulje.Text = "button_sulje";
			this.button_sulje.Click += new System.EventHandler(this.Button_suljeClick);
			// 
			// Muistiolomake
			// 
			this.ClientSize = new System.Drawing.Size(684, 427);
			this.Controls.Add(this.button_sulje);
			this.Controls.Add(this.button_tallenna);
			this.Controls.Add(this.button_sarakkeet);
			this.Controls.Add(this.button_poista_valitut);
			this.Controls.Add(this.button_lisaa_rivi);
			this.Controls.Add(this.dataGrid_muistio);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MinimumSize = new System.Drawing.Size(600, 300);
			this.Name = "Muistiolomake";
			this.Text = "Muistio";
			this.Shown += new System.EventHandler(this.MuistiolomakeShown);
			((System.ComponentModel.ISupportInitialize)(this.dataGrid_muistio)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();
		}
		private System.Windows.Forms.DataGridView dataGrid_muistio;
		private System.Windows.Forms.Button button_lisaa_rivi;
		private System.Windows.Forms.Button button_poista_valitut;
		private System.Windows.Forms.Button button_sarakkeet;
		private System.Windows.Forms.Button button_tallenna;
		private System.Windows.Forms.Button button_sulje;
	}
}
