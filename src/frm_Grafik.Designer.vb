<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Grafik
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Grafik))
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        Me.btnPreview = New System.Windows.Forms.Button
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.radType1 = New System.Windows.Forms.RadioButton
        Me.radType3 = New System.Windows.Forms.RadioButton
        Me.radType2 = New System.Windows.Forms.RadioButton
        Me.radType4 = New System.Windows.Forms.RadioButton
        Me.btnSave = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.MSChart = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.btnPalette = New System.Windows.Forms.Button
        Me.MyBtnCancel = New CyviVan.MyCommand
        Me.btnPageSetUp = New System.Windows.Forms.Button
        CType(Me.MSChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnPreview
        '
        resources.ApplyResources(Me.btnPreview, "btnPreview")
        Me.btnPreview.Name = "btnPreview"
        '
        'PrintDocument1
        '
        '
        'PrintPreviewDialog1
        '
        resources.ApplyResources(Me.PrintPreviewDialog1, "PrintPreviewDialog1")
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "Graph1.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Graph2.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Graph3.bmp")
        Me.ImageList1.Images.SetKeyName(3, "Graph4.bmp")
        '
        'radType1
        '
        resources.ApplyResources(Me.radType1, "radType1")
        Me.radType1.Checked = True
        Me.radType1.ImageList = Me.ImageList1
        Me.radType1.Name = "radType1"
        Me.radType1.TabStop = True
        Me.radType1.UseVisualStyleBackColor = True
        '
        'radType3
        '
        resources.ApplyResources(Me.radType3, "radType3")
        Me.radType3.ImageList = Me.ImageList1
        Me.radType3.Name = "radType3"
        Me.radType3.UseVisualStyleBackColor = True
        '
        'radType2
        '
        resources.ApplyResources(Me.radType2, "radType2")
        Me.radType2.ImageList = Me.ImageList1
        Me.radType2.Name = "radType2"
        Me.radType2.UseVisualStyleBackColor = True
        '
        'radType4
        '
        resources.ApplyResources(Me.radType4, "radType4")
        Me.radType4.ImageList = Me.ImageList1
        Me.radType4.Name = "radType4"
        Me.radType4.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        '
        'MSChart
        '
        resources.ApplyResources(Me.MSChart, "MSChart")
        ChartArea1.Name = "ChartArea1"
        Me.MSChart.ChartAreas.Add(ChartArea1)
        Legend1.Name = "Legend1"
        Me.MSChart.Legends.Add(Legend1)
        Me.MSChart.Name = "MSChart"
        Series1.BorderWidth = 6
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Me.MSChart.Series.Add(Series1)
        '
        'btnPalette
        '
        resources.ApplyResources(Me.btnPalette, "btnPalette")
        Me.btnPalette.Name = "btnPalette"
        '
        'MyBtnCancel
        '
        resources.ApplyResources(Me.MyBtnCancel, "MyBtnCancel")
        Me.MyBtnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.MyBtnCancel.Grafik = "CL"
        Me.MyBtnCancel.MyText = Nothing
        Me.MyBtnCancel.Name = "MyBtnCancel"
        '
        'btnPageSetUp
        '
        resources.ApplyResources(Me.btnPageSetUp, "btnPageSetUp")
        Me.btnPageSetUp.Name = "btnPageSetUp"
        '
        'frm_Grafik
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnPageSetUp)
        Me.Controls.Add(Me.btnPalette)
        Me.Controls.Add(Me.MSChart)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.radType4)
        Me.Controls.Add(Me.radType2)
        Me.Controls.Add(Me.radType3)
        Me.Controls.Add(Me.radType1)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.MyBtnCancel)
        Me.KeyPreview = True
        Me.Name = "frm_Grafik"
        Me.TopMost = True
        CType(Me.MSChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents MyBtnCancel As CyviVan.MyCommand
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents radType1 As System.Windows.Forms.RadioButton
    Friend WithEvents radType3 As System.Windows.Forms.RadioButton
    Friend WithEvents radType2 As System.Windows.Forms.RadioButton
    Friend WithEvents radType4 As System.Windows.Forms.RadioButton
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MSChart As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents btnPalette As System.Windows.Forms.Button
    Friend WithEvents btnPageSetUp As System.Windows.Forms.Button
End Class
