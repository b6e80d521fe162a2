<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatei_DatenExport
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatei_DatenExport))
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.groupZ = New System.Windows.Forms.GroupBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.ch2Spalt = New System.Windows.Forms.CheckBox
        Me.radAdd = New System.Windows.Forms.RadioButton
        Me.radNew = New System.Windows.Forms.RadioButton
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.laEinstellung = New System.Windows.Forms.Label
        Me.laCSVChar = New System.Windows.Forms.Label
        Me.laCSVCharacter = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.radDFormSWIFT = New System.Windows.Forms.RadioButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.laEncode = New System.Windows.Forms.Label
        Me.laCodierung = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.radDFormTXT = New System.Windows.Forms.RadioButton
        Me.radDFormXLS = New System.Windows.Forms.RadioButton
        Me.radDFormMDB = New System.Windows.Forms.RadioButton
        Me.groupU = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.MyQSelection = New CyviVan.MyQuerySelection
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.radGR = New System.Windows.Forms.RadioButton
        Me.radDB = New System.Windows.Forms.RadioButton
        Me.radKO = New System.Windows.Forms.RadioButton
        Me.radHP = New System.Windows.Forms.RadioButton
        Me.radKB = New System.Windows.Forms.RadioButton
        Me.laHinweis = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.dgridFields = New System.Windows.Forms.DataGridView
        Me.Feld = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Typ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Länge = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnOK = New CyviVan.MyCommand
        Me.btnAbbr = New CyviVan.MyCommand
        Me.groupZ.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.groupU.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgridFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'groupZ
        '
        Me.groupZ.Controls.Add(Me.GroupBox6)
        Me.groupZ.Controls.Add(Me.GroupBox5)
        resources.ApplyResources(Me.groupZ, "groupZ")
        Me.groupZ.Name = "groupZ"
        Me.groupZ.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.ch2Spalt)
        Me.GroupBox6.Controls.Add(Me.radAdd)
        Me.GroupBox6.Controls.Add(Me.radNew)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'ch2Spalt
        '
        resources.ApplyResources(Me.ch2Spalt, "ch2Spalt")
        Me.ch2Spalt.Name = "ch2Spalt"
        '
        'radAdd
        '
        resources.ApplyResources(Me.radAdd, "radAdd")
        Me.radAdd.Name = "radAdd"
        '
        'radNew
        '
        resources.ApplyResources(Me.radNew, "radNew")
        Me.radNew.Checked = True
        Me.radNew.Name = "radNew"
        Me.radNew.TabStop = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.laEinstellung)
        Me.GroupBox5.Controls.Add(Me.laCSVChar)
        Me.GroupBox5.Controls.Add(Me.laCSVCharacter)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.radDFormSWIFT)
        Me.GroupBox5.Controls.Add(Me.laEncode)
        Me.GroupBox5.Controls.Add(Me.laCodierung)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Controls.Add(Me.radDFormTXT)
        Me.GroupBox5.Controls.Add(Me.radDFormXLS)
        Me.GroupBox5.Controls.Add(Me.radDFormMDB)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'laEinstellung
        '
        resources.ApplyResources(Me.laEinstellung, "laEinstellung")
        Me.laEinstellung.Name = "laEinstellung"
        '
        'laCSVChar
        '
        resources.ApplyResources(Me.laCSVChar, "laCSVChar")
        Me.laCSVChar.BackColor = System.Drawing.SystemColors.Control
        Me.laCSVChar.ForeColor = System.Drawing.Color.Blue
        Me.laCSVChar.Name = "laCSVChar"
        '
        'laCSVCharacter
        '
        resources.ApplyResources(Me.laCSVCharacter, "laCSVCharacter")
        Me.laCSVCharacter.Name = "laCSVCharacter"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'radDFormSWIFT
        '
        resources.ApplyResources(Me.radDFormSWIFT, "radDFormSWIFT")
        Me.radDFormSWIFT.BackColor = System.Drawing.SystemColors.Control
        Me.radDFormSWIFT.Checked = True
        Me.radDFormSWIFT.ImageList = Me.ImageList1
        Me.radDFormSWIFT.Name = "radDFormSWIFT"
        Me.radDFormSWIFT.TabStop = True
        Me.radDFormSWIFT.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "Access-up.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Access-down.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Excel-up.bmp")
        Me.ImageList1.Images.SetKeyName(3, "Excel-down.bmp")
        Me.ImageList1.Images.SetKeyName(4, "SWIFT.bmp")
        Me.ImageList1.Images.SetKeyName(5, "SWIFT-down.bmp")
        Me.ImageList1.Images.SetKeyName(6, "")
        '
        'laEncode
        '
        resources.ApplyResources(Me.laEncode, "laEncode")
        Me.laEncode.BackColor = System.Drawing.SystemColors.Control
        Me.laEncode.ForeColor = System.Drawing.Color.Blue
        Me.laEncode.Name = "laEncode"
        '
        'laCodierung
        '
        resources.ApplyResources(Me.laCodierung, "laCodierung")
        Me.laCodierung.Name = "laCodierung"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'radDFormTXT
        '
        resources.ApplyResources(Me.radDFormTXT, "radDFormTXT")
        Me.radDFormTXT.BackColor = System.Drawing.SystemColors.Control
        Me.radDFormTXT.ImageList = Me.ImageList1
        Me.radDFormTXT.Name = "radDFormTXT"
        Me.radDFormTXT.UseVisualStyleBackColor = False
        '
        'radDFormXLS
        '
        resources.ApplyResources(Me.radDFormXLS, "radDFormXLS")
        Me.radDFormXLS.BackColor = System.Drawing.SystemColors.Control
        Me.radDFormXLS.Checked = True
        Me.radDFormXLS.ImageList = Me.ImageList1
        Me.radDFormXLS.Name = "radDFormXLS"
        Me.radDFormXLS.TabStop = True
        Me.radDFormXLS.UseVisualStyleBackColor = False
        '
        'radDFormMDB
        '
        resources.ApplyResources(Me.radDFormMDB, "radDFormMDB")
        Me.radDFormMDB.BackColor = System.Drawing.SystemColors.Control
        Me.radDFormMDB.ImageList = Me.ImageList1
        Me.radDFormMDB.Name = "radDFormMDB"
        Me.radDFormMDB.UseVisualStyleBackColor = False
        '
        'groupU
        '
        Me.groupU.Controls.Add(Me.GroupBox3)
        Me.groupU.Controls.Add(Me.GroupBox2)
        resources.ApplyResources(Me.groupU, "groupU")
        Me.groupU.Name = "groupU"
        Me.groupU.TabStop = False
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.MyQSelection)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'MyQSelection
        '
        resources.ApplyResources(Me.MyQSelection, "MyQSelection")
        Me.MyQSelection.MyRefValue = CType(1, Short)
        Me.MyQSelection.MyShape = "VU"
        Me.MyQSelection.MyTable = Nothing
        Me.MyQSelection.Name = "MyQSelection"
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.radGR)
        Me.GroupBox2.Controls.Add(Me.radDB)
        Me.GroupBox2.Controls.Add(Me.radKO)
        Me.GroupBox2.Controls.Add(Me.radHP)
        Me.GroupBox2.Controls.Add(Me.radKB)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'radGR
        '
        resources.ApplyResources(Me.radGR, "radGR")
        Me.radGR.Name = "radGR"
        '
        'radDB
        '
        resources.ApplyResources(Me.radDB, "radDB")
        Me.radDB.Checked = True
        Me.radDB.Name = "radDB"
        Me.radDB.TabStop = True
        '
        'radKO
        '
        resources.ApplyResources(Me.radKO, "radKO")
        Me.radKO.Name = "radKO"
        '
        'radHP
        '
        resources.ApplyResources(Me.radHP, "radHP")
        Me.radHP.Name = "radHP"
        '
        'radKB
        '
        resources.ApplyResources(Me.radKB, "radKB")
        Me.radKB.Name = "radKB"
        '
        'laHinweis
        '
        resources.ApplyResources(Me.laHinweis, "laHinweis")
        Me.laHinweis.ForeColor = System.Drawing.Color.Blue
        Me.laHinweis.Name = "laHinweis"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'ListBox1
        '
        resources.ApplyResources(Me.ListBox1, "ListBox1")
        Me.ListBox1.Name = "ListBox1"
        '
        'dgridFields
        '
        Me.dgridFields.AllowUserToAddRows = False
        Me.dgridFields.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgridFields, "dgridFields")
        Me.dgridFields.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgridFields.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Feld, Me.FName, Me.Typ, Me.Länge})
        Me.dgridFields.MultiSelect = False
        Me.dgridFields.Name = "dgridFields"
        Me.dgridFields.ReadOnly = True
        '
        'Feld
        '
        resources.ApplyResources(Me.Feld, "Feld")
        Me.Feld.Name = "Feld"
        Me.Feld.ReadOnly = True
        '
        'FName
        '
        resources.ApplyResources(Me.FName, "FName")
        Me.FName.Name = "FName"
        Me.FName.ReadOnly = True
        '
        'Typ
        '
        resources.ApplyResources(Me.Typ, "Typ")
        Me.Typ.Name = "Typ"
        Me.Typ.ReadOnly = True
        '
        'Länge
        '
        resources.ApplyResources(Me.Länge, "Länge")
        Me.Länge.Name = "Länge"
        Me.Länge.ReadOnly = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Grafik = "OK"
        Me.btnOK.MyText = Nothing
        Me.btnOK.Name = "btnOK"
        '
        'btnAbbr
        '
        resources.ApplyResources(Me.btnAbbr, "btnAbbr")
        Me.btnAbbr.Grafik = "CL"
        Me.btnAbbr.MyText = Nothing
        Me.btnAbbr.Name = "btnAbbr"
        '
        'frmDatei_DatenExport
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dgridFields)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.groupZ)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnAbbr)
        Me.Controls.Add(Me.groupU)
        Me.Controls.Add(Me.laHinweis)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmDatei_DatenExport"
        Me.ShowInTaskbar = False
        Me.groupZ.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.groupU.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgridFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents groupZ As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents ch2Spalt As System.Windows.Forms.CheckBox
    Friend WithEvents radAdd As System.Windows.Forms.RadioButton
    Friend WithEvents radNew As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents laEncode As System.Windows.Forms.Label
    Friend WithEvents laCodierung As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents radDFormTXT As System.Windows.Forms.RadioButton
    Friend WithEvents radDFormXLS As System.Windows.Forms.RadioButton
    Friend WithEvents radDFormMDB As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As CyviVan.MyCommand
    Friend WithEvents btnAbbr As CyviVan.MyCommand
    Friend WithEvents groupU As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents radDB As System.Windows.Forms.RadioButton
    Friend WithEvents radKO As System.Windows.Forms.RadioButton
    Friend WithEvents radHP As System.Windows.Forms.RadioButton
    Friend WithEvents radKB As System.Windows.Forms.RadioButton
    Friend WithEvents laHinweis As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents dgridFields As System.Windows.Forms.DataGridView
    Friend WithEvents Feld As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Typ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Länge As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents radDFormSWIFT As System.Windows.Forms.RadioButton
    Friend WithEvents laEinstellung As System.Windows.Forms.Label
    Friend WithEvents laCSVChar As System.Windows.Forms.Label
    Friend WithEvents laCSVCharacter As System.Windows.Forms.Label
    Friend WithEvents radGR As System.Windows.Forms.RadioButton
    Friend WithEvents MyQSelection As CyviVan.MyQuerySelection
End Class
