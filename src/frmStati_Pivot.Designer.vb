<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStati_Pivot
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStati_Pivot))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgridPivot = New System.Windows.Forms.DataGridView()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.coxFieldRow = New System.Windows.Forms.ComboBox()
        Me.coxFieldCol = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.texDistance = New System.Windows.Forms.TextBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.chRowHeight = New System.Windows.Forms.CheckBox()
        Me.btnGrafic = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.checkDatei = New System.Windows.Forms.CheckBox()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnFont = New System.Windows.Forms.Button()
        Me.btnPageSetUp = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.checkRefDate = New System.Windows.Forms.CheckBox()
        Me.laAuswahl = New System.Windows.Forms.Label()
        Me.checkQuery = New System.Windows.Forms.CheckBox()
        Me.laQuerySel = New System.Windows.Forms.Label()
        Me.MyCL = New CyviVan.MyCommand()
        Me.checkCSV = New System.Windows.Forms.CheckBox()
        CType(Me.dgridPivot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgridPivot
        '
        Me.dgridPivot.AllowUserToAddRows = False
        Me.dgridPivot.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgridPivot, "dgridPivot")
        Me.dgridPivot.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgridPivot.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgridPivot.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgridPivot.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgridPivot.Name = "dgridPivot"
        Me.dgridPivot.ReadOnly = True
        Me.dgridPivot.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'coxFieldRow
        '
        resources.ApplyResources(Me.coxFieldRow, "coxFieldRow")
        Me.coxFieldRow.FormattingEnabled = True
        Me.coxFieldRow.Name = "coxFieldRow"
        '
        'coxFieldCol
        '
        resources.ApplyResources(Me.coxFieldCol, "coxFieldCol")
        Me.coxFieldCol.FormattingEnabled = True
        Me.coxFieldCol.Name = "coxFieldCol"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'texDistance
        '
        resources.ApplyResources(Me.texDistance, "texDistance")
        Me.texDistance.Name = "texDistance"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "Query.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Query-down.bmp")
        Me.ImageList1.Images.SetKeyName(2, "kalender.bmp")
        Me.ImageList1.Images.SetKeyName(3, "kalender-down.bmp")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        '
        'chRowHeight
        '
        resources.ApplyResources(Me.chRowHeight, "chRowHeight")
        Me.chRowHeight.ImageList = Me.ImageList1
        Me.chRowHeight.Name = "chRowHeight"
        Me.chRowHeight.UseVisualStyleBackColor = True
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
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'btnExcel
        '
        resources.ApplyResources(Me.btnExcel, "btnExcel")
        Me.btnExcel.Image = My.Resources.Resources.Excel32x32
        Me.btnExcel.Name = "btnExcel"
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
        'PrintDialog1
        '
        Me.PrintDialog1.AllowSomePages = True
        Me.PrintDialog1.Document = Me.PrintDocument1
        '
        'checkRefDate
        '
        resources.ApplyResources(Me.checkRefDate, "checkRefDate")
        Me.checkRefDate.Checked = True
        Me.checkRefDate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkRefDate.ImageList = Me.ImageList1
        Me.checkRefDate.Name = "checkRefDate"
        '
        'laAuswahl
        '
        resources.ApplyResources(Me.laAuswahl, "laAuswahl")
        Me.laAuswahl.Name = "laAuswahl"
        '
        'checkQuery
        '
        resources.ApplyResources(Me.checkQuery, "checkQuery")
        Me.checkQuery.ImageList = Me.ImageList1
        Me.checkQuery.Name = "checkQuery"
        '
        'laQuerySel
        '
        resources.ApplyResources(Me.laQuerySel, "laQuerySel")
        Me.laQuerySel.Name = "laQuerySel"
        '
        'MyCL
        '
        resources.ApplyResources(Me.MyCL, "MyCL")
        Me.MyCL.Grafik = "CL"
        Me.MyCL.MyText = Nothing
        Me.MyCL.Name = "MyCL"
        '
        'checkCSV
        '
        resources.ApplyResources(Me.checkCSV, "checkCSV")
        Me.checkCSV.Name = "checkCSV"
        '
        'frmStati_Pivot
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.checkCSV)
        Me.Controls.Add(Me.laQuerySel)
        Me.Controls.Add(Me.checkQuery)
        Me.Controls.Add(Me.laAuswahl)
        Me.Controls.Add(Me.checkRefDate)
        Me.Controls.Add(Me.btnGrafic)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.checkDatei)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnFont)
        Me.Controls.Add(Me.btnPageSetUp)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnExcel)
        Me.Controls.Add(Me.MyCL)
        Me.Controls.Add(Me.chRowHeight)
        Me.Controls.Add(Me.texDistance)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.coxFieldCol)
        Me.Controls.Add(Me.coxFieldRow)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.dgridPivot)
        Me.KeyPreview = True
        Me.Name = "frmStati_Pivot"
        CType(Me.dgridPivot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgridPivot As System.Windows.Forms.DataGridView
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents coxFieldRow As System.Windows.Forms.ComboBox
    Friend WithEvents coxFieldCol As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents texDistance As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents chRowHeight As System.Windows.Forms.CheckBox
    Friend WithEvents btnGrafic As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents checkDatei As System.Windows.Forms.CheckBox
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents btnPageSetUp As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents MyCL As MyCommand
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents checkRefDate As System.Windows.Forms.CheckBox
    Friend WithEvents laAuswahl As System.Windows.Forms.Label
    Friend WithEvents checkQuery As System.Windows.Forms.CheckBox
    Friend WithEvents laQuerySel As System.Windows.Forms.Label
    Friend WithEvents checkCSV As System.Windows.Forms.CheckBox
End Class
