partial class ShiftListPickerDialog
{
    private System.ComponentModel.IContainer components = null;

    protected override void Dispose(bool disposing)
    {
        if (disposing && components != null)
        {
            components.Dispose();
        }
        base.Dispose(disposing);
    }

    private void InitializeComponent()
    {
        this.label_ohje = new System.Windows.Forms.Label();
        this.listBox_listat = new System.Windows.Forms.ListBox();
        this.button_kayta = new System.Windows.Forms.Button();
        this.button_uusi = new System.Windows.Forms.Button();
        this.button_peruuta = new System.Windows.Forms.Button();
        this.SuspendLayout();
        // 
        // label_ohje
        // 
        this.label_ohje.Location = new System.Drawing.Point(12, 9);
        this.label_ohje.Name = "label_ohje";
        this.label_ohje.Size = new System.Drawing.Size(400, 36);
        this.label_ohje.TabIndex = 0;
        this.label_ohje.Text = "label_ohje";
        // 
        // listBox_listat
        // 
        this.listBox_listat.Location = new System.Drawing.Point(12, 48);
        this.listBox_listat.Name = "listBox_listat";
        this.listBox_listat.Size = new System.Drawing.Size(400, 121);
        this.listBox_listat.TabIndex = 1;
        this.listBox_listat.SelectedIndexChanged += new System.EventHandler(this.ListBox_listatSelectedIndexChanged);
        // 
        // button_kayta
        // 
        this.button_kayta.DialogResult = System.Windows.Forms.DialogResult.No;
        this.button_kayta.Enabled = false;
        this.button_kayta.Location = new System.Drawing.Point(12, 180);
        this.button_kayta.Name = "button_kayta";
        this.button_kayta.Size = new System.Drawing.Size(130, 28);
        this.button_kayta.TabIndex = 2;
        this.button_kayta.Text = "button_kayta";
        this.button_kayta.UseVisualStyleBackColor = true;
        // 
        // button_uusi
        // 
        this.button_uusi.DialogResult = System.Windows.Forms.DialogResult.Yes;
        this.button_uusi.Location = new System.Drawing.Point(148, 180);
        this.button_uusi.Name = "button_uusi";
        this.button_uusi.Size = new System.Drawing.Size(130, 28);
        this.button_uusi.TabIndex = 3;
        this.button_uusi.Text = "button_uusi";
        this.button_uusi.UseVisualStyleBackColor = true;
        // 
        // button_peruuta
        // 
        this.button_peruuta.DialogResult = System.Windows.Forms.DialogResult.Cancel;
        this.button_peruuta.Location = new System.Drawing.Point(312, 180);
        this.button_peruuta.Name = "button_peruuta";
        this.button_peruuta.Size = new System.Drawing.Size(100, 28);
        this.button_peruuta.TabIndex = 4;
        this.button_peruuta.Text = "button_peruuta";
        this.button_peruuta.UseVisualStyleBackColor = true;
        // 
        // ShiftListPickerDialog
        // 
        this.AcceptButton = this.button_kayta;
        this.CancelButton = this.button_peruuta;
        this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.ClientSize = new System.Drawing.Size(424, 220);
        this.Controls.Add(this.button_peruuta);
        this.Controls.Add(this.button_uusi);
        this.Controls.Add(this.button_kayta);
        this.Controls.Add(this.listBox_listat);
        this.Controls.Add(this.label_ohje);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
        this.MaximizeBox = false;
        this.MinimizeBox = false;
        this.Name = "Tyovuorolistavalinta";
        this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
        this.Text = "Työvuorolista";
        this.ResumeLayout(false);
    }

    private System.Windows.Forms.Label label_ohje;
    private System.Windows.Forms.ListBox listBox_listat;
    private System.Windows.Forms.Button button_kayta;
    private System.Windows.Forms.Button button_uusi;
    private System.Windows.Forms.Button button_peruuta;
}
