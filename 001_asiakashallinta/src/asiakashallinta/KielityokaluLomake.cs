/*
 * Dialog for typing a replacement text for a translation id, labelled with the first Translator
 * language. The caller reads Syote after one of the two DialogResult buttons closes it.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace asiakashallinta
{
    public class KielityokaluLomake 
        : BrivavikForm
    {
        /// <summary>
        /// Kept in sync by TextChanged. Setting the box to a non-empty id in the constructor fires
        /// the handler, so syote starts as that id; with id "" it stays "".
        /// </summary>
        private string syote = "";

        private System.ComponentModel.IContainer components;
        private TextBox textBox_uusiTeksti;
        private Label label_kieli;
        private Button button_peru;
        private Button button_tallenna;
        private Label label_korjattavaId;

        public KielityokaluLomake()
            : this("")
        {

        }

        public KielityokaluLomake(string id)
        {
            InitializeComponent();
            label_korjattavaId.Text = id;
            textBox_uusiTeksti.Text = id;

            // Requires Translator.Languages to have at least one entry.
            label_kieli.Text = Translator.Languages[0].Name;
        }

        public string Syote
        {
            get
            {
                // Trimmed on read, so "  abc " is returned as "abc".
                return syote.Trim();
            }
        }

        private void TextBox_uusiTekstiTextChanged(object sender, EventArgs e)
        {
            syote = textBox_uusiTeksti.Text;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The tallenna and peru buttons carry OK and Cancel DialogResults, which close a modal
        /// dialog with that result.
        /// </summary>
        private void InitializeComponent()
        {
            this.label_korjattavaId = new Label();
            this.textBox_uusiTeksti = new TextBox();
            this.button_tallenna = new Button();
            this.button_peru = new Button();
            this.label_kieli = new Label();
            this.SuspendLayout();
            // 
            // label_korjattavaId
            // 
            this.label_korjattavaId.Location = new Point(12, 9);
            this.label_korjattavaId.Name = "label_korjattavaId";
            this.label_korjattavaId.Size = new Size(112, 15);
            this.label_korjattavaId.TabIndex = 0;
            this.label_korjattavaId.Text = "korjattavaId";
            // 
            // textBox_uusiTeksti
            // 
            this.textBox_uusiTeksti.Location = new Point(12, 90);
            this.textBox_uusiTeksti.Name = "textBox_uusiTeksti";
            this.textBox_uusiTeksti.Size = new Size(560, 20);
            this.textBox_uusiTeksti.TabIndex = 1;
            this.textBox_uusiTeksti.TextChanged += new EventHandler(this.TextBox_uusiTekstiTextChanged);
            // 
            // button_tallenna
            // 
            this.button_tallenna.DialogResult = DialogResult.OK;
            this.button_tallenna.Location = new Point(497, 227);
            this.button_tallenna.Name = "button_tallenna";
            this.button_tallenna.Size = new Size(75, 23);
            this.button_tallenna.TabIndex = 2;
            this.button_tallenna.Text = "tallenna";
            this.button_tallenna.UseVisualStyleBackColor = true;
            // 
            // button_peru
            // 
            this.button_peru.DialogResult = DialogResult.Cancel;
            this.button_peru.Location = new Point(416, 227);
            this.button_peru.Name = "button_peru";
            this.button_peru.Size = new Size(75, 23);
            this.button_peru.TabIndex = 3;
            this.button_peru.Text = "peru";
            this.button_peru.UseVisualStyleBackColor = true;
            // 
            // label_kieli
            // 
            this.label_kieli.Font = new Font("Microsoft Sans Serif", 15.75F, FontStyle.Bold, GraphicsUnit.Point, ((byte)(0)));
            this.label_kieli.ImageAlign = ContentAlignment.MiddleRight;
            this.label_kieli.Location = new Point(397, 9);
            this.label_kieli.Name = "label_kieli";
            this.label_kieli.Size = new Size(175, 23);
            this.label_kieli.TabIndex = 4;
            this.label_kieli.Text = "kieli";
            this.label_kieli.TextAlign = ContentAlignment.MiddleRight;
            // 
            // KielityokaluLomake
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(584, 262);
            this.Controls.Add(this.label_kieli);
            this.Controls.Add(this.button_peru);
            this.Controls.Add(this.button_tallenna);
            this.Controls.Add(this.textBox_uusiTeksti);
            this.Controls.Add(this.label_korjattavaId);
            this.MaximumSize = new Size(600, 300);
            this.MinimumSize = new Size(600, 300);
            this.Name = "KielityokaluLomake";
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "KielityokaluLomake";
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
