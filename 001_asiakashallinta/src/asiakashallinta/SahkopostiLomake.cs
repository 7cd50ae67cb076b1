/*
 * A WinForms dialog that sends one email, with a subject and body typed by the user, to each
 * recipient row in a two-column string array, optionally attaching one file per row. The
 * constructor stores the array and a billing flag, builds the controls, then fills every visible
 * text through Translator, choosing billing or general keys by the flag. Clicking send walks the
 * rows in order, calling AppUtilities.lahetaSahkoposti for each. A failed row is logged and
 * reported without stopping the loop, and a count of successes is shown before the form closes.
 */
namespace asiakashallinta
{
    using System;
    using System.Drawing;
    using System.Windows.Forms;
    using Utils.MessageBoxExLib;
    using log4net;
    
    public class SahkopostiLomake : BrivavikForm
    {
        /// <summary>
        /// Receives the full exception text of each failed send.
        /// </summary>
        private static readonly ILog log = LogManager.GetLogger(typeof(SahkopostiLomake));
        
        /// <summary>
        /// Row i holds the recipient in column 0 and an optional attachment path in column 1, where
        /// null means no attachment; GetLength(0) gives the number of emails for both the count
        /// label and the send loop.
        /// </summary>
        private string[,] lahetettavat;        

        /// <summary>
        /// Picks the billing set of translation keys for the form title, the instruction and count
        /// labels, and the success message.
        /// </summary>
        private bool laskutus;

        public SahkopostiLomake(string[,] lista, bool onkoLaskutus)
        {
            this.laskutus = onkoLaskutus;
            this.lahetettavat = lista;
            // The controls must exist before paivitaTekstit assigns their text, so
            // InitializeComponent has to run first.
            InitializeComponent();
            paivitaTekstit();
        }
        private void paivitaTekstit()
        {
            if (laskutus == true)
            {
                this.Text = Translator.Translate("SahkopostiLomake", "form_otsikko_laskutus");
                this.label_ohje.Text = Translator.Translate("SahkopostiLomake", "label_ohje_laskutus");
                // The row count is appended after the translated text, so three rows show that
                // text followed by 3.
                this.label_laskuja.Text = Translator.Translate("SahkopostiLomake", "label_laskuja_laskutus") + lahetettavat.GetLength(0);
            }
            else
            {
                this.Text = Translator.Translate("SahkopostiLomake", "form_otsikko");
                this.label_ohje.Text = Translator.Translate("SahkopostiLomake", "label_ohje");
                this.label_laskuja.Text = Translator.Translate("SahkopostiLomake", "label_laskuja") + lahetettavat.GetLength(0);
            }
            this.label_viesti.Text = Translator.Translate("SahkopostiLomake", "label_viesti");
            this.label_otsikko.Text = Translator.Translate("SahkopostiLomake", "label_otsikko");
            this.buttonLaheta.Text = Translator.Translate("SahkopostiLomake", "button_laheta");
            this.buttonPeruuta.Text = Translator.Translate("SahkopostiLomake", "button_peruuta");
        }

        void ButtonPeruutaClick(object sender, EventArgs e)
        {
            this.Close();
        }
        
        void ButtonLahetaClick(object sender, EventArgs e)
        {
            
            int lahetetty = 0;
            for (int i = 0; i < lahetettavat.GetLength(0); i++)
            {
                string vastaanottaja = lahetettavat[i, 0];
                string[] tiedostot;
                // A non-null path becomes a one-element attachment array, and null passes no
                // attachments.
                if (lahetettavat[i, 1] != null)
                {
                    tiedostot = new String[1];
                    tiedostot[0] = lahetettavat[i, 1];
                }
                else
                {
                    tiedostot = null;
                }
                try
                {
                    AppUtilities.lahetaSahkoposti(vastaanottaja, this.text_otsikko.Text, this.text_viesti.Text, tiedostot);
                    // Counted only when the send call returns without throwing.
                    lahetetty++;
                }
                catch (Exception ex)
                {
                    // Catching per recipient lets the remaining rows still be sent, and each
                    // failure gets its own message box naming that recipient.
                    log.Error(ex.ToString());
                    MessageBoxEx viestiLaatikko = ServiceFactory.CreateMessageBox();
                    viestiLaatikko.Caption = Translator.Translate("SahkopostiLomake", "lahetys_epaonnistui_otsikko");
                    viestiLaatikko.Text = Translator.Translate("SahkopostiLomake", "lahetys_epaonnistui_1") + vastaanottaja + Translator.Translate("SahkopostiLomake", "lahetys_epaonnistui_2");
                    viestiLaatikko.Show();
                }
            }            
            // With zero successes no summary appears; for example, 5 rows with 2 failures report
            // 3.
            if (lahetetty > 0)
            {
                
                if (laskutus == true)
                {
                    MessageBoxEx viestiLaatikko = ServiceFactory.CreateMessageBox();
                    viestiLaatikko.Caption = Translator.Translate("SahkopostiLomake", "laskua_lahetetty_otsikko_laskutus");
                    viestiLaatikko.Text = lahetetty + Translator.Translate("SahkopostiLomake", "laskua_lahetetty_laskutus");
                    viestiLaatikko.Show();
                }
                else
                {
                    MessageBoxEx viestiLaatikko = ServiceFactory.CreateMessageBox();
                    viestiLaatikko.Caption = Translator.Translate("SahkopostiLomake", "laskua_lahetetty_otsikko");
                    viestiLaatikko.Text = lahetetty + Translator.Translate("SahkopostiLomake", "laskua_lahetetty");
                    viestiLaatikko.Show();
                }
            
            }
            // Closes after every send attempt, whether or not any email went out.
            this.Close(); 
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Managed components are released only on an explicit Dispose, not from the finalizer
            // path.
            if (disposing) {
                if (components != null) {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }
        
        void InitializeComponent()
        {
            this.label_ohje = new System.Windows.Forms.Label();
            this.label_otsikko = new System.Windows.Forms.Label();
            this.text_otsikko = new System.Windows.Forms.TextBox();
            this.label_viesti = new System.Windows.Forms.Label();
            this.text_viesti = new System.Windows.Forms.TextBox();
            this.buttonLaheta = new System.Windows.Forms.Button();
            this.buttonPeruuta = new System.Windows.Forms.Button();
            this.label_laskuja = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // label_ohje
            // 
            this.label_ohje.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.label_ohje.Location = new System.Drawing.Point(12, 9);
            this.label_ohje.Name = "label_ohje";
            this.label_ohje.Size = new System.Drawing.Size(458, 51);
            this.label_ohje.TabIndex = 0;
            this.label_ohje.Text = "ohje";
            // 
            // label_otsikko
            // 
            this.label_otsikko.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.label_otsikko.Location = new System.Drawing.Point(12, 60);
            this.label_otsikko.Name = "label_otsikko";
            this.label_otsikko.Size = new System.Drawing.Size(458, 23);
            this.label_otsikko.TabIndex = 1;
            this.label_otsikko.Text = "otsikko";
            this.label_otsikko.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // text_otsikko
            // 
            this.text_otsikko.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.text_otsikko.Location = new System.Drawing.Point(12, 86);
            this.text_otsikko.Name = "text_otsikko";
            this.text_otsikko.Size = new System.Drawing.Size(458, 20);
            this.text_otsikko.TabIndex = 2;
            // 
            // label_viesti
            // 
            this.label_viesti.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            this.label_viesti.Location = new System.Drawing.Point(12, 109);
            this.label_viesti.Name = "label_viesti";
            this.label_viesti.Size = new System.Drawing.Size(458, 23);
            this.label_viesti.TabIndex = 3;
            this.label_viesti.Text = "viesti";
            this.label_viesti.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // text_viesti
            // 
            this.text_viesti.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom 
                        | System.Windows.Forms.AnchorStyles.Left 
                        | System.Windows.Forms.AnchorStyles.Right;
            this.text_viesti.Location = new System.Drawing.Point(12, 135);
            this.text_viesti.Multiline = true;
            this.text_viesti.Name = "text_viesti";
            this.text_viesti.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.text_viesti.Size = new System.Drawing.Size(458, 129);
            this.text_viesti.TabIndex = 4;
            // 
            // buttonLaheta
            // 
            this.buttonLaheta.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.buttonLaheta.Location = new System.Drawing.Point(266, 280);
            this.buttonLaheta.Name = "buttonLaheta";
            this.buttonLaheta.Size = new System.Drawing.Size(99, 30);
            this.buttonLaheta.TabIndex = 5;
            this.buttonLaheta.Text = "laheta";
            this.buttonLaheta.UseVisualStyleBackColor = true;
            this.buttonLaheta.Click += new System.EventHandler(this.ButtonLahetaClick);
            // 
            // buttonPeruuta
            // 
            this.buttonPeruuta.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right;
            this.buttonPeruuta.Location = new System.Drawing.Point(371, 280);
            this.buttonPeruuta.Name = "buttonPeruuta";
            this.buttonPeruuta.Size = new System.Drawing.Size(99, 30);
            this.buttonPeruuta.TabIndex = 6;
            this.buttonPeruuta.Text = "peruuta";
            this.buttonPeruuta.UseVisualStyleBackColor = true;
            this.buttonPeruuta.Click += new System.EventHandler(this.ButtonPeruutaClick);
            // 
            // label_laskuja
            // 
            this.label_laskuja.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left 
                        | System.Windows.Forms.AnchorStyles.Right;
            this.label_laskuja.Location = new System.Drawing.Point(12, 290);
            this.label_laskuja.Name = "label_laskuja";
            this.label_laskuja.Size = new System.Drawing.Size(248, 23);
            this.label_laskuja.TabIndex = 7;
            this.label_laskuja.Text = "laskuja kpl";
            this.label_laskuja.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // SahkopostiLomake
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(482, 322);
            this.Controls.Add(this.label_laskuja);
            this.Controls.Add(this.buttonPeruuta);
            this.Controls.Add(this.buttonLaheta);
            this.Controls.Add(this.text_viesti);
            this.Controls.Add(this.label_viesti);
            this.Controls.Add(this.text_otsikko);
            this.Controls.Add(this.label_otsikko);
            this.Controls.Add(this.label_ohje);
            this.Icon = YLEISET.KaikkiKuvat.Brivavik_ikoni_16px;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(498, 360);
            this.Name = "SahkopostiLomake";
            this.Text = "SahkopostiLomake";
            this.ResumeLayout(false);
            this.PerformLayout();

        }
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Button buttonPeruuta;
        private System.Windows.Forms.Button buttonLaheta;
        private System.Windows.Forms.Label label_laskuja;
        private System.Windows.Forms.TextBox text_viesti;
        private System.Windows.Forms.Label label_viesti;
        private System.Windows.Forms.TextBox text_otsikko;
        private System.Windows.Forms.Label label_otsikko;
        private System.Windows.Forms.Label label_ohje;
    }
}
