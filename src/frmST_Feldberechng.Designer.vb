<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmST_Feldberechng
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmST_Feldberechng))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnRunFunktion = New System.Windows.Forms.Button()
        Me.btnRemoveX = New System.Windows.Forms.Button()
        Me.btnAddX = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRunAll = New System.Windows.Forms.Button()
        Me.btnTestFunktion = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.checkTrace = New System.Windows.Forms.CheckBox()
        Me.checkQuery = New System.Windows.Forms.CheckBox()
        Me.btnEingabe = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnUp = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgridFktn = New System.Windows.Forms.DataGridView()
        Me.Immer = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Funktion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgridWert = New System.Windows.Forms.DataGridView()
        Me.Bez = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Inh = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnSaveX = New System.Windows.Forms.Button()
        Me.myCL = New CyviVan.MyCommand()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgridFktn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgridWert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnRunFunktion
        '
        resources.ApplyResources(Me.btnRunFunktion, "btnRunFunktion")
        Me.btnRunFunktion.Name = "btnRunFunktion"
        '
        'btnRemoveX
        '
        resources.ApplyResources(Me.btnRemoveX, "btnRemoveX")
        Me.btnRemoveX.Name = "btnRemoveX"
        '
        'btnAddX
        '
        resources.ApplyResources(Me.btnAddX, "btnAddX")
        Me.btnAddX.Name = "btnAddX"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        '
        'btnRunAll
        '
        resources.ApplyResources(Me.btnRunAll, "btnRunAll")
        Me.btnRunAll.Name = "btnRunAll"
        '
        'btnTestFunktion
        '
        resources.ApplyResources(Me.btnTestFunktion, "btnTestFunktion")
        Me.btnTestFunktion.Name = "btnTestFunktion"
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Me.btnRemove.Name = "btnRemove"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.checkTrace)
        Me.TabPage1.Controls.Add(Me.checkQuery)
        Me.TabPage1.Controls.Add(Me.btnEingabe)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.dgridFktn)
        Me.TabPage1.Controls.Add(Me.btnRunAll)
        Me.TabPage1.Controls.Add(Me.btnTestFunktion)
        Me.TabPage1.Controls.Add(Me.btnSave)
        Me.TabPage1.Controls.Add(Me.btnRemove)
        Me.TabPage1.Controls.Add(Me.btnAdd)
        Me.TabPage1.Controls.Add(Me.btnRunFunktion)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        '
        'checkTrace
        '
        resources.ApplyResources(Me.checkTrace, "checkTrace")
        Me.checkTrace.Name = "checkTrace"
        Me.checkTrace.UseVisualStyleBackColor = True
        '
        'checkQuery
        '
        resources.ApplyResources(Me.checkQuery, "checkQuery")
        Me.checkQuery.Name = "checkQuery"
        Me.checkQuery.UseVisualStyleBackColor = True
        '
        'btnEingabe
        '
        resources.ApplyResources(Me.btnEingabe, "btnEingabe")
        Me.btnEingabe.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnEingabe.Name = "btnEingabe"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.btnDown)
        Me.GroupBox1.Controls.Add(Me.btnUp)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'btnDown
        '
        resources.ApplyResources(Me.btnDown, "btnDown")
        Me.btnDown.ImageList = Me.ImageList1
        Me.btnDown.Name = "btnDown"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "ArrowUp.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ArrowDown.bmp")
        Me.ImageList1.Images.SetKeyName(2, "niedriger.bmp")
        Me.ImageList1.Images.SetKeyName(3, "höher.bmp")
        '
        'btnUp
        '
        resources.ApplyResources(Me.btnUp, "btnUp")
        Me.btnUp.ImageList = Me.ImageList1
        Me.btnUp.Name = "btnUp"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'dgridFktn
        '
        Me.dgridFktn.AllowUserToAddRows = False
        Me.dgridFktn.AllowUserToDeleteRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Lavender
        Me.dgridFktn.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.dgridFktn, "dgridFktn")
        Me.dgridFktn.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgridFktn.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgridFktn.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Immer, Me.Funktion})
        Me.dgridFktn.Name = "dgridFktn"
        Me.dgridFktn.RowTemplate.Height = 24
        Me.dgridFktn.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'Immer
        '
        Me.Immer.FillWeight = 20.30457!
        resources.ApplyResources(Me.Immer, "Immer")
        Me.Immer.Name = "Immer"
        Me.Immer.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Immer.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Funktion
        '
        Me.Funktion.FillWeight = 179.6954!
        resources.ApplyResources(Me.Funktion, "Funktion")
        Me.Funktion.Name = "Funktion"
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dgridWert)
        Me.TabPage2.Controls.Add(Me.btnSaveX)
        Me.TabPage2.Controls.Add(Me.btnRemoveX)
        Me.TabPage2.Controls.Add(Me.btnAddX)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        '
        'dgridWert
        '
        Me.dgridWert.AllowUserToAddRows = False
        Me.dgridWert.AllowUserToDeleteRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Lavender
        Me.dgridWert.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.dgridWert, "dgridWert")
        Me.dgridWert.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 11.25!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgridWert.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgridWert.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgridWert.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Bez, Me.Inh})
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Arial", 11.25!)
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgridWert.DefaultCellStyle = DataGridViewCellStyle7
        Me.dgridWert.Name = "dgridWert"
        Me.dgridWert.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'Bez
        '
        resources.ApplyResources(Me.Bez, "Bez")
        Me.Bez.Name = "Bez"
        '
        'Inh
        '
        resources.ApplyResources(Me.Inh, "Inh")
        Me.Inh.Name = "Inh"
        '
        'btnSaveX
        '
        resources.ApplyResources(Me.btnSaveX, "btnSaveX")
        Me.btnSaveX.Name = "btnSaveX"
        '
        'myCL
        '
        resources.ApplyResources(Me.myCL, "myCL")
        Me.myCL.Grafik = "CL"
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        '
        'frmST_Feldberechng
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.TabControl1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmST_Feldberechng"
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgridFktn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.dgridWert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnRunFunktion As System.Windows.Forms.Button
    Friend WithEvents btnRemoveX As System.Windows.Forms.Button
    Friend WithEvents btnAddX As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRunAll As System.Windows.Forms.Button
    Friend WithEvents btnTestFunktion As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents myCL As CyviVan.MyCommand
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnSaveX As System.Windows.Forms.Button
    Friend WithEvents dgridFktn As System.Windows.Forms.DataGridView
    Friend WithEvents dgridWert As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnEingabe As System.Windows.Forms.Button
    Friend WithEvents Immer As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Funktion As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents checkQuery As System.Windows.Forms.CheckBox
    Friend WithEvents Bez As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Inh As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents checkTrace As System.Windows.Forms.CheckBox
End Class
