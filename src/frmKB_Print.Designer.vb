<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKB_Print
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKB_Print))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chSteuern = New System.Windows.Forms.CheckBox()
        Me.chPlusPlusJahr = New System.Windows.Forms.CheckBox()
        Me.chPlusZiel = New System.Windows.Forms.CheckBox()
        Me.chKonten = New System.Windows.Forms.CheckBox()
        Me.chEinAus = New System.Windows.Forms.CheckBox()
        Me.chPlusSaldo = New System.Windows.Forms.CheckBox()
        Me.radBuchungen = New System.Windows.Forms.RadioButton()
        Me.radPositionen = New System.Windows.Forms.RadioButton()
        Me.radKonten = New System.Windows.Forms.RadioButton()
        Me.chPlusJahr = New System.Windows.Forms.CheckBox()
        Me.chPlusKto = New System.Windows.Forms.CheckBox()
        Me.chPlusPos = New System.Windows.Forms.CheckBox()
        Me.radHPlan = New System.Windows.Forms.RadioButton()
        Me.radPosKto = New System.Windows.Forms.RadioButton()
        Me.radKBuch = New System.Windows.Forms.RadioButton()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.btnPageSetUp = New System.Windows.Forms.Button()
        Me.btnFont = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.checkDatei = New System.Windows.Forms.CheckBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.laDruck = New System.Windows.Forms.Label()
        Me.teDruck = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PrintDocHPlan = New System.Drawing.Printing.PrintDocument()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.texDatum = New System.Windows.Forms.TextBox()
        Me.texVereinsname = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.myLineH = New CyviVan.MyTextbox()
        Me.MyCL = New CyviVan.MyCommand()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chSteuern)
        Me.GroupBox1.Controls.Add(Me.chPlusPlusJahr)
        Me.GroupBox1.Controls.Add(Me.chPlusZiel)
        Me.GroupBox1.Controls.Add(Me.chKonten)
        Me.GroupBox1.Controls.Add(Me.chEinAus)
        Me.GroupBox1.Controls.Add(Me.chPlusSaldo)
        Me.GroupBox1.Controls.Add(Me.radBuchungen)
        Me.GroupBox1.Controls.Add(Me.radPositionen)
        Me.GroupBox1.Controls.Add(Me.radKonten)
        Me.GroupBox1.Controls.Add(Me.chPlusJahr)
        Me.GroupBox1.Controls.Add(Me.chPlusKto)
        Me.GroupBox1.Controls.Add(Me.chPlusPos)
        Me.GroupBox1.Controls.Add(Me.radHPlan)
        Me.GroupBox1.Controls.Add(Me.radPosKto)
        Me.GroupBox1.Controls.Add(Me.radKBuch)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'chSteuern
        '
        resources.ApplyResources(Me.chSteuern, "chSteuern")
        Me.chSteuern.Name = "chSteuern"
        '
        'chPlusPlusJahr
        '
        resources.ApplyResources(Me.chPlusPlusJahr, "chPlusPlusJahr")
        Me.chPlusPlusJahr.Name = "chPlusPlusJahr"
        '
        'chPlusZiel
        '
        resources.ApplyResources(Me.chPlusZiel, "chPlusZiel")
        Me.chPlusZiel.Name = "chPlusZiel"
        '
        'chKonten
        '
        resources.ApplyResources(Me.chKonten, "chKonten")
        Me.chKonten.Name = "chKonten"
        '
        'chEinAus
        '
        resources.ApplyResources(Me.chEinAus, "chEinAus")
        Me.chEinAus.Name = "chEinAus"
        '
        'chPlusSaldo
        '
        resources.ApplyResources(Me.chPlusSaldo, "chPlusSaldo")
        Me.chPlusSaldo.Name = "chPlusSaldo"
        '
        'radBuchungen
        '
        resources.ApplyResources(Me.radBuchungen, "radBuchungen")
        Me.radBuchungen.Name = "radBuchungen"
        '
        'radPositionen
        '
        resources.ApplyResources(Me.radPositionen, "radPositionen")
        Me.radPositionen.Name = "radPositionen"
        '
        'radKonten
        '
        resources.ApplyResources(Me.radKonten, "radKonten")
        Me.radKonten.Name = "radKonten"
        '
        'chPlusJahr
        '
        resources.ApplyResources(Me.chPlusJahr, "chPlusJahr")
        Me.chPlusJahr.Name = "chPlusJahr"
        '
        'chPlusKto
        '
        resources.ApplyResources(Me.chPlusKto, "chPlusKto")
        Me.chPlusKto.Name = "chPlusKto"
        '
        'chPlusPos
        '
        resources.ApplyResources(Me.chPlusPos, "chPlusPos")
        Me.chPlusPos.Name = "chPlusPos"
        '
        'radHPlan
        '
        resources.ApplyResources(Me.radHPlan, "radHPlan")
        Me.radHPlan.Name = "radHPlan"
        '
        'radPosKto
        '
        resources.ApplyResources(Me.radPosKto, "radPosKto")
        Me.radPosKto.Name = "radPosKto"
        '
        'radKBuch
        '
        Me.radKBuch.Checked = True
        resources.ApplyResources(Me.radKBuch, "radKBuch")
        Me.radKBuch.Name = "radKBuch"
        Me.radKBuch.TabStop = True
        '
        'btnPrint
        '
        resources.ApplyResources(Me.btnPrint, "btnPrint")
        Me.btnPrint.Name = "btnPrint"
        '
        'PrintPreviewDialog1
        '
        resources.ApplyResources(Me.PrintPreviewDialog1, "PrintPreviewDialog1")
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        '
        'PrintDocument1
        '
        Me.PrintDocument1.DocumentName = "Kassenbuch"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.AllowPrintToFile = False
        Me.PrintDialog1.AllowSomePages = True
        Me.PrintDialog1.Document = Me.PrintDocument1
        '
        'btnPageSetUp
        '
        resources.ApplyResources(Me.btnPageSetUp, "btnPageSetUp")
        Me.btnPageSetUp.Name = "btnPageSetUp"
        '
        'btnFont
        '
        resources.ApplyResources(Me.btnFont, "btnFont")
        Me.btnFont.Name = "btnFont"
        '
        'btnPreview
        '
        resources.ApplyResources(Me.btnPreview, "btnPreview")
        Me.btnPreview.Name = "btnPreview"
        '
        'checkDatei
        '
        resources.ApplyResources(Me.checkDatei, "checkDatei")
        Me.checkDatei.Name = "checkDatei"
        '
        'laDruck
        '
        resources.ApplyResources(Me.laDruck, "laDruck")
        Me.laDruck.Name = "laDruck"
        '
        'teDruck
        '
        resources.ApplyResources(Me.teDruck, "teDruck")
        Me.teDruck.Name = "teDruck"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'texDatum
        '
        resources.ApplyResources(Me.texDatum, "texDatum")
        Me.texDatum.Name = "texDatum"
        '
        'texVereinsname
        '
        resources.ApplyResources(Me.texVereinsname, "texVereinsname")
        Me.texVereinsname.Name = "texVereinsname"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'myLineH
        '
        resources.ApplyResources(Me.myLineH, "myLineH")
        Me.myLineH.MyBackColor = System.Drawing.SystemColors.Control
        Me.myLineH.MyFontBold = False
        Me.myLineH.MyForeColor = System.Drawing.SystemColors.WindowText
        Me.myLineH.MyFormat = "Decimal"
        Me.myLineH.MyGNrTag = False
        Me.myLineH.MyHide = False
        Me.myLineH.MyMaxLength = 32767
        Me.myLineH.MyMNrTag = False
        Me.myLineH.MyReadOnly = False
        Me.myLineH.MyReadOnlyTag = False
        Me.myLineH.MyText = ""
        Me.myLineH.MyToolTip = ""
        Me.myLineH.Name = "myLineH"
        '
        'MyCL
        '
        resources.ApplyResources(Me.MyCL, "MyCL")
        Me.MyCL.Grafik = "CL"
        Me.MyCL.MyText = Nothing
        Me.MyCL.Name = "MyCL"
        '
        'frmKB_Print
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.texVereinsname)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.texDatum)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.myLineH)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.teDruck)
        Me.Controls.Add(Me.laDruck)
        Me.Controls.Add(Me.MyCL)
        Me.Controls.Add(Me.checkDatei)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnFont)
        Me.Controls.Add(Me.btnPageSetUp)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmKB_Print"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents radKBuch As System.Windows.Forms.RadioButton
    Friend WithEvents radHPlan As System.Windows.Forms.RadioButton
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents chPlusJahr As System.Windows.Forms.CheckBox
    Friend WithEvents btnPageSetUp As System.Windows.Forms.Button
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents chPlusKto As System.Windows.Forms.CheckBox
    Friend WithEvents chPlusPos As System.Windows.Forms.CheckBox
    Friend WithEvents radKonten As System.Windows.Forms.RadioButton
    Friend WithEvents radPositionen As System.Windows.Forms.RadioButton
    Friend WithEvents radPosKto As System.Windows.Forms.RadioButton
    Friend WithEvents checkDatei As System.Windows.Forms.CheckBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MyCL As CyviVan.MyCommand
    Friend WithEvents laDruck As System.Windows.Forms.Label
    Friend WithEvents teDruck As System.Windows.Forms.TextBox
    Friend WithEvents radBuchungen As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PrintDocHPlan As System.Drawing.Printing.PrintDocument
    Friend WithEvents myLineH As CyviVan.MyTextbox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents texDatum As System.Windows.Forms.TextBox
    Friend WithEvents texVereinsname As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chEinAus As System.Windows.Forms.CheckBox
    Friend WithEvents chKonten As System.Windows.Forms.CheckBox
    Friend WithEvents chPlusZiel As System.Windows.Forms.CheckBox
    Friend WithEvents chPlusPlusJahr As System.Windows.Forms.CheckBox
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents chSteuern As System.Windows.Forms.CheckBox
    Friend WithEvents chPlusSaldo As System.Windows.Forms.CheckBox
End Class
