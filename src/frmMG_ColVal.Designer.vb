<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMG_ColVal
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents coxFields As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents radErsetzen As System.Windows.Forms.RadioButton
    Friend WithEvents radMulti As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents laOld As System.Windows.Forms.Label
    Friend WithEvents myOK As MyCommand
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents myCL As MyCommand
    Friend WithEvents NumUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents radReplace As System.Windows.Forms.RadioButton
    Friend WithEvents radPlus As System.Windows.Forms.RadioButton
    Friend WithEvents laType As System.Windows.Forms.Label
    Friend WithEvents laNew As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents labMitglied As System.Windows.Forms.Label
    Friend WithEvents radDelete As System.Windows.Forms.RadioButton
    Friend WithEvents btnMNr As System.Windows.Forms.Button
    Friend WithEvents checkLogbuch As System.Windows.Forms.CheckBox
    Friend WithEvents btnAllRows As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMG_ColVal))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.laType = New System.Windows.Forms.Label
        Me.coxFields = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.radDelete = New System.Windows.Forms.RadioButton
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.radReplace = New System.Windows.Forms.RadioButton
        Me.radMulti = New System.Windows.Forms.RadioButton
        Me.radPlus = New System.Windows.Forms.RadioButton
        Me.radErsetzen = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.laNew = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnAllRows = New System.Windows.Forms.Button
        Me.myOK = New MyCommand
        Me.NumUpDown = New System.Windows.Forms.NumericUpDown
        Me.laOld = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.labMitglied = New System.Windows.Forms.Label
        Me.btnMNr = New System.Windows.Forms.Button
        Me.myCL = New MyCommand
        Me.checkLogbuch = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.NumUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.laType)
        Me.GroupBox1.Controls.Add(Me.coxFields)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'laType
        '
        resources.ApplyResources(Me.laType, "laType")
        Me.laType.Name = "laType"
        '
        'coxFields
        '
        Me.coxFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.coxFields, "coxFields")
        Me.coxFields.Name = "coxFields"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.radDelete)
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.radReplace)
        Me.GroupBox2.Controls.Add(Me.radMulti)
        Me.GroupBox2.Controls.Add(Me.radPlus)
        Me.GroupBox2.Controls.Add(Me.radErsetzen)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'radDelete
        '
        resources.ApplyResources(Me.radDelete, "radDelete")
        Me.radDelete.Name = "radDelete"
        '
        'TextBox2
        '
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        Me.TextBox2.Name = "TextBox2"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Name = "Label2"
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Name = "Label1"
        '
        'radReplace
        '
        resources.ApplyResources(Me.radReplace, "radReplace")
        Me.radReplace.Name = "radReplace"
        '
        'radMulti
        '
        resources.ApplyResources(Me.radMulti, "radMulti")
        Me.radMulti.Name = "radMulti"
        '
        'radPlus
        '
        resources.ApplyResources(Me.radPlus, "radPlus")
        Me.radPlus.Name = "radPlus"
        '
        'radErsetzen
        '
        Me.radErsetzen.Checked = True
        resources.ApplyResources(Me.radErsetzen, "radErsetzen")
        Me.radErsetzen.Name = "radErsetzen"
        Me.radErsetzen.TabStop = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.laNew)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.btnAllRows)
        Me.GroupBox3.Controls.Add(Me.myOK)
        Me.GroupBox3.Controls.Add(Me.NumUpDown)
        Me.GroupBox3.Controls.Add(Me.laOld)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'laNew
        '
        Me.laNew.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.laNew, "laNew")
        Me.laNew.Name = "laNew"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Name = "Label7"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label6.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label5.ForeColor = System.Drawing.Color.White
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'btnAllRows
        '
        resources.ApplyResources(Me.btnAllRows, "btnAllRows")
        Me.btnAllRows.Name = "btnAllRows"
        '
        'myOK
        '
        Me.myOK.Grafik = "OK"
        resources.ApplyResources(Me.myOK, "myOK")
        Me.myOK.MyText = Nothing
        Me.myOK.Name = "myOK"
        '
        'NumUpDown
        '
        resources.ApplyResources(Me.NumUpDown, "NumUpDown")
        Me.NumUpDown.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumUpDown.Name = "NumUpDown"
        Me.NumUpDown.Value = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'laOld
        '
        Me.laOld.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.laOld, "laOld")
        Me.laOld.Name = "laOld"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Name = "Label4"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'labMitglied
        '
        resources.ApplyResources(Me.labMitglied, "labMitglied")
        Me.labMitglied.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labMitglied.Name = "labMitglied"
        '
        'btnMNr
        '
        Me.btnMNr.BackColor = System.Drawing.SystemColors.ControlDarkDark
        resources.ApplyResources(Me.btnMNr, "btnMNr")
        Me.btnMNr.ForeColor = System.Drawing.Color.White
        Me.btnMNr.Name = "btnMNr"
        Me.btnMNr.UseVisualStyleBackColor = False
        '
        'myCL
        '
        Me.myCL.Grafik = "CL"
        resources.ApplyResources(Me.myCL, "myCL")
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        '
        'checkLogbuch
        '
        resources.ApplyResources(Me.checkLogbuch, "checkLogbuch")
        Me.checkLogbuch.Name = "checkLogbuch"
        Me.checkLogbuch.UseVisualStyleBackColor = True
        '
        'frmMG_ColVal
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.checkLogbuch)
        Me.Controls.Add(Me.btnMNr)
        Me.Controls.Add(Me.labMitglied)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMG_ColVal"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.NumUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
