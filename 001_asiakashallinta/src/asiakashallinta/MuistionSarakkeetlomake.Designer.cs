namespace asiakashallinta
{
	partial class MuistionSarakkeetlomake
	{
		/// <summary>
		/// Designer variable used to keep track of non-visual components.
		/// </summary>
		private System.ComponentModel.IContainer components = null;
		
		/// <summary>
		/// Disposes resources used by the form.
		/// </summary>
		/// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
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
		/// Do not change the method contents inside the source code editor. The Forms designer might
		/// not be able to load this method if it was changed manually.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(MuistionSarakkeetlomake));
			this.buttonSulje = new System.Windows.Forms.Button();
			this.buttonTallenna = new System.Windows.Forms.Button();
			this.listBox1 = new System.Windows.Forms.ListBox();
			this.textBox1 = new System.Windows.Forms.TextBox();
			this.labelNimi = new System.Windows.Forms.Label();
			this.buttonLisaa = new System.Windows.Forms.Button();
			this.buttonYlos = new System.Windows.Forms.Button();
			this.buttonAlas = new System.Windows.Forms.Button();
			this.buttonPoista = new System.Windows.Forms.Button();
			this.label_ohje = new System.Windows.Forms.Label();
			this.buttonPaivitaNimi = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// buttonSulje
			// 
			this.buttonSulje.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonSulje.BackColor = System.Drawing.Color.RoyalBlue;
			this.buttonSulje.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.buttonSulje.Location = new System.Drawing.Point(235, 239);
			this.buttonSulje.Name = "buttonSulje";
			this.buttonSulje.Size = new System.Drawing.Size(107, 33);
			this.buttonSulje.TabIndex = 0;
			this.buttonSulje.Text = "sulje";
			this.buttonSulje.UseVisualStyleBackColor = false;
			this.buttonSulje.Click += new System.EventHandler(this.ButtonSuljeClick);
			// 
			// buttonTallenna
			// 
			this.buttonTallenna.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonTallenna.BackColor = System.Drawing.Color.Lime;
			this.buttonTallenna.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.buttonTallenna.Location = new System.Drawing.Point(122, 239);
			this.buttonTallenna.Name = "buttonTallenna";
			this.buttonTallenna.Size = new System.Drawing.Size(107, 33);
			this.buttonTallenna.TabIndex = 1;
			this.buttonTallenna.Text = "tallenna";
			this.buttonTallenna.UseVisualStyleBackColor = false;
			this.buttonTallenna.Click += new System.EventHandler(this.ButtonTallennaClick);
			// 
			// listBox1
			// 
			this.listBox1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
									| System.Windows.Forms.AnchorStyles.Left) 
									| System.Windows.Forms.AnchorStyles.Right)));
			this.listBox1.FormattingEnabled = true;
			this.listBox1.Location = new System.Drawing.Point(12, 12);
			this.listBox1.Name = "listBox1";
			this.listBox1.Size = new System.Drawing.Size(160, 186);
			this.listBox1.TabIndex = 2;
			this.listBox1.SelectedIndexChanged += new System.EventHandler(this.ListBox1SelectedIndexChanged);
			// 
			// textBox1
			// 
			this.textBox1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.textBox1.Location = new System.Drawing.Point(178, 38);
			this.textBox1.Name = "textBox1";
			this.textBox1.Size = new System.Drawing.Size(164, 20);
			this.textBox1.TabIndex = 3;
			// 
			// labelNimi
			// 
			this.labelNimi.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.labelNimi.Location = new System.Drawing.Point(178, 12);
			this.labelNimi.Name = "labelNimi";
			this.labelNimi.Size = new System.Drawing.Size(164, 23);
			this.labelNimi.TabIndex = 4;
			this.labelNimi.Text = "nimi";
			this.labelNimi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// buttonLisaa
			// 
			this.buttonLisaa.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonLisaa.BackColor = System.Drawing.Color.Yellow;
			this.buttonLisaa.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.buttonLisaa.Location = new System.Drawing.Point(178, 91);
			this.buttonLisaa.Name = "buttonLisaa";
			this.buttonLisaa.Size = new System.Drawing.Size(90, 23);
			this.buttonLisaa.TabIndex = 5;
			this.buttonLisaa.Text = "lisaa";
			this.buttonLisaa.UseVisualStyleBackColor = false;
			this.buttonLisaa.Click += new System.EventHandler(this.ButtonLisaaClick);
			// 
			// buttonYlos
			// 
			this.buttonYlos.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonYlos.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.buttonYlos.Location = new System.Drawing.Point(178, 146);
			this.buttonYlos.Name = "buttonYlos";
			this.buttonYlos.Size = new System.Drawing.Size(51, 23);
			this.buttonYlos.TabIndex = 6;
			this.buttonYlos.Text = "▲";
			this.buttonYlos.UseVisualStyleBackColor = false;
			this.buttonYlos.Click += new System.EventHandler(this.ButtonYlosClick);
			// 
			// buttonAlas
			// 
			this.buttonAlas.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonAlas.BackColor = System.Drawing.SystemColors.Control;
			this.buttonAlas.Font = new System.Drawing.Font("Arial", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.buttonAlas.Location = new System.Drawing.Point(178, 175);
			this.buttonAlas.Name = "buttonAlas";
			this.buttonAlas.Size = new System.Drawing.Size(51, 23);
			this.buttonAlas.TabIndex = 7;
			this.buttonAlas.Text = "▼";
			this.buttonAlas.UseVisualStyleBackColor = false;
			this.buttonAlas.Click += new System.EventHandler(this.ButtonAlasClick);
			// 
			// buttonPoista
			// 
			this.buttonPoista.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonPoista.BackColor = System.Drawing.Color.Red;
			this.buttonPoista.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.buttonPoista.Location = new System.Drawing.Point(178, 118);
			this.buttonPoista.Name = "buttonPoista";
			this.buttonPoista.Size = new System.Drawing.Size(90, 23);
			this.buttonPoista.TabIndex = 8;
			this.buttonPoista.Text = "poista";
			this.buttonPoista.UseVisualStyleBackColor = false;
			this.buttonPoista.Click += new System.EventHandler(this.ButtonPoistaClick);
			// 
			// label_ohje
			// 
			this.label_ohje.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
			this.label_ohje.Location = new System.Drawing.Point(12, 209);
			this.label_ohje.Name = "label_ohje";
			this.label_ohje.Size = new System.Drawing.Size(100, 63);
			this.label_ohje.TabIndex = 9;
			this.label_ohje.Text = "ohje";
			this.label_ohje.TextAlign = System.Drawing.ContentAlignment.BottomLeft;
			// 
			// buttonPaivitaNimi
			// 
			this.buttonPaivitaNimi.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
			this.buttonPaivitaNimi.BackColor = System.Drawing.Color.DeepSkyBlue;
			this.buttonPaivitaNimi.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.buttonPaivitaNimi.Location = new System.Drawing.Point(178, 64);
			this.buttonPaivitaNimi.Name = "buttonPaivitaNimi";
			this.buttonPaivitaNimi.Size = new System.Drawing.Size(164, 23);
			this.buttonPaivitaNimi.TabIndex = 10;
			this.buttonPaivitaNimi.Text = "paivita nimi";
			this.buttonPaivitaNimi.UseVisualStyleBackColor = false;
			this.buttonPaivitaNimi.Click += new System.EventHandler(this.ButtonPaivitaNimiClick);
			// 
			// MuistionSarakkeetlomake
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(354, 284);
			this.Controls.Add(this.buttonPaivitaNimi);
			this.Controls.Add(this.label_ohje);
			this.Controls.Add(this.buttonPoista);
			this.Controls.Add(this.buttonAlas);
			this.Controls.Add(this.buttonYlos);
			this.Controls.Add(this.buttonLisaa);
			this.Controls.Add(this.labelNimi);
			this.Controls.Add(this.textBox1);
			this.Controls.Add(this.listBox1);
			this.Controls.Add(this.buttonTallenna);
			this.Controls.Add(this.buttonSulje);
			this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(370, 322);
			this.Name = "MuistionSarakkeetlomake";
			this.Text = "MuistionSarakkeetlomake";
			this.Shown += new System.EventHandler(this.MuistionSarakkeetlomakeShown);
			this.ResumeLayout(false);
			this.PerformLayout();
		}
		private System.Windows.Forms.Label label_ohje;
		private System.Windows.Forms.Button buttonPaivitaNimi;
		private System.Windows.Forms.Button buttonPoista;
		private System.Windows.Forms.Button buttonAlas;
		private System.Windows.Forms.Button buttonYlos;
		private System.Windows.Forms.Button buttonLisaa;
		private System.Windows.Forms.Label labelNimi;
		private System.Windows.Forms.TextBox textBox1;
		private System.Windows.Forms.ListBox listBox1;
		private System.Windows.Forms.Button buttonTallenna;
		private System.Windows.Forms.Button buttonSulje;
	}
}
