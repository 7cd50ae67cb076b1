namespace asiakashallinta
{
    partial class LaskuYhteenvetolomake
    {
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.DataGridView dataGridView1;
        private System.Windows.Forms.DataGridViewTextBoxColumn column_selite;
        private System.Windows.Forms.DataGridViewTextBoxColumn column_arvo;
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(LaskuYhteenvetolomake));
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            this.dataGridView1 = new System.Windows.Forms.DataGridView();
            this.column_selite = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.column_arvo = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.button_sulje = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(this.dataGridView1)).BeginInit();
            this.SuspendLayout();
            // 
            // dataGridView1
            // 
            this.dataGridView1.AllowUserToAddRows = false;
            this.dataGridView1.AllowUserToDeleteRows = false;
            this.dataGridView1.AllowUserToResizeRows = false;
            this.dataGridView1.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.dataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill;
            this.dataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dataGridView1.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
                        this.column_selite,
                        this.column_arvo});
            this.dataGridView1.Location = new System.Drawing.Point(12, 12);
            this.dataGridView1.Name = "dataGridView1";
            this.dataGridView1.ReadOnly = true;
            this.dataGridView1.RowHeadersVisible = false;
            this.dataGridView1.Size = new System.Drawing.Size(400, 220);
            this.dataGridView1.TabIndex = 0;
            // 
            // column_selite
            // 
            this.column_selite.FillWeight = 60F;
            this.column_selite.Name = "column_selite";
            this.column_selite.ReadOnly = true;
            this.column_selite.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // column_arvo
            // 
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight;
            this.column_arvo.DefaultCellStyle = dataGridViewCellStyle1;
            this.column_arvo.FillWeight = 40F;
            this.column_arvo.Name = "column_arvo";
            this.column_arvo.ReadOnly = true;
            this.column_arvo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable;
            // 
            // button_sulje
            // 
            this.button_sulje.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.button_sulje.Location = new System.Drawing.Point(312, 240);
            this.button_sulje.Name = "button_sulje";
            this.button_sulje.Size = new System.Drawing.Size(100, 25);
            this.button_sulje.TabIndex = 1;
            this.button_sulje.UseVisualStyleBackColor = true;
            this.button_sulje.Click += new System.EventHandler(this.Button_suljeClick);
            // 
            // LaskuYhteenvetolomake
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(424, 277);
            this.Controls.Add(this.dataGridView1);
            this.Controls.Add(this.button_sulje);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "LaskuYhteenvetolomake";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            ((System.ComponentModel.ISupportInitialize)(this.dataGridView1)).EndInit();
            this.ResumeLayout(false);
        }
    }
}
