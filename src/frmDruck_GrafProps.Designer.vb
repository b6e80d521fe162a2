<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDruck_GrafProps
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDruck_GrafProps))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chStretch = New System.Windows.Forms.CheckBox()
        Me.radRechteck = New System.Windows.Forms.RadioButton()
        Me.radEllipse = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.updownPen = New System.Windows.Forms.NumericUpDown()
        Me.btnColorRand = New System.Windows.Forms.Button()
        Me.picGrafik = New System.Windows.Forms.PictureBox()
        Me.ColorDialog2 = New System.Windows.Forms.ColorDialog()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.radQRDB = New System.Windows.Forms.RadioButton()
        Me.radQRText = New System.Windows.Forms.RadioButton()
        Me.coxDBFields = New System.Windows.Forms.ComboBox()
        Me.radBildDB = New System.Windows.Forms.RadioButton()
        Me.btnFilename = New System.Windows.Forms.Button()
        Me.btnFont = New System.Windows.Forms.Button()
        Me.laHinweis = New System.Windows.Forms.Label()
        Me.radBildDatei = New System.Windows.Forms.RadioButton()
        Me.radText = New System.Windows.Forms.RadioButton()
        Me.texTextBild = New System.Windows.Forms.TextBox()
        Me.FontDialog2 = New System.Windows.Forms.FontDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.picAccess = New System.Windows.Forms.PictureBox()
        Me.mybOK = New CyviVan.MyCommand()
        Me.mybCancel = New CyviVan.MyCommand()
        Me.GroupBox1.SuspendLayout()
        CType(Me.updownPen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picGrafik, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.picAccess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chStretch)
        Me.GroupBox1.Controls.Add(Me.radRechteck)
        Me.GroupBox1.Controls.Add(Me.radEllipse)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.updownPen)
        Me.GroupBox1.Controls.Add(Me.btnColorRand)
        Me.GroupBox1.Controls.Add(Me.picGrafik)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'chStretch
        '
        resources.ApplyResources(Me.chStretch, "chStretch")
        Me.chStretch.Name = "chStretch"
        '
        'radRechteck
        '
        resources.ApplyResources(Me.radRechteck, "radRechteck")
        Me.radRechteck.Name = "radRechteck"
        '
        'radEllipse
        '
        resources.ApplyResources(Me.radEllipse, "radEllipse")
        Me.radEllipse.Name = "radEllipse"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'updownPen
        '
        resources.ApplyResources(Me.updownPen, "updownPen")
        Me.updownPen.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.updownPen.Name = "updownPen"
        Me.updownPen.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'btnColorRand
        '
        resources.ApplyResources(Me.btnColorRand, "btnColorRand")
        Me.btnColorRand.Name = "btnColorRand"
        '
        'picGrafik
        '
        Me.picGrafik.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.picGrafik, "picGrafik")
        Me.picGrafik.Name = "picGrafik"
        Me.picGrafik.TabStop = False
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.radQRDB)
        Me.GroupBox2.Controls.Add(Me.radQRText)
        Me.GroupBox2.Controls.Add(Me.coxDBFields)
        Me.GroupBox2.Controls.Add(Me.radBildDB)
        Me.GroupBox2.Controls.Add(Me.btnFilename)
        Me.GroupBox2.Controls.Add(Me.btnFont)
        Me.GroupBox2.Controls.Add(Me.laHinweis)
        Me.GroupBox2.Controls.Add(Me.radBildDatei)
        Me.GroupBox2.Controls.Add(Me.radText)
        Me.GroupBox2.Controls.Add(Me.texTextBild)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'radQRDB
        '
        resources.ApplyResources(Me.radQRDB, "radQRDB")
        Me.radQRDB.Name = "radQRDB"
        '
        'radQRText
        '
        resources.ApplyResources(Me.radQRText, "radQRText")
        Me.radQRText.Name = "radQRText"
        '
        'coxDBFields
        '
        resources.ApplyResources(Me.coxDBFields, "coxDBFields")
        Me.coxDBFields.Name = "coxDBFields"
        '
        'radBildDB
        '
        resources.ApplyResources(Me.radBildDB, "radBildDB")
        Me.radBildDB.Name = "radBildDB"
        '
        'btnFilename
        '
        resources.ApplyResources(Me.btnFilename, "btnFilename")
        Me.btnFilename.Name = "btnFilename"
        '
        'btnFont
        '
        resources.ApplyResources(Me.btnFont, "btnFont")
        Me.btnFont.Name = "btnFont"
        '
        'laHinweis
        '
        resources.ApplyResources(Me.laHinweis, "laHinweis")
        Me.laHinweis.Name = "laHinweis"
        '
        'radBildDatei
        '
        resources.ApplyResources(Me.radBildDatei, "radBildDatei")
        Me.radBildDatei.Name = "radBildDatei"
        '
        'radText
        '
        resources.ApplyResources(Me.radText, "radText")
        Me.radText.Name = "radText"
        '
        'texTextBild
        '
        resources.ApplyResources(Me.texTextBild, "texTextBild")
        Me.texTextBild.Name = "texTextBild"
        '
        'FontDialog2
        '
        Me.FontDialog2.Color = System.Drawing.SystemColors.ControlText
        Me.FontDialog2.FontMustExist = True
        Me.FontDialog2.ShowColor = True
        '
        'picAccess
        '
        resources.ApplyResources(Me.picAccess, "picAccess")
        Me.picAccess.Name = "picAccess"
        Me.picAccess.TabStop = False
        '
        'mybOK
        '
        Me.mybOK.Grafik = "OK"
        resources.ApplyResources(Me.mybOK, "mybOK")
        Me.mybOK.MyText = Nothing
        Me.mybOK.Name = "mybOK"
        '
        'mybCancel
        '
        Me.mybCancel.Grafik = "CL"
        resources.ApplyResources(Me.mybCancel, "mybCancel")
        Me.mybCancel.MyText = Nothing
        Me.mybCancel.Name = "mybCancel"
        '
        'frmDruck_GrafProps
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.picAccess)
        Me.Controls.Add(Me.mybOK)
        Me.Controls.Add(Me.mybCancel)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "frmDruck_GrafProps"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.updownPen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picGrafik, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.picAccess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents picGrafik As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnColorRand As System.Windows.Forms.Button
    Friend WithEvents radEllipse As System.Windows.Forms.RadioButton
    Friend WithEvents radRechteck As System.Windows.Forms.RadioButton
    Friend WithEvents updownPen As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents texTextBild As System.Windows.Forms.TextBox
    Friend WithEvents radText As System.Windows.Forms.RadioButton
    Friend WithEvents laHinweis As System.Windows.Forms.Label
    Friend WithEvents mybCancel As CyviVan.MyCommand
    Friend WithEvents mybOK As CyviVan.MyCommand
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents btnFilename As System.Windows.Forms.Button
    Friend WithEvents ColorDialog2 As System.Windows.Forms.ColorDialog
    Friend WithEvents FontDialog2 As System.Windows.Forms.FontDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents radBildDatei As System.Windows.Forms.RadioButton
    Friend WithEvents radBildDB As System.Windows.Forms.RadioButton
    Friend WithEvents coxDBFields As System.Windows.Forms.ComboBox
    Friend WithEvents picAccess As System.Windows.Forms.PictureBox
    Friend WithEvents radQRDB As System.Windows.Forms.RadioButton
    Friend WithEvents radQRText As System.Windows.Forms.RadioButton
    Friend WithEvents chStretch As System.Windows.Forms.CheckBox
End Class
