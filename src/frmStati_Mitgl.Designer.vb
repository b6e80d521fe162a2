<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStati_Mitgl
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
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStati_Mitgl))
Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
Me.radEntwicklung = New System.Windows.Forms.RadioButton()
Me.radZugehörig = New System.Windows.Forms.RadioButton()
Me.chRowHeight = New System.Windows.Forms.CheckBox()
Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
Me.radAlter = New System.Windows.Forms.RadioButton()
Me.radDatenfeld = New System.Windows.Forms.RadioButton()
Me.Label1 = New System.Windows.Forms.Label()
Me.texDistance = New System.Windows.Forms.TextBox()
Me.coxField = New System.Windows.Forms.ComboBox()
Me.btnGrafic = New System.Windows.Forms.Button()
Me.dgridStatistic = New System.Windows.Forms.DataGridView()
Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.Anzahl = New System.Windows.Forms.DataGridViewTextBoxColumn()
Me.checkContinue = New System.Windows.Forms.CheckBox()
Me.Label2 = New System.Windows.Forms.Label()
Me.checkCSV = New System.Windows.Forms.CheckBox()
Me.btnPreview = New System.Windows.Forms.Button()
Me.checkDatei = New System.Windows.Forms.CheckBox()
Me.btnPrint = New System.Windows.Forms.Button()
Me.btnFont = New System.Windows.Forms.Button()
Me.btnPageSetUp = New System.Windows.Forms.Button()
Me.Label10 = New System.Windows.Forms.Label()
Me.btnExcel1 = New System.Windows.Forms.Button()
Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
Me.Panel3 = New System.Windows.Forms.Panel()
Me.labMZahl = New System.Windows.Forms.Label()
Me.Label9 = New System.Windows.Forms.Label()
Me.Panel5 = New System.Windows.Forms.Panel()
Me.texColWidth = New System.Windows.Forms.TextBox()
Me.Label3 = New System.Windows.Forms.Label()
Me.myCL = New CyviVan.MyCommand()
Me.Panel4 = New System.Windows.Forms.Panel()
Me.MyQSelection = New CyviVan.MyQuerySelection()
CType(Me.dgridStatistic, System.ComponentModel.ISupportInitialize).BeginInit()
Me.Panel3.SuspendLayout()
Me.Panel5.SuspendLayout()
Me.Panel4.SuspendLayout()
Me.SuspendLayout()
'
'radEntwicklung
'
resources.ApplyResources(Me.radEntwicklung, "radEntwicklung")
Me.radEntwicklung.Name = "radEntwicklung"
Me.radEntwicklung.UseVisualStyleBackColor = True
'
'radZugehörig
'
resources.ApplyResources(Me.radZugehörig, "radZugehörig")
Me.radZugehörig.Name = "radZugehörig"
Me.radZugehörig.UseVisualStyleBackColor = True
'
'chRowHeight
'
resources.ApplyResources(Me.chRowHeight, "chRowHeight")
Me.chRowHeight.ImageList = Me.ImageList2
Me.chRowHeight.Name = "chRowHeight"
Me.chRowHeight.UseVisualStyleBackColor = True
'
'ImageList2
'
Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
Me.ImageList2.TransparentColor = System.Drawing.Color.Silver
Me.ImageList2.Images.SetKeyName(0, "")
Me.ImageList2.Images.SetKeyName(1, "")
'
'radAlter
'
resources.ApplyResources(Me.radAlter, "radAlter")
Me.radAlter.Name = "radAlter"
Me.radAlter.UseVisualStyleBackColor = True
'
'radDatenfeld
'
resources.ApplyResources(Me.radDatenfeld, "radDatenfeld")
Me.radDatenfeld.Checked = True
Me.radDatenfeld.Name = "radDatenfeld"
Me.radDatenfeld.TabStop = True
Me.radDatenfeld.UseVisualStyleBackColor = True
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
'coxField
'
resources.ApplyResources(Me.coxField, "coxField")
Me.coxField.FormattingEnabled = True
Me.coxField.Name = "coxField"
'
'btnGrafic
'
resources.ApplyResources(Me.btnGrafic, "btnGrafic")
Me.btnGrafic.Name = "btnGrafic"
'
'dgridStatistic
'
Me.dgridStatistic.AllowUserToAddRows = False
Me.dgridStatistic.AllowUserToDeleteRows = False
DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
Me.dgridStatistic.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
resources.ApplyResources(Me.dgridStatistic, "dgridStatistic")
DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
Me.dgridStatistic.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
Me.dgridStatistic.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
Me.dgridStatistic.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Anzahl})
DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Yellow
DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
Me.dgridStatistic.DefaultCellStyle = DataGridViewCellStyle3
Me.dgridStatistic.Name = "dgridStatistic"
Me.dgridStatistic.ReadOnly = True
DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Yellow
DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
Me.dgridStatistic.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
Me.dgridStatistic.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
'
'Column1
'
Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
DataGridViewCellStyle5.NullValue = Nothing
Me.Column1.DefaultCellStyle = DataGridViewCellStyle5
resources.ApplyResources(Me.Column1, "Column1")
Me.Column1.Name = "Column1"
Me.Column1.ReadOnly = True
'
'Anzahl
'
Me.Anzahl.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
DataGridViewCellStyle6.Format = "N0"
DataGridViewCellStyle6.NullValue = Nothing
Me.Anzahl.DefaultCellStyle = DataGridViewCellStyle6
resources.ApplyResources(Me.Anzahl, "Anzahl")
Me.Anzahl.Name = "Anzahl"
Me.Anzahl.ReadOnly = True
'
'checkContinue
'
resources.ApplyResources(Me.checkContinue, "checkContinue")
Me.checkContinue.Name = "checkContinue"
Me.checkContinue.UseVisualStyleBackColor = True
'
'Label2
'
resources.ApplyResources(Me.Label2, "Label2")
Me.Label2.Name = "Label2"
'
'checkCSV
'
resources.ApplyResources(Me.checkCSV, "checkCSV")
Me.checkCSV.Name = "checkCSV"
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
'Label10
'
resources.ApplyResources(Me.Label10, "Label10")
Me.Label10.Name = "Label10"
'
'btnExcel1
'
resources.ApplyResources(Me.btnExcel1, "btnExcel1")
Me.btnExcel1.Image = My.Resources.Resources.Excel32x32
Me.btnExcel1.Name = "btnExcel1"
'
'PrintDialog1
'
Me.PrintDialog1.AllowSomePages = True
Me.PrintDialog1.Document = Me.PrintDocument1
'
'PrintDocument1
'
Me.PrintDocument1.DocumentName = "Statistik"
'
'PrintPreviewDialog1
'
resources.ApplyResources(Me.PrintPreviewDialog1, "PrintPreviewDialog1")
Me.PrintPreviewDialog1.Document = Me.PrintDocument1
Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
'
'Panel3
'
Me.Panel3.Controls.Add(Me.Panel5)
Me.Panel3.Controls.Add(Me.Panel4)
resources.ApplyResources(Me.Panel3, "Panel3")
Me.Panel3.Name = "Panel3"
'
'labMZahl
'
resources.ApplyResources(Me.labMZahl, "labMZahl")
Me.labMZahl.Name = "labMZahl"
'
'Label9
'
resources.ApplyResources(Me.Label9, "Label9")
Me.Label9.Name = "Label9"
'
'Panel5
'
Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
Me.Panel5.Controls.Add(Me.texColWidth)
Me.Panel5.Controls.Add(Me.Label3)
Me.Panel5.Controls.Add(Me.checkContinue)
Me.Panel5.Controls.Add(Me.Label2)
Me.Panel5.Controls.Add(Me.myCL)
Me.Panel5.Controls.Add(Me.checkCSV)
Me.Panel5.Controls.Add(Me.btnExcel1)
Me.Panel5.Controls.Add(Me.Label10)
Me.Panel5.Controls.Add(Me.btnPreview)
Me.Panel5.Controls.Add(Me.btnPageSetUp)
Me.Panel5.Controls.Add(Me.checkDatei)
Me.Panel5.Controls.Add(Me.btnGrafic)
Me.Panel5.Controls.Add(Me.btnPrint)
Me.Panel5.Controls.Add(Me.btnFont)
resources.ApplyResources(Me.Panel5, "Panel5")
Me.Panel5.Name = "Panel5"
'
'texColWidth
'
resources.ApplyResources(Me.texColWidth, "texColWidth")
Me.texColWidth.Name = "texColWidth"
'
'Label3
'
resources.ApplyResources(Me.Label3, "Label3")
Me.Label3.Name = "Label3"
'
'myCL
'
resources.ApplyResources(Me.myCL, "myCL")
Me.myCL.Grafik = "CL"
Me.myCL.MyText = Nothing
Me.myCL.Name = "myCL"
'
'Panel4
'
Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
Me.Panel4.Controls.Add(Me.MyQSelection)
Me.Panel4.Controls.Add(Me.radEntwicklung)
Me.Panel4.Controls.Add(Me.radZugehörig)
Me.Panel4.Controls.Add(Me.labMZahl)
Me.Panel4.Controls.Add(Me.chRowHeight)
Me.Panel4.Controls.Add(Me.radAlter)
Me.Panel4.Controls.Add(Me.Label9)
Me.Panel4.Controls.Add(Me.coxField)
Me.Panel4.Controls.Add(Me.radDatenfeld)
Me.Panel4.Controls.Add(Me.texDistance)
Me.Panel4.Controls.Add(Me.Label1)
resources.ApplyResources(Me.Panel4, "Panel4")
Me.Panel4.Name = "Panel4"
'
'MyQSelection
'
resources.ApplyResources(Me.MyQSelection, "MyQSelection")
Me.MyQSelection.MyRefValue = 1
Me.MyQSelection.MyShape = "HR"
Me.MyQSelection.MyTable = "Mitglieder"
Me.MyQSelection.Name = "MyQSelection"
'
'frmStati_Mitgl
'
resources.ApplyResources(Me, "$this")
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.Controls.Add(Me.Panel3)
Me.Controls.Add(Me.dgridStatistic)
Me.KeyPreview = True
Me.Name = "frmStati_Mitgl"
Me.TopMost = True
CType(Me.dgridStatistic, System.ComponentModel.ISupportInitialize).EndInit()
Me.Panel3.ResumeLayout(False)
Me.Panel5.ResumeLayout(False)
Me.Panel5.PerformLayout()
Me.Panel4.ResumeLayout(False)
Me.Panel4.PerformLayout()
Me.ResumeLayout(False)

End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents texDistance As System.Windows.Forms.TextBox
    Friend WithEvents coxField As System.Windows.Forms.ComboBox
    Friend WithEvents btnGrafic As System.Windows.Forms.Button
    Friend WithEvents dgridStatistic As System.Windows.Forms.DataGridView
    Friend WithEvents checkCSV As System.Windows.Forms.CheckBox
    Friend WithEvents chRowHeight As System.Windows.Forms.CheckBox
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents checkDatei As System.Windows.Forms.CheckBox
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents btnPageSetUp As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnExcel1 As System.Windows.Forms.Button
    Friend WithEvents myCL As MyCommand
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents radEntwicklung As System.Windows.Forms.RadioButton
    Friend WithEvents radZugehörig As System.Windows.Forms.RadioButton
    Friend WithEvents radAlter As System.Windows.Forms.RadioButton
    Friend WithEvents radDatenfeld As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents checkContinue As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents labMZahl As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents texColWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Anzahl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MyQSelection As MyQuerySelection
End Class
