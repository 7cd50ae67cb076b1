partial class Aukiolotlomake
{
    private System.ComponentModel.IContainer components = null;
    private System.Windows.Forms.TabControl tabControl1;
    private System.Windows.Forms.Button button_muokkaa;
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
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Aukiolotlomake));
        this.components = new System.ComponentModel.Container();
        this.tabControl1 = new System.Windows.Forms.TabControl();
        this.button_muokkaa = new System.Windows.Forms.Button();
        this.button_tallenna = new System.Windows.Forms.Button();
        this.button_sulje = new System.Windows.Forms.Button();
        this.tabControl1.SuspendLayout();
        this.SuspendLayout();
        // 
        // tabControl1
        // 
        this.tabControl1.Location = new System.Drawing.Point(8, 8);
        this.tabControl1.Name = "tabControl1";
        this.tabControl1.Size = new System.Drawing.Size(404, 430);
        // 
        // button_muokkaa
        // 
        this.button_muokkaa.Location = new System.Drawing.Point(8, 446);
        this.button_muokkaa.Name = "button_muokkaa";
        this.button_muokkaa.Size = new System.Drawing.Size(100, 27);
        this.button_muokkaa.Click += new System.EventHandler(this.Button_muokkaaClick);
        // 
        // button_tallenna
        // 
        this.button_tallenna.Location = new System.Drawing.Point(116, 446);
        this.button_tallenna.Name = "button_tallenna";
        this.button_tallenna.Size = new System.Drawing.Size(100, 27);
        this.button_tallenna.BackColor = System.Drawing.Color.Lime;
        this.button_tallenna.UseVisualStyleBackColor = false;
        this.button_tallenna.Click += new System.EventHandler(this.Button_tallennaClick);
        // 
        // button_sulje
        // 
        this.button_sulje.Location = new System.Drawing.Point(312, 446);
        this.button_sulje.Name = "button_sulje";
        this.button_sulje.Size = new System.Drawing.Size(100, 27);
        this.button_sulje.BackColor = System.Drawing.Color.RoyalBlue;
        this.button_sulje.UseVisualStyleBackColor = false;
        this.button_sulje.Click += new System.EventHandler(this.Button_suljeClick);
        // 
        // Aukiolotlomake
        // 
        this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.ClientSize = new System.Drawing.Size(420, 482);
        this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
        this.MaximizeBox = false;
        this.Name = "Aukiolotlomake";
        this.Text = "Aukioloajat";
        this.Controls.Add(this.button_sulje);
        this.Controls.Add(this.button_tallenna);
        this.Controls.Add(this.button_muokkaa);
        this.Controls.Add(this.tabControl1);
        this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
        this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.AukiolotlomakeFormClosed);
        this.tabControl1.ResumeLayout(false);
        this.tabControl1.PerformLayout();
        this.ResumeLayout(false);
        this.PerformLayout();
    }
}
