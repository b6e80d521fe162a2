<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKB_Statistik
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKB_Statistik))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnGrafic = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.checkDatei = New System.Windows.Forms.CheckBox()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.btnFont = New System.Windows.Forms.Button()
        Me.btnPageSetUp = New System.Windows.Forms.Button()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.chRowHeight = New System.Windows.Forms.CheckBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.coxMitglieder = New System.Windows.Forms.ComboBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.dgridStati = New System.Windows.Forms.DataGridView()
        Me.Mitgliederdatenfeld = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Buchungen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Summen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.coxEinzug = New System.Windows.Forms.ComboBox()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.groupKassenbuch = New System.Windows.Forms.GroupBox()
        Me.coxKBuch = New System.Windows.Forms.ComboBox()
        Me.laEinzugCount = New System.Windows.Forms.Label()
        Me.radEinzug = New System.Windows.Forms.RadioButton()
        Me.radKBuch = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpVon = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpBis = New System.Windows.Forms.DateTimePicker()
        Me.laKBuchCount = New System.Windows.Forms.Label()
        Me.checkCSV = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.checkContinue = New System.Windows.Forms.CheckBox()
        Me.MyCL = New CyviVan.MyCommand()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgridStati, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.groupKassenbuch.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnGrafic
        '
        resources.ApplyResources(Me.btnGrafic, "btnGrafic")
        Me.btnGrafic.Name = "btnGrafic"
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
        Me.PrintDocument1.DocumentName = "Statistik"
        '
        'btnFont
        '
        resources.ApplyResources(Me.btnFont, "btnFont")
        Me.btnFont.Name = "btnFont"
        '
        'btnPageSetUp
        '
        resources.ApplyResources(Me.btnPageSetUp, "btnPageSetUp")
        Me.btnPageSetUp.Name = "btnPageSetUp"
        '
        'btnExcel
        '
        resources.ApplyResources(Me.btnExcel, "btnExcel")
        Me.btnExcel.Image = My.Resources.Resources.Excel32x32
        Me.btnExcel.Name = "btnExcel"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.AllowSomePages = True
        Me.PrintDialog1.Document = Me.PrintDocument1
        '
        'chRowHeight
        '
        resources.ApplyResources(Me.chRowHeight, "chRowHeight")
        Me.chRowHeight.ImageList = Me.ImageList1
        Me.chRowHeight.Name = "chRowHeight"
        Me.chRowHeight.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'coxMitglieder
        '
        resources.ApplyResources(Me.coxMitglieder, "coxMitglieder")
        Me.coxMitglieder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.coxMitglieder.FormattingEnabled = True
        Me.coxMitglieder.Name = "coxMitglieder"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'dgridStati
        '
        Me.dgridStati.AllowUserToAddRows = False
        Me.dgridStati.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgridStati, "dgridStati")
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgridStati.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgridStati.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgridStati.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Mitgliederdatenfeld, Me.Buchungen, Me.Summen})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgridStati.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgridStati.Name = "dgridStati"
        Me.dgridStati.ReadOnly = True
        Me.dgridStati.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        '
        'Mitgliederdatenfeld
        '
        Me.Mitgliederdatenfeld.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Mitgliederdatenfeld.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.Mitgliederdatenfeld, "Mitgliederdatenfeld")
        Me.Mitgliederdatenfeld.Name = "Mitgliederdatenfeld"
        Me.Mitgliederdatenfeld.ReadOnly = True
        '
        'Buchungen
        '
        Me.Buchungen.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Format = "N0"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.Buchungen.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.Buchungen, "Buchungen")
        Me.Buchungen.Name = "Buchungen"
        Me.Buchungen.ReadOnly = True
        '
        'Summen
        '
        Me.Summen.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "c"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.Summen.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.Summen, "Summen")
        Me.Summen.Name = "Summen"
        Me.Summen.ReadOnly = True
        '
        'coxEinzug
        '
        resources.ApplyResources(Me.coxEinzug, "coxEinzug")
        Me.coxEinzug.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.coxEinzug.Name = "coxEinzug"
        '
        'btnStart
        '
        resources.ApplyResources(Me.btnStart, "btnStart")
        Me.btnStart.Name = "btnStart"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.coxMitglieder)
        Me.GroupBox1.Controls.Add(Me.PictureBox2)
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'groupKassenbuch
        '
        resources.ApplyResources(Me.groupKassenbuch, "groupKassenbuch")
        Me.groupKassenbuch.Controls.Add(Me.coxKBuch)
        Me.groupKassenbuch.Controls.Add(Me.laEinzugCount)
        Me.groupKassenbuch.Controls.Add(Me.radEinzug)
        Me.groupKassenbuch.Controls.Add(Me.radKBuch)
        Me.groupKassenbuch.Controls.Add(Me.Label1)
        Me.groupKassenbuch.Controls.Add(Me.dtpVon)
        Me.groupKassenbuch.Controls.Add(Me.Label2)
        Me.groupKassenbuch.Controls.Add(Me.dtpBis)
        Me.groupKassenbuch.Controls.Add(Me.PictureBox1)
        Me.groupKassenbuch.Controls.Add(Me.laKBuchCount)
        Me.groupKassenbuch.Controls.Add(Me.coxEinzug)
        Me.groupKassenbuch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.groupKassenbuch.Name = "groupKassenbuch"
        Me.groupKassenbuch.TabStop = False
        '
        'coxKBuch
        '
        resources.ApplyResources(Me.coxKBuch, "coxKBuch")
        Me.coxKBuch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.coxKBuch.Name = "coxKBuch"
        '
        'laEinzugCount
        '
        resources.ApplyResources(Me.laEinzugCount, "laEinzugCount")
        Me.laEinzugCount.Name = "laEinzugCount"
        '
        'radEinzug
        '
        resources.ApplyResources(Me.radEinzug, "radEinzug")
        Me.radEinzug.ForeColor = System.Drawing.SystemColors.WindowText
        Me.radEinzug.Name = "radEinzug"
        Me.radEinzug.TabStop = True
        Me.radEinzug.UseVisualStyleBackColor = True
        '
        'radKBuch
        '
        resources.ApplyResources(Me.radKBuch, "radKBuch")
        Me.radKBuch.Checked = True
        Me.radKBuch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.radKBuch.Name = "radKBuch"
        Me.radKBuch.TabStop = True
        Me.radKBuch.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Name = "Label1"
        '
        'dtpVon
        '
        resources.ApplyResources(Me.dtpVon, "dtpVon")
        Me.dtpVon.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpVon.Name = "dtpVon"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Name = "Label2"
        '
        'dtpBis
        '
        resources.ApplyResources(Me.dtpBis, "dtpBis")
        Me.dtpBis.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpBis.Name = "dtpBis"
        '
        'laKBuchCount
        '
        resources.ApplyResources(Me.laKBuchCount, "laKBuchCount")
        Me.laKBuchCount.Name = "laKBuchCount"
        '
        'checkCSV
        '
        resources.ApplyResources(Me.checkCSV, "checkCSV")
        Me.checkCSV.Name = "checkCSV"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'checkContinue
        '
        resources.ApplyResources(Me.checkContinue, "checkContinue")
        Me.checkContinue.Name = "checkContinue"
        Me.checkContinue.UseVisualStyleBackColor = True
        '
        'MyCL
        '
        resources.ApplyResources(Me.MyCL, "MyCL")
        Me.MyCL.Grafik = "CL"
        Me.MyCL.MyText = Nothing
        Me.MyCL.Name = "MyCL"
        '
        'frmKB_Statistik
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.checkContinue)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.checkCSV)
        Me.Controls.Add(Me.groupKassenbuch)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.btnGrafic)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.checkDatei)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnFont)
        Me.Controls.Add(Me.btnPageSetUp)
        Me.Controls.Add(Me.btnExcel)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.MyCL)
        Me.Controls.Add(Me.chRowHeight)
        Me.Controls.Add(Me.dgridStati)
        Me.KeyPreview = True
        Me.Name = "frmKB_Statistik"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgridStati, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.groupKassenbuch.ResumeLayout(False)
        Me.groupKassenbuch.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnGrafic As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents checkDatei As System.Windows.Forms.CheckBox
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents btnPageSetUp As System.Windows.Forms.Button
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents MyCL As CyviVan.MyCommand
    Friend WithEvents chRowHeight As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents coxMitglieder As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents dgridStati As System.Windows.Forms.DataGridView
    Friend WithEvents coxEinzug As System.Windows.Forms.ComboBox
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents groupKassenbuch As System.Windows.Forms.GroupBox
    Friend WithEvents laKBuchCount As System.Windows.Forms.Label
    Friend WithEvents radKBuch As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpVon As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpBis As System.Windows.Forms.DateTimePicker
    Friend WithEvents radEinzug As System.Windows.Forms.RadioButton
    Friend WithEvents laEinzugCount As System.Windows.Forms.Label
    Friend WithEvents coxKBuch As System.Windows.Forms.ComboBox
    Friend WithEvents checkCSV As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents checkContinue As System.Windows.Forms.CheckBox
    Friend WithEvents Mitgliederdatenfeld As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Buchungen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Summen As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
