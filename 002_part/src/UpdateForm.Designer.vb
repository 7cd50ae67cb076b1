Partial Class UpdateForm
	Inherits System.Windows.Forms.Form
	
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If (disposing AndAlso components IsNot Nothing) Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub
	
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UpdateForm))
		Me.progressBar1 = New System.Windows.Forms.ProgressBar()
		Me.selite = New System.Windows.Forms.Label()
		Me.tiedostonimi = New System.Windows.Forms.Label()
		Me.label_otsikko = New System.Windows.Forms.Label()
		Me.pictureBox1 = New System.Windows.Forms.PictureBox()
		CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'progressBar1
		'
		Me.progressBar1.Location = New System.Drawing.Point(12, 129)
		Me.progressBar1.Name = "progressBar1"
		Me.progressBar1.Size = New System.Drawing.Size(330, 23)
		Me.progressBar1.Step = 1
		Me.progressBar1.TabIndex = 0
		'
		'selite
		'
		Me.selite.Location = New System.Drawing.Point(12, 103)
		Me.selite.Name = "selite"
		Me.selite.Size = New System.Drawing.Size(99, 23)
		Me.selite.TabIndex = 1
		Me.selite.Text = "Haetaan tiedostoa:"
		Me.selite.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'tiedostonnimi
		'
		Me.tiedostonimi.Location = New System.Drawing.Point(108, 103)
		Me.tiedostonimi.Name = "tiedostonnimi"
		Me.tiedostonimi.Size = New System.Drawing.Size(234, 23)
		Me.tiedostonimi.TabIndex = 2
		Me.tiedostonimi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'label_otsikko
		'
		Me.label_otsikko.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.label_otsikko.Location = New System.Drawing.Point(98, 12)
		Me.label_otsikko.Name = "label_otsikko"
		Me.label_otsikko.Size = New System.Drawing.Size(244, 80)
		Me.label_otsikko.TabIndex = 3
		Me.label_otsikko.Text = "Automaattiset päivitykset"
		'
		'pictureBox1
		'
		Me.pictureBox1.Image = CType(resources.GetObject("pictureBox1.Image"), System.Drawing.Image)
		Me.pictureBox1.Location = New System.Drawing.Point(12, 12)
		Me.pictureBox1.Name = "pictureBox1"
		Me.pictureBox1.Size = New System.Drawing.Size(80, 80)
		Me.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
		Me.pictureBox1.TabIndex = 4
		Me.pictureBox1.TabStop = False
		'
		'MainForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(355, 169)
		Me.Controls.Add(Me.pictureBox1)
		Me.Controls.Add(Me.label_otsikko)
		Me.Controls.Add(Me.tiedostonimi)
		Me.Controls.Add(Me.selite)
		Me.Controls.Add(Me.progressBar1)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "MainForm"
		Me.Text = "AutoUpdate"
		AddHandler Me.Shown, AddressOf Me.MainFormShown
		CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
	End Sub
	
	Private components As System.ComponentModel.IContainer
	Private pictureBox1 As System.Windows.Forms.PictureBox
	Private label_otsikko As System.Windows.Forms.Label
	Private tiedostonimi As System.Windows.Forms.Label
	Private selite As System.Windows.Forms.Label
	Private progressBar1 As System.Windows.Forms.ProgressBar
End Class
