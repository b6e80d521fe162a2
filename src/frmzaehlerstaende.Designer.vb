<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmZähler_Stände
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmZähler_Stände))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.gridZähler = New System.Windows.Forms.DataGridView()
        Me.PreisEinheit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Vorname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Zählertyp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gridStände = New System.Windows.Forms.DataGridView()
        Me.IDN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ZID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ZArt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nummer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.abgerechnet = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DatePicker = New System.Windows.Forms.DateTimePicker()
        Me.btnNewRow = New System.Windows.Forms.Button()
        Me.labZähler = New System.Windows.Forms.Label()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.mybtnCancel = New CyviVan.MyCommand()
        Me.mybtnOK = New CyviVan.MyCommand()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        CType(Me.gridZähler, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridStände, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label5.Name = "Label5"
        '
        'gridZähler
        '
        Me.gridZähler.AllowUserToAddRows = False
        Me.gridZähler.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.gridZähler, "gridZähler")
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridZähler.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.gridZähler.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridZähler.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PreisEinheit, Me.Vorname, Me.Zählertyp, Me.ID, Me.OID})
        Me.gridZähler.MultiSelect = False
        Me.gridZähler.Name = "gridZähler"
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.gridZähler.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.gridZähler.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'PreisEinheit
        '
        Me.PreisEinheit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.PreisEinheit.DataPropertyName = "Nachname"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.NullValue = Nothing
        Me.PreisEinheit.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.PreisEinheit, "PreisEinheit")
        Me.PreisEinheit.Name = "PreisEinheit"
        '
        'Vorname
        '
        Me.Vorname.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Vorname.DataPropertyName = "Vorname"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Vorname.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.Vorname, "Vorname")
        Me.Vorname.Name = "Vorname"
        '
        'Zählertyp
        '
        Me.Zählertyp.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Zählertyp.DataPropertyName = "Zählertyp"
        resources.ApplyResources(Me.Zählertyp, "Zählertyp")
        Me.Zählertyp.Name = "Zählertyp"
        '
        'ID
        '
        Me.ID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ID.DataPropertyName = "Zählername"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ID.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.ID, "ID")
        Me.ID.Name = "ID"
        '
        'OID
        '
        Me.OID.DataPropertyName = "ZID"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.OID.DefaultCellStyle = DataGridViewCellStyle6
        resources.ApplyResources(Me.OID, "OID")
        Me.OID.Name = "OID"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'gridStände
        '
        Me.gridStände.AllowUserToAddRows = False
        Me.gridStände.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.gridStände, "gridStände")
        Me.gridStände.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridStände.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IDN, Me.ZID, Me.ZArt, Me.Nummer, Me.abgerechnet})
        Me.gridStände.MultiSelect = False
        Me.gridStände.Name = "gridStände"
        Me.gridStände.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'IDN
        '
        Me.IDN.DataPropertyName = "ID"
        resources.ApplyResources(Me.IDN, "IDN")
        Me.IDN.Name = "IDN"
        '
        'ZID
        '
        Me.ZID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.ZID.DataPropertyName = "ZID"
        resources.ApplyResources(Me.ZID, "ZID")
        Me.ZID.Name = "ZID"
        '
        'ZArt
        '
        Me.ZArt.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.ZArt.DataPropertyName = "Ablesedatum"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.Format = "d"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.ZArt.DefaultCellStyle = DataGridViewCellStyle7
        resources.ApplyResources(Me.ZArt, "ZArt")
        Me.ZArt.Name = "ZArt"
        '
        'Nummer
        '
        Me.Nummer.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Nummer.DataPropertyName = "Zählerstand"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N1"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.Nummer.DefaultCellStyle = DataGridViewCellStyle8
        resources.ApplyResources(Me.Nummer, "Nummer")
        Me.Nummer.Name = "Nummer"
        '
        'abgerechnet
        '
        Me.abgerechnet.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.abgerechnet.DataPropertyName = "abgerechnet"
        resources.ApplyResources(Me.abgerechnet, "abgerechnet")
        Me.abgerechnet.Name = "abgerechnet"
        Me.abgerechnet.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.abgerechnet.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'DatePicker
        '
        resources.ApplyResources(Me.DatePicker, "DatePicker")
        Me.DatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DatePicker.Name = "DatePicker"
        '
        'btnNewRow
        '
        resources.ApplyResources(Me.btnNewRow, "btnNewRow")
        Me.btnNewRow.Name = "btnNewRow"
        Me.btnNewRow.UseVisualStyleBackColor = True
        '
        'labZähler
        '
        resources.ApplyResources(Me.labZähler, "labZähler")
        Me.labZähler.Name = "labZähler"
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'mybtnCancel
        '
        resources.ApplyResources(Me.mybtnCancel, "mybtnCancel")
        Me.mybtnCancel.Grafik = "CL"
        Me.mybtnCancel.MyText = Nothing
        Me.mybtnCancel.Name = "mybtnCancel"
        '
        'mybtnOK
        '
        resources.ApplyResources(Me.mybtnOK, "mybtnOK")
        Me.mybtnOK.Grafik = "OK"
        Me.mybtnOK.MyText = Nothing
        Me.mybtnOK.Name = "mybtnOK"
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.gridZähler)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnDelete)
        Me.SplitContainer1.Panel2.Controls.Add(Me.gridStände)
        Me.SplitContainer1.Panel2.Controls.Add(Me.labZähler)
        Me.SplitContainer1.Panel2.Controls.Add(Me.mybtnOK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnNewRow)
        Me.SplitContainer1.Panel2.Controls.Add(Me.mybtnCancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.DatePicker)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        '
        'frmZähler_Stände
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frmZähler_Stände"
        CType(Me.gridZähler, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridStände, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents gridZähler As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gridStände As System.Windows.Forms.DataGridView
    Friend WithEvents mybtnCancel As MyCommand
    Friend WithEvents mybtnOK As MyCommand
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnNewRow As System.Windows.Forms.Button
    Friend WithEvents labZähler As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents IDN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ZID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ZArt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nummer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents abgerechnet As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents PreisEinheit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Vorname As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Zählertyp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
End Class
