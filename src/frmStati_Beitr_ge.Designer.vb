<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStati_Beiträge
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStati_Beiträge))
		Me.DataGrid = New System.Windows.Forms.DataGridView()
		Me.btnPreview = New System.Windows.Forms.Button()
		Me.checkDatei = New System.Windows.Forms.CheckBox()
		Me.btnPrint = New System.Windows.Forms.Button()
		Me.btnFont = New System.Windows.Forms.Button()
		Me.btnPageSetUp = New System.Windows.Forms.Button()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.btnExcel = New System.Windows.Forms.Button()
		Me.btnGrafic = New System.Windows.Forms.Button()
		Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
		Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
		Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
		Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.MyCL = New CyviVan.MyCommand()
		Me.checkCSV = New System.Windows.Forms.CheckBox()
		Me.checkContinue = New System.Windows.Forms.CheckBox()
		CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'DataGrid
		'
		Me.DataGrid.AllowUserToAddRows = False
		Me.DataGrid.AllowUserToDeleteRows = False
		resources.ApplyResources(Me.DataGrid, "DataGrid")
		Me.DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.DataGrid.Name = "DataGrid"
		Me.DataGrid.ReadOnly = True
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
		Me.btnExcel.Image = Global.CyviVan.My.Resources.Resources.Excel32x32
		Me.btnExcel.Name = "btnExcel"
		'
		'btnGrafic
		'
		resources.ApplyResources(Me.btnGrafic, "btnGrafic")
		Me.btnGrafic.Name = "btnGrafic"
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
		'PrintPreviewDialog1
		'
		resources.ApplyResources(Me.PrintPreviewDialog1, "PrintPreviewDialog1")
		Me.PrintPreviewDialog1.Document = Me.PrintDocument1
		Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
		'
		'Label4
		'
		resources.ApplyResources(Me.Label4, "Label4")
		Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label4.Name = "Label4"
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
		'checkContinue
		'
		resources.ApplyResources(Me.checkContinue, "checkContinue")
		Me.checkContinue.Name = "checkContinue"
		Me.checkContinue.UseVisualStyleBackColor = True
		'
		'frmStati_Beiträge
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		resources.ApplyResources(Me, "$this")
		Me.Controls.Add(Me.checkContinue)
		Me.Controls.Add(Me.checkCSV)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.btnGrafic)
		Me.Controls.Add(Me.btnPreview)
		Me.Controls.Add(Me.checkDatei)
		Me.Controls.Add(Me.btnPrint)
		Me.Controls.Add(Me.btnFont)
		Me.Controls.Add(Me.btnPageSetUp)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.btnExcel)
		Me.Controls.Add(Me.MyCL)
		Me.Controls.Add(Me.DataGrid)
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.Name = "frmStati_Beiträge"
		CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents checkDatei As System.Windows.Forms.CheckBox
	Friend WithEvents btnPrint As System.Windows.Forms.Button
	Friend WithEvents btnFont As System.Windows.Forms.Button
	Friend WithEvents btnPageSetUp As System.Windows.Forms.Button
	Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents MyCL As CyviVan.MyCommand
    Friend WithEvents btnGrafic As Button
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents checkCSV As CheckBox
    Friend WithEvents checkContinue As CheckBox
End Class
