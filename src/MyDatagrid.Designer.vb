<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MyDatagrid
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MyDatagrid))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.laRows = New System.Windows.Forms.Label()
        Me.btnDeleteRecords = New System.Windows.Forms.Button()
        Me.btnNewNote = New System.Windows.Forms.Button()
        Me.btnLast = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnFirst = New System.Windows.Forms.Button()
        Me.chRowHeight = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PanelExcel = New System.Windows.Forms.Panel()
        Me.checkCSV = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.btnMitglFields = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnCancel = New CyviVan.MyCommand()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.PanelExcel.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGrid
        '
        Me.DataGrid.AllowUserToAddRows = False
        Me.DataGrid.AllowUserToDeleteRows = False
        Me.DataGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.DataGrid, "DataGrid")
        Me.DataGrid.Name = "DataGrid"
        Me.DataGrid.ReadOnly = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGrid.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        '
        'laRows
        '
        resources.ApplyResources(Me.laRows, "laRows")
        Me.laRows.Name = "laRows"
        '
        'btnDeleteRecords
        '
        resources.ApplyResources(Me.btnDeleteRecords, "btnDeleteRecords")
        Me.btnDeleteRecords.Name = "btnDeleteRecords"
        Me.btnDeleteRecords.UseVisualStyleBackColor = True
        '
        'btnNewNote
        '
        resources.ApplyResources(Me.btnNewNote, "btnNewNote")
        Me.btnNewNote.Name = "btnNewNote"
        Me.btnNewNote.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        resources.ApplyResources(Me.btnLast, "btnLast")
        Me.btnLast.ImageList = Me.ImageList1
        Me.btnLast.Name = "btnLast"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "niedriger.bmp")
        Me.ImageList1.Images.SetKeyName(1, "höher.bmp")
        Me.ImageList1.Images.SetKeyName(2, "ZErste.bmp")
        Me.ImageList1.Images.SetKeyName(3, "ZLetzte.bmp")
        '
        'btnFirst
        '
        resources.ApplyResources(Me.btnFirst, "btnFirst")
        Me.btnFirst.ImageList = Me.ImageList1
        Me.btnFirst.Name = "btnFirst"
        '
        'chRowHeight
        '
        resources.ApplyResources(Me.chRowHeight, "chRowHeight")
        Me.chRowHeight.ImageList = Me.ImageList1
        Me.chRowHeight.Name = "chRowHeight"
        Me.chRowHeight.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PanelExcel)
        Me.Panel1.Controls.Add(Me.btnMitglFields)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnNewNote)
        Me.Panel1.Controls.Add(Me.laRows)
        Me.Panel1.Controls.Add(Me.chRowHeight)
        Me.Panel1.Controls.Add(Me.btnDeleteRecords)
        Me.Panel1.Controls.Add(Me.btnFirst)
        Me.Panel1.Controls.Add(Me.btnLast)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'PanelExcel
        '
        resources.ApplyResources(Me.PanelExcel, "PanelExcel")
        Me.PanelExcel.Controls.Add(Me.checkCSV)
        Me.PanelExcel.Controls.Add(Me.Label10)
        Me.PanelExcel.Controls.Add(Me.btnExcel)
        Me.PanelExcel.Name = "PanelExcel"
        '
        'checkCSV
        '
        resources.ApplyResources(Me.checkCSV, "checkCSV")
        Me.checkCSV.Name = "checkCSV"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'btnExcel
        '
        resources.ApplyResources(Me.btnExcel, "btnExcel")
        Me.btnExcel.Image = My.Resources.Resources.Excel32x32
        Me.btnExcel.Name = "btnExcel"
        '
        'btnMitglFields
        '
        resources.ApplyResources(Me.btnMitglFields, "btnMitglFields")
        Me.btnMitglFields.Name = "btnMitglFields"
        Me.btnMitglFields.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Controls.Add(Me.DataGrid)
        Me.Panel2.Name = "Panel2"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Grafik = "CL"
        Me.btnCancel.MyText = Nothing
        Me.btnCancel.Name = "btnCancel"
        '
        'MyDatagrid
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "MyDatagrid"
        resources.ApplyResources(Me, "$this")
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelExcel.ResumeLayout(False)
        Me.PanelExcel.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents laRows As System.Windows.Forms.Label
    Friend WithEvents btnDeleteRecords As System.Windows.Forms.Button
    Friend WithEvents btnNewNote As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents chRowHeight As System.Windows.Forms.CheckBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As MyCommand
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnMitglFields As System.Windows.Forms.Button
    Friend WithEvents checkCSV As System.Windows.Forms.CheckBox
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents PanelExcel As System.Windows.Forms.Panel

End Class
