using System;

namespace asiakashallinta {
	public partial class Huomiolomake {
		private System.Windows.Forms.CheckBox checkEiOfflineen;
		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.Label labelOhje;
		private System.Windows.Forms.TextBox textKuvaus;
		private System.Windows.Forms.Label labelPoikkeus;
		protected override void Dispose(bool disposing) {
			if (disposing && (components != null)) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}
		private System.Windows.Forms.Button buttonLaheta;
		private System.Windows.Forms.Button buttonSulje;
		void InitializeComponent() {
			this.checkEiOfflineen = new System.Windows.Forms.CheckBox();
			this.labelOhje = new System.Windows.Forms.Label();
			this.buttonLaheta = new System.Windows.Forms.Button();
			this.buttonSulje = new System.Windows.Forms.Button();
			this.textKuvaus = new System.Windows.Forms.TextBox();
			this.labelPoikkeus = new System.Windows.Forms.Label();
			this.SuspendLayout();
			//
			// checkEiOfflineen
			//
			this.checkEiOfflineen.Location = new System.Drawing.Point(12, 230);
			this.checkEiOfflineen.Name = "checkEiOfflineen";
			this.checkEiOfflineen.Size = new System.Drawing.Size(356, 24);
			this.checkEiOfflineen.TabIndex = 0;
			this.checkEiOfflineen.Text = "ala mene offline-tilaan";
			this.checkEiOfflineen.UseVisualStyleBackColor = true;
			//
			// labelOhje
			//
			this.labelOhje.Location = new System.Drawing.Point(12, 9);
			this.labelOhje.Name = "labelOhje";
			this.labelOhje.Size = new System.Drawing.Size(356, 70);
			this.labelOhje.TabIndex = 1;
			this.labelOhje.Text = "ohje";
			//
			// buttonLaheta
			//
			this.buttonLaheta.BackColor = System.Drawing.Color.Lime;
			this.buttonLaheta.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.buttonLaheta.Location = new System.Drawing.Point(12, 268);
			this.buttonLaheta.Name = "buttonLaheta";
			this.buttonLaheta.Size = new System.Drawing.Size(167, 34);
			this.buttonLaheta.TabIndex = 2;
			this.buttonLaheta.Text = "laheta";
			this.buttonLaheta.UseVisualStyleBackColor = false;
			this.buttonLaheta.Click += new System.EventHandler(this.ButtonLahetaClick);
			//
			// buttonSulje
			//
			this.buttonSulje.BackColor = System.Drawing.Color.RoyalBlue;
			this.buttonSulje.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.buttonSulje.Location = new System.Drawing.Point(271, 268);
			this.buttonSulje.Name = "buttonSulje";
			this.buttonSulje.Size = new System.Drawing.Size(97, 34);
			this.buttonSulje.TabIndex = 3;
			this.buttonSulje.Text = "sulje";
			this.buttonSulje.UseVisualStyleBackColor = false;
			this.buttonSulje.Click += new System.EventHandler(this.ButtonSuljeClick);
			//
			// textKuvaus
			//
			this.textKuvaus.Location = new System.Drawing.Point(12, 105);
			this.textKuvaus.Multiline = true;
			this.textKuvaus.Name = "textKuvaus";
			this.textKuvaus.ReadOnly = true;
			this.textKuvaus.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
			this.textKuvaus.Size = new System.Drawing.Size(356, 115);
			this.textKuvaus.TabIndex = 4;
			//
			// labelPoikkeus
			//
			this.labelPoikkeus.Location = new System.Drawing.Point(12, 79);
			this.labelPoikkeus.Name = "labelPoikkeus";
			this.labelPoikkeus.Size = new System.Drawing.Size(356, 23);
			this.labelPoikkeus.TabIndex = 5;
			this.labelPoikkeus.Text = "poikkeus";
			this.labelPoikkeus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			//
			// Huomiolomake
			//
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(380, 314);
			this.Controls.Add(this.labelPoikkeus);
			this.Controls.Add(this.textKuvaus);
			this.Controls.Add(this.buttonSulje);
			this.Controls.Add(this.buttonLaheta);
			this.Controls.Add(this.labelOhje);
			this.Controls.Add(this.checkEiOfflineen);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.Icon = asiakashallinta.YLEISET.KaikkiKuvat.Brivavik_ikoni_16px;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "Huomiolomake";
			this.Text = "Huomiolomake";
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.HuomiolomakeFormClosed);
			this.ResumeLayout(false);
			this.PerformLayout();
		}
	}
}
