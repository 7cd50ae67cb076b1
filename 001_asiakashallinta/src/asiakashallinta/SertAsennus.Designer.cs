namespace asiakashallinta
{
    partial class SertAsennus
    {
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.Label label_ohje;
        private System.Windows.Forms.Label label_client_sert;
        private System.Windows.Forms.ComboBox combo_client_sert;
        private System.Windows.Forms.Label label_server_sert;
        private System.Windows.Forms.TextBox text_server_sert;
        private System.Windows.Forms.Label label_asiakasnumero;
        private System.Windows.Forms.TextBox text_asiakasnumero;
        private System.Windows.Forms.Label label_aineistoryhma;
        private System.Windows.Forms.TextBox text_aineistoryhma;
        private System.Windows.Forms.Button button_tallenna;
        private System.Windows.Forms.Button button_sulje;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SertAsennus));
            this.label_ohje = new System.Windows.Forms.Label();
            this.label_client_sert = new System.Windows.Forms.Label();
            this.combo_client_sert = new System.Windows.Forms.ComboBox();
            this.label_server_sert = new System.Windows.Forms.Label();
            this.text_server_sert = new System.Windows.Forms.TextBox();
            this.label_asiakasnumero = new System.Windows.Forms.Label();
            this.text_asiakasnumero = new System.Windows.Forms.TextBox();
            this.label_aineistoryhma = new System.Windows.Forms.Label();
            this.text_aineistoryhma = new System.Windows.Forms.TextBox();
            this.button_tallenna = new System.Windows.Forms.Button();
            this.button_sulje = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // label_ohje
            // 
            this.label_ohje.Location = new System.Drawing.Point(12, 12);
            this.label_ohje.Name = "label_ohje";
            this.label_ohje.Size = new System.Drawing.Size(400, 48);
            this.label_ohje.TabIndex = 0;
            // 
            // label_client_sert
            // 
            this.label_client_sert.Location = new System.Drawing.Point(12, 72);
            this.label_client_sert.Name = "label_client_sert";
            this.label_client_sert.Size = new System.Drawing.Size(160, 16);
            this.label_client_sert.TabIndex = 1;
            // 
            // combo_client_sert
            // 
            this.combo_client_sert.FormattingEnabled = true;
            this.combo_client_sert.Location = new System.Drawing.Point(178, 69);
            this.combo_client_sert.Name = "combo_client_sert";
            this.combo_client_sert.Size = new System.Drawing.Size(234, 21);
            this.combo_client_sert.TabIndex = 2;
            // 
            // label_server_sert
            // 
            this.label_server_sert.Location = new System.Drawing.Point(12, 100);
            this.label_server_sert.Name = "label_server_sert";
            this.label_server_sert.Size = new System.Drawing.Size(160, 16);
            this.label_server_sert.TabIndex = 3;
            // 
            // text_server_sert
            // 
            this.text_server_sert.Location = new System.Drawing.Point(178, 97);
            this.text_server_sert.Name = "text_server_sert";
            this.text_server_sert.Size = new System.Drawing.Size(234, 20);
            this.text_server_sert.TabIndex = 4;
            // 
            // label_asiakasnumero
            // 
            this.label_asiakasnumero.Location = new System.Drawing.Point(12, 128);
            this.label_asiakasnumero.Name = "label_asiakasnumero";
            this.label_asiakasnumero.Size = new System.Drawing.Size(160, 16);
            this.label_asiakasnumero.TabIndex = 5;
            // 
            // text_asiakasnumero
            // 
            this.text_asiakasnumero.Location = new System.Drawing.Point(178, 125);
            this.text_asiakasnumero.Name = "text_asiakasnumero";
            this.text_asiakasnumero.Size = new System.Drawing.Size(234, 20);
            this.text_asiakasnumero.TabIndex = 6;
            // 
            // label_aineistoryhma
            // 
            this.label_aineistoryhma.Location = new System.Drawing.Point(12, 156);
            this.label_aineistoryhma.Name = "label_aineistoryhma";
            this.label_aineistoryhma.Size = new System.Drawing.Size(160, 16);
            this.label_aineistoryhma.TabIndex = 7;
            // 
            // text_aineistoryhma
            // 
            this.text_aineistoryhma.Location = new System.Drawing.Point(178, 153);
            this.text_aineistoryhma.Name = "text_aineistoryhma";
            this.text_aineistoryhma.Size = new System.Drawing.Size(234, 20);
            this.text_aineistoryhma.TabIndex = 8;
            // 
            // button_tallenna
            // 
            this.button_tallenna.Location = new System.Drawing.Point(206, 188);
            this.button_tallenna.Name = "button_tallenna";
            this.button_tallenna.Size = new System.Drawing.Size(100, 25);
            this.button_tallenna.TabIndex = 9;
            this.button_tallenna.UseVisualStyleBackColor = true;
            this.button_tallenna.Click += new System.EventHandler(this.Button_tallennaClick);
            // 
            // button_sulje
            // 
            this.button_sulje.Location = new System.Drawing.Point(312, 188);
            this.button_sulje.Name = "button_sulje";
            this.button_sulje.Size = new System.Drawing.Size(100, 25);
            this.button_sulje.TabIndex = 10;
            this.button_sulje.UseVisualStyleBackColor = true;
            this.button_sulje.Click += new System.EventHandler(this.Button_suljeClick);
            // 
            // SertAsennus
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(424, 225);
            this.Controls.Add(this.label_ohje);
            this.Controls.Add(this.label_client_sert);
            this.Controls.Add(this.combo_client_sert);
            this.Controls.Add(this.label_server_sert);
            this.Controls.Add(this.text_server_sert);
            this.Controls.Add(this.label_asiakasnumero);
            this.Controls.Add(this.text_asiakasnumero);
            this.Controls.Add(this.label_aineistoryhma);
            this.Controls.Add(this.text_aineistoryhma);
            this.Controls.Add(this.button_tallenna);
            this.Controls.Add(this.button_sulje);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "SertAsennus";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
