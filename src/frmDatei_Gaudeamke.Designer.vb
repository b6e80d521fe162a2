<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDatei_Gaudeam
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatei_Gaudeam))
        Me.btnReadFileA = New System.Windows.Forms.Button()
        Me.btnReadFileB = New System.Windows.Forms.Button()
        Me.OpenFileDialogExcel = New System.Windows.Forms.OpenFileDialog()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.checkFieldLength = New System.Windows.Forms.CheckBox()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.laGaudeam = New System.Windows.Forms.Label()
        Me.laMitglieder = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnShowGaudeam = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.laNoMNr = New System.Windows.Forms.Label()
        Me.btnDeleteGaudeam = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckPhilisterverein = New System.Windows.Forms.CheckBox()
        Me.LabPhilisterverein = New System.Windows.Forms.Label()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.laNoWingolf = New System.Windows.Forms.Label()
        Me.Numbers = New System.Windows.Forms.ImageList(Me.components)
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.myCL = New CyviVan.MyCommand()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnReadFileA
        '
        Me.btnReadFileA.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnReadFileA.AutoSize = True
        Me.btnReadFileA.Enabled = False
        Me.btnReadFileA.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReadFileA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnReadFileA.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReadFileA.ImageIndex = 0
        Me.btnReadFileA.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnReadFileA.Location = New System.Drawing.Point(40, 63)
        Me.btnReadFileA.Name = "btnReadFileA"
        Me.btnReadFileA.Size = New System.Drawing.Size(147, 34)
        Me.btnReadFileA.TabIndex = 11
        Me.btnReadFileA.Text = "Exceldatei  'Alles'"
        '
        'btnReadFileB
        '
        Me.btnReadFileB.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnReadFileB.AutoSize = True
        Me.btnReadFileB.Enabled = False
        Me.btnReadFileB.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReadFileB.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnReadFileB.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnReadFileB.Location = New System.Drawing.Point(40, 149)
        Me.btnReadFileB.Name = "btnReadFileB"
        Me.btnReadFileB.Size = New System.Drawing.Size(236, 34)
        Me.btnReadFileB.TabIndex = 12
        Me.btnReadFileB.Text = "Exceldatei 'Postadressen"""
        '
        'OpenFileDialogExcel
        '
        Me.OpenFileDialogExcel.FileName = "Datenbank"
        Me.OpenFileDialogExcel.Filter = "Excel (*xlsx)|*.xlsx"
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnUpdate.AutoSize = True
        Me.btnUpdate.Enabled = False
        Me.btnUpdate.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUpdate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnUpdate.Location = New System.Drawing.Point(50, 414)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(142, 34)
        Me.btnUpdate.TabIndex = 13
        Me.btnUpdate.Text = "Update"
        '
        'Label2
        '
        Me.Label2.AllowDrop = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label2.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(-3, -4)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(691, 75)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "Von Gaudeam heruntergeladene Exceldateien in die CyviVan Mitgliedertabelle übe" &
    "rnehmen. >> Hilfe mit F1"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'checkFieldLength
        '
        Me.checkFieldLength.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.checkFieldLength.AutoSize = True
        Me.checkFieldLength.Checked = True
        Me.checkFieldLength.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkFieldLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.checkFieldLength.Location = New System.Drawing.Point(40, 110)
        Me.checkFieldLength.Name = "checkFieldLength"
        Me.checkFieldLength.Size = New System.Drawing.Size(260, 22)
        Me.checkFieldLength.TabIndex = 38
        Me.checkFieldLength.Text = "Überlange Textfelder protokollieren."
        Me.checkFieldLength.UseVisualStyleBackColor = True
        '
        'btnCopy
        '
        Me.btnCopy.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCopy.AutoSize = True
        Me.btnCopy.Enabled = False
        Me.btnCopy.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCopy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCopy.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnCopy.Location = New System.Drawing.Point(50, 360)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(142, 34)
        Me.btnCopy.TabIndex = 41
        Me.btnCopy.Text = "kopieren"
        '
        'laGaudeam
        '
        Me.laGaudeam.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.laGaudeam.BackColor = System.Drawing.Color.White
        Me.laGaudeam.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.laGaudeam.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.laGaudeam.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.laGaudeam.Location = New System.Drawing.Point(172, 47)
        Me.laGaudeam.Name = "laGaudeam"
        Me.laGaudeam.Size = New System.Drawing.Size(67, 28)
        Me.laGaudeam.TabIndex = 44
        Me.laGaudeam.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'laMitglieder
        '
        Me.laMitglieder.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.laMitglieder.BackColor = System.Drawing.Color.White
        Me.laMitglieder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.laMitglieder.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.laMitglieder.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.laMitglieder.Location = New System.Drawing.Point(636, 360)
        Me.laMitglieder.Name = "laMitglieder"
        Me.laMitglieder.Size = New System.Drawing.Size(67, 28)
        Me.laMitglieder.TabIndex = 42
        Me.laMitglieder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 71)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(720, 25)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "Heruntergeladene Exceldatein in einer Tabelle der Datenbank zusammenführen und sp" &
    "eichern."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 317)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(720, 25)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "Die gelesenen Daten in die Mitgliedertabelle eintragen"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(148, 18)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "Anzahl der Mitglieder:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(470, 370)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(148, 18)
        Me.Label5.TabIndex = 49
        Me.Label5.Text = "Anzahl der Mitglieder:"
        '
        'btnShowGaudeam
        '
        Me.btnShowGaudeam.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnShowGaudeam.Location = New System.Drawing.Point(9, 149)
        Me.btnShowGaudeam.Name = "btnShowGaudeam"
        Me.btnShowGaudeam.Size = New System.Drawing.Size(103, 28)
        Me.btnShowGaudeam.TabIndex = 50
        Me.btnShowGaudeam.Text = "anzeigen"
        Me.btnShowGaudeam.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.laNoMNr)
        Me.GroupBox1.Controls.Add(Me.btnDeleteGaudeam)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.btnShowGaudeam)
        Me.GroupBox1.Controls.Add(Me.laGaudeam)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(467, 104)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(245, 199)
        Me.GroupBox1.TabIndex = 51
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "gelesene Daten"
        '
        'laNoMNr
        '
        Me.laNoMNr.AutoSize = True
        Me.laNoMNr.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.laNoMNr.ForeColor = System.Drawing.Color.Red
        Me.laNoMNr.Location = New System.Drawing.Point(51, 100)
        Me.laNoMNr.Name = "laNoMNr"
        Me.laNoMNr.Size = New System.Drawing.Size(143, 18)
        Me.laNoMNr.TabIndex = 54
        Me.laNoMNr.Text = "Postadressen fehlen"
        Me.laNoMNr.Visible = False
        '
        'btnDeleteGaudeam
        '
        Me.btnDeleteGaudeam.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteGaudeam.Location = New System.Drawing.Point(133, 149)
        Me.btnDeleteGaudeam.Name = "btnDeleteGaudeam"
        Me.btnDeleteGaudeam.Size = New System.Drawing.Size(103, 28)
        Me.btnDeleteGaudeam.TabIndex = 51
        Me.btnDeleteGaudeam.Text = "löschen"
        Me.btnDeleteGaudeam.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckPhilisterverein)
        Me.GroupBox2.Controls.Add(Me.LabPhilisterverein)
        Me.GroupBox2.Controls.Add(Me.PictureBox4)
        Me.GroupBox2.Controls.Add(Me.PictureBox2)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.btnReadFileA)
        Me.GroupBox2.Controls.Add(Me.btnReadFileB)
        Me.GroupBox2.Controls.Add(Me.checkFieldLength)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(10, 104)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(451, 199)
        Me.GroupBox2.TabIndex = 52
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Exceldateien lesen"
        '
        'CheckPhilisterverein
        '
        Me.CheckPhilisterverein.AutoSize = True
        Me.CheckPhilisterverein.Checked = True
        Me.CheckPhilisterverein.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckPhilisterverein.Location = New System.Drawing.Point(242, 27)
        Me.CheckPhilisterverein.Name = "CheckPhilisterverein"
        Me.CheckPhilisterverein.Size = New System.Drawing.Size(144, 22)
        Me.CheckPhilisterverein.TabIndex = 59
        Me.CheckPhilisterverein.Text = "Für Philisterverein"
        Me.CheckPhilisterverein.UseVisualStyleBackColor = True
        '
        'LabPhilisterverein
        '
        Me.LabPhilisterverein.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabPhilisterverein.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabPhilisterverein.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabPhilisterverein.Location = New System.Drawing.Point(242, 63)
        Me.LabPhilisterverein.Name = "LabPhilisterverein"
        Me.LabPhilisterverein.Size = New System.Drawing.Size(177, 34)
        Me.LabPhilisterverein.TabIndex = 58
        Me.LabPhilisterverein.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabPhilisterverein.Visible = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(0, 149)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 57
        Me.PictureBox4.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(0, 63)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 55
        Me.PictureBox2.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 29)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(153, 20)
        Me.Label6.TabIndex = 54
        Me.Label6.Text = "Status = ""Alter Herr"""
        '
        'laNoWingolf
        '
        Me.laNoWingolf.AutoSize = True
        Me.laNoWingolf.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.laNoWingolf.ForeColor = System.Drawing.Color.Red
        Me.laNoWingolf.Location = New System.Drawing.Point(198, 370)
        Me.laNoWingolf.Name = "laNoWingolf"
        Me.laNoWingolf.Size = New System.Drawing.Size(255, 72)
        Me.laNoWingolf.TabIndex = 53
        Me.laNoWingolf.Text = "Die Mitgliedertabelle passt nicht zum" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wingolf. Es fehlen u.a. Leibbursch" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Län" &
    "ge 40 und Aktivität Länge 30. Oder" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "legen Sie eine neue Datenbank an."
        Me.laNoWingolf.Visible = False
        '
        'Numbers
        '
        Me.Numbers.ImageStream = CType(resources.GetObject("Numbers.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Numbers.TransparentColor = System.Drawing.Color.Silver
        Me.Numbers.Images.SetKeyName(0, "1.bmp")
        Me.Numbers.Images.SetKeyName(1, "2.bmp")
        Me.Numbers.Images.SetKeyName(2, "3.bmp")
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(10, 388)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 56
        Me.PictureBox3.TabStop = False
        '
        'myCL
        '
        Me.myCL.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.myCL.Grafik = "CL"
        Me.myCL.Location = New System.Drawing.Point(611, 408)
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        Me.myCL.Size = New System.Drawing.Size(101, 38)
        Me.myCL.TabIndex = 5
        '
        'frmDatei_Gaudeam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(722, 458)
        Me.Controls.Add(Me.laNoWingolf)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.laMitglieder)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.btnUpdate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmDatei_Gaudeam"
        Me.Text = "Exceldateien von Gaudeam übernehmen"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents btnReadFileA As System.Windows.Forms.Button
	Friend WithEvents btnReadFileB As System.Windows.Forms.Button
	Friend WithEvents OpenFileDialogExcel As System.Windows.Forms.OpenFileDialog
	Friend WithEvents btnUpdate As System.Windows.Forms.Button
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents checkFieldLength As System.Windows.Forms.CheckBox
	Friend WithEvents btnCopy As System.Windows.Forms.Button
	Friend WithEvents laMitglieder As System.Windows.Forms.Label
	Friend WithEvents laGaudeam As System.Windows.Forms.Label
	Friend WithEvents myCL As CyviVan.MyCommand
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents btnShowGaudeam As System.Windows.Forms.Button
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents laNoWingolf As System.Windows.Forms.Label
	Friend WithEvents laNoMNr As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
	Friend WithEvents Numbers As System.Windows.Forms.ImageList
	Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
	Friend WithEvents btnDeleteGaudeam As System.Windows.Forms.Button
	Friend WithEvents LabPhilisterverein As System.Windows.Forms.Label
	Friend WithEvents CheckPhilisterverein As CheckBox
End Class
