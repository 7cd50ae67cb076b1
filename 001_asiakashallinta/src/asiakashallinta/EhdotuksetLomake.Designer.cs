namespace asiakashallinta
{
    partial class EhdotuksetLomake
    {
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.ListBox listEhdotukset;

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
            this.listEhdotukset = new System.Windows.Forms.ListBox();
            this.SuspendLayout();
            // 
            // listEhdotukset
            // 
            this.listEhdotukset.Dock = System.Windows.Forms.DockStyle.Fill;
            this.listEhdotukset.FormattingEnabled = true;
            this.listEhdotukset.IntegralHeight = false;
            this.listEhdotukset.Location = new System.Drawing.Point(0, 0);
            this.listEhdotukset.Name = "listEhdotukset";
            this.listEhdotukset.Size = new System.Drawing.Size(220, 134);
            this.listEhdotukset.TabIndex = 0;
            this.listEhdotukset.Click += new System.EventHandler(this.ListEhdotuksetClick);
            this.listEhdotukset.KeyDown += new System.Windows.Forms.KeyEventHandler(this.ListEhdotuksetKeyDown);
            // 
            // EhdotuksetLomake
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(220, 134);
            this.ControlBox = false;
            this.Controls.Add(this.listEhdotukset);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Name = "EhdotuksetLomake";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.Manual;
            this.ResumeLayout(false);
        }
    }
}
