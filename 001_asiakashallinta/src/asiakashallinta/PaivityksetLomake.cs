/*
 * Builds a dialog showing a caller-given title, instruction text and read-only scrollable update
 * text, with Yes and No buttons and one checkbox. The constructor builds the controls, replaces
 * their placeholder captions with translated strings, then applies the caller's three strings.
 * Each button carries a DialogResult, so clicking it closes a dialog opened with ShowDialog and
 * returns Yes or No, after which the caller can read the checkbox through EiPaivityksiaJatkossa.
 */
using System.Drawing;
using System.Windows.Forms;

namespace asiakashallinta
{
	public class PaivityksetLomake : System.Windows.Forms.Form
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components;
		private System.Windows.Forms.CheckBox check_paivitykset_jatkossa;
		private System.Windows.Forms.Button button_kylla;
		private System.Windows.Forms.Button button_ei;
		private System.Windows.Forms.Label label_paivita;
		private System.Windows.Forms.Label label_viesti;
		private System.Windows.Forms.TextBox textBox1;
		private System.Windows.Forms.Label labelOhje;

		public PaivityksetLomake(string otsikko, string teksti, string paivitykset)
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
			// Must run after InitializeComponent, which creates the controls it writes to; it
			// overwrites designer placeholders such as "kylla" and "ei".
			paivitaTekstit();
			this.Text = otsikko;
			labelOhje.Text = teksti;
			textBox1.Text = paivitykset;
        }

		private void paivitaTekstit()
		{
            label_viesti.Text = Translator.Translate("PaivityksetLomake", "label_viesti");
            label_paivita.Text = Translator.Translate("PaivityksetLomake", "label_paivita");
			check_paivitykset_jatkossa.Text = Translator.Translate("PaivityksetLomake", "check_hae_jatkossa");
            button_ei.Text = Translator.Translate("Yleiset", "ei");
            button_kylla.Text = Translator.Translate("Yleiset", "kylla");
        }

        /// <summary>
        /// Reads the checkbox live, so its value reflects the user's choice once the dialog has
        /// closed.
        /// </summary>
        public bool EiPaivityksiaJatkossa
        {
        	get
        	{
        		return check_paivitykset_jatkossa.Checked;
        	}
        }
		

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
		

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.labelOhje = new System.Windows.Forms.Label();
			this.textBox1 = new System.Windows.Forms.TextBox();
			this.label_viesti = new System.Windows.Forms.Label();
			this.label_paivita = new System.Windows.Forms.Label();
			this.button_kylla = new System.Windows.Forms.Button();
			this.button_ei = new System.Windows.Forms.Button();
			this.check_paivitykset_jatkossa = new System.Windows.Forms.CheckBox();
			this.SuspendLayout();
			// 
			// labelOhje
			// 
			this.labelOhje.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right));
			this.labelOhje.Location = new System.Drawing.Point(12, 9);
			this.labelOhje.Name = "labelOhje";
			this.labelOhje.Size = new System.Drawing.Size(466, 65);
			this.labelOhje.TabIndex = 4;
			this.labelOhje.Text = "ohje";
			// 
			// textBox1
			// 
			this.textBox1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
				| System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			this.textBox1.Location = new System.Drawing.Point(12, 95);
			this.textBox1.Multiline = true;
			this.textBox1.Name = "textBox1";
			this.textBox1.ReadOnly = true;
			this.textBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
			this.textBox1.Size = new System.Drawing.Size(466, 112);
			this.textBox1.TabIndex = 3;
			// 
			// label_viesti
			// 
			this.label_viesti.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right));
			this.label_viesti.Location = new System.Drawing.Point(12, 74);
			this.label_viesti.Name = "label_viesti";
			this.label_viesti.Size = new System.Drawing.Size(466, 18);
			this.label_viesti.TabIndex = 5;
			this.label_viesti.Text = "viesti";
			this.label_viesti.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// label_paivita
			// 
			this.label_paivita.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right)));
			this.label_paivita.Location = new System.Drawing.Point(12, 210);
			this.label_paivita.Name = "label_paivita";
			this.label_paivita.Size = new System.Drawing.Size(466, 18);
			this.label_paivita.TabIndex = 6;
			this.label_paivita.Text = "paivita";
			this.label_paivita.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// button_kylla
			// 
			this.button_kylla.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.button_kylla.DialogResult = System.Windows.Forms.DialogResult.Yes;
			this.button_kylla.Location = new System.Drawing.Point(294, 231);
			this.button_kylla.Name = "button_kylla";
			this.button_kylla.Size = new System.Drawing.Size(89, 35);
			this.button_kylla.TabIndex = 0;
			this.button_kylla.Text = "kylla";
			this.button_kylla.UseVisualStyleBackColor = true;
			// 
			// button_ei
			// 
			this.button_ei.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
			this.button_ei.DialogResult = System.Windows.Forms.DialogResult.No;
			this.button_ei.Location = new System.Drawing.Point(389, 231);
			this.button_ei.Name = "button_ei";
			this.button_ei.Size = new System.Drawing.Size(89, 35);
			this.button_ei.TabIndex = 1;
			this.button_ei.Text = "ei";
			this.button_ei.UseVisualStyleBackColor = true;
			// 
			// check_paivitykset_jatkossa
			// 
			this.check_paivitykset_jatkossa.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
				| System.Windows.Forms.AnchorStyles.Right));
			this.check_paivitykset_jatkossa.Location = new System.Drawing.Point(12, 242);
			this.check_paivitykset_jatkossa.Name = "check_paivitykset_jatkossa";
			this.check_paivitykset_jatkossa.Size = new System.Drawing.Size(276, 24);
			this.check_paivitykset_jatkossa.TabIndex = 2;
			this.check_paivitykset_jatkossa.Text = "paivitykset jatkossa";
			this.check_paivitykset_jatkossa.UseVisualStyleBackColor = true;
			// 
			// PaivityksetLomake
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(490, 278);
			this.Controls.Add(this.check_paivitykset_jatkossa);
			this.Controls.Add(this.button_ei);
			this.Controls.Add(this.button_kylla);
			this.Controls.Add(this.label_paivita);
			this.Controls.Add(this.label_viesti);
			this.Controls.Add(this.textBox1);
			this.Controls.Add(this.labelOhje);
			this.Icon = YLEISET.KaikkiKuvat.Brivavik_ikoni_16px;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.MinimumSize = new System.Drawing.Size(506, 316);
			this.Name = "PaivityksetLomake";
			this.Text = "PaivityksetLomake";
			this.ResumeLayout(false);
			this.PerformLayout();
		}
		#endregion

	}
}
