/*
 * Displays one reservation's customer, employee, service and time in a small fixed-size window,
 * with a translated instruction text. The constructor stores the reservation before building the
 * controls and filling the labels. Closing the window by any path runs the FormClosing handler,
 * which clears ReservationView.CutReservation and refreshes AppContext.Instance when one exists.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace asiakashallinta
{
    public class LeikePoyta : BrivavikForm
    {
        Varaus varaus;
        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.Button button_peruuta;
        private System.Windows.Forms.Label label_ohje;
        private System.Windows.Forms.Label label_palvelu;
        private System.Windows.Forms.Label label_aika;
        private System.Windows.Forms.Label label_tekija;
        private System.Windows.Forms.Label label_asiakas;

        public LeikePoyta(Varaus v)
        {
            varaus = v;
            InitializeComponent();
            // This has to run after InitializeComponent, because before that call the label fields
            // are still null.
            paivitaTekstit();
            
        }
        /// <summary>
        /// Päivitetään tekstit
        /// </summary>
        private void paivitaTekstit()
        {
            Asiakas asiakas = varaus.asiakas;
            if (asiakas == null)
            {
                // When the reservation carries no customer object, the customer is looked up
                // locally by its id.
                asiakas = Asiakas.haeLokaalista(varaus.Asiakas_id);
            }
            Tyontekija tekija = ServiceFactory.annaTyontekija(varaus.Tyontekija_id);
            Palvelu palvelu = ServiceFactory.annaPalvelu(varaus.Palvelu_id);
            this.Text = Translator.Translate("LeikePoyta", "form_otsikko");
            // A null lookup result leaves its label empty rather than showing the translated
            // prefix alone.
            if(asiakas != null)
            {
                this.label_asiakas.Text = Translator.Translate("LeikePoyta", "label_asiakas") + asiakas.ToString();
            }
            else
            {
                this.label_asiakas.Text = "";
            }
            if (tekija != null)
            {
                this.label_tekija.Text = Translator.Translate("LeikePoyta", "label_tekija") + tekija.ToString();
            }
            else
            {
                this.label_tekija.Text = "";
            }
            if (palvelu != null)
            {
                this.label_palvelu.Text = Translator.Translate("LeikePoyta", "label_palvelu") + palvelu.ToString();
            }
            else
            {
                this.label_palvelu.Text = "";
            }

            // The start shows day, month, hour and minute, but the end shows only hour and minute,
            // so an end on a later day shows no date.
            this.label_aika.Text = Translator.Translate("LeikePoyta", "label_aika") + varaus.Aika_alkaa.ToString("dd.MM HH:mm") + " - " + varaus.Aika_paattyy.ToString("HH:mm");
            this.label_ohje.Text = Translator.Translate("LeikePoyta", "label_ohje");

        }
        void Button_peruutaClick(object sender, EventArgs e)
        {
            // Close still raises FormClosing, so the cancel button gets the same cleanup as
            // closing the window.
            Close();
        }
        
        void LeikePoytaFormClosing(object sender, FormClosingEventArgs e)
        {
            ReservationView.CutReservation = null;
            // The refresh is skipped when there is no AppContext instance.
            if (AppContext.Instance != null)
            {
                AppContext.Instance.Refresh();
            }
        }
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(LeikePoyta));
            this.label_asiakas = new System.Windows.Forms.Label();
            this.label_tekija = new System.Windows.Forms.Label();
            this.label_aika = new System.Windows.Forms.Label();
            this.button_peruuta = new System.Windows.Forms.Button();
            this.label_palvelu = new System.Windows.Forms.Label();
            this.label_ohje = new System.Windows.Forms.Label();
            this.SuspendLayout();
            // 
            // label_asiakas
            // 
            this.label_asiakas.Location = new System.Drawing.Point(12, 9);
            this.label_asiakas.Name = "label_asiakas";
            this.label_asiakas.Size = new System.Drawing.Size(194, 23);
            this.label_asiakas.TabIndex = 0;
            this.label_asiakas.Text = "asiakas";
            // 
            // label_tekija
            // 
            this.label_tekija.Location = new System.Drawing.Point(12, 32);
            this.label_tekija.Name = "label_tekija";
            this.label_tekija.Size = new System.Drawing.Size(194, 23);
            this.label_tekija.TabIndex = 1;
            this.label_tekija.Text = "tekija";
            // 
            // label_aika
            // 
            this.label_aika.Location = new System.Drawing.Point(12, 78);
            this.label_aika.Name = "label_aika";
            this.label_aika.Size = new System.Drawing.Size(194, 23);
            this.label_aika.TabIndex = 2;
            this.label_aika.Text = "aika";
            // 
            // button_peruuta
            // 
            this.button_peruuta.Location = new System.Drawing.Point(12, 192);
            this.button_peruuta.Name = "button_peruuta";
            this.button_peruuta.Size = new System.Drawing.Size(100, 23);
            this.button_peruuta.TabIndex = 3;
            this.button_peruuta.Text = "Peruuta";
            this.button_peruuta.UseVisualStyleBackColor = true;
            this.button_peruuta.Click += new System.EventHandler(this.Button_peruutaClick);
            // 
            // label_palvelu
            // 
            this.label_palvelu.Location = new System.Drawing.Point(12, 55);
            this.label_palvelu.Name = "label_palvelu";
            this.label_palvelu.Size = new System.Drawing.Size(194, 23);
            this.label_palvelu.TabIndex = 4;
            this.label_palvelu.Text = "palvelu";
            // 
            // label_ohje
            // 
            this.label_ohje.Location = new System.Drawing.Point(12, 101);
            this.label_ohje.Name = "label_ohje";
            this.label_ohje.Size = new System.Drawing.Size(225, 88);
            this.label_ohje.TabIndex = 5;
            this.label_ohje.Text = "ohje";
            // 
            // LeikePoyta
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(249, 227);
            this.Controls.Add(this.label_ohje);
            this.Controls.Add(this.label_palvelu);
            this.Controls.Add(this.button_peruuta);
            this.Controls.Add(this.label_aika);
            this.Controls.Add(this.label_tekija);
            this.Controls.Add(this.label_asiakas);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "LeikePoyta";
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.Text = "LeikePoyta";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.LeikePoytaFormClosing);
            this.ResumeLayout(false);
        }
	}
}
