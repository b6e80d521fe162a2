Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmZähler_Tarife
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmZähler_Tarife))
        Dim DataGridViewCellStyle81 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle82 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle83 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle84 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle85 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgridZählertypen = New System.Windows.Forms.DataGridView()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Zählertyp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PreisEinheit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Festbetrag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Steuer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnNewRow = New System.Windows.Forms.Button()
        Me.mybtnOK = New CyviVan.MyCommand()
        CType(Me.dgridZählertypen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgridZählertypen
        '
        Me.dgridZählertypen.AllowUserToAddRows = False
        resources.ApplyResources(Me.dgridZählertypen, "dgridZählertypen")
        Me.dgridZählertypen.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        DataGridViewCellStyle81.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle81.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle81.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        DataGridViewCellStyle81.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle81.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle81.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle81.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgridZählertypen.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle81
        Me.dgridZählertypen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgridZählertypen.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.Zählertyp, Me.PreisEinheit, Me.Festbetrag, Me.Steuer})
        Me.dgridZählertypen.MultiSelect = False
        Me.dgridZählertypen.Name = "dgridZählertypen"
        Me.dgridZählertypen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgridZählertypen.ShowCellErrors = False
        '
        'ID
        '
        Me.ID.DataPropertyName = "ID"
        DataGridViewCellStyle82.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ID.DefaultCellStyle = DataGridViewCellStyle82
        resources.ApplyResources(Me.ID, "ID")
        Me.ID.Name = "ID"
        '
        'Zählertyp
        '
        Me.Zählertyp.DataPropertyName = "Typ"
        resources.ApplyResources(Me.Zählertyp, "Zählertyp")
        Me.Zählertyp.Name = "Zählertyp"
        '
        'PreisEinheit
        '
        Me.PreisEinheit.DataPropertyName = "PreisProEinheit"
        DataGridViewCellStyle83.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle83.Format = "C3"
        DataGridViewCellStyle83.NullValue = Nothing
        DataGridViewCellStyle83.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PreisEinheit.DefaultCellStyle = DataGridViewCellStyle83
        resources.ApplyResources(Me.PreisEinheit, "PreisEinheit")
        Me.PreisEinheit.Name = "PreisEinheit"
        '
        'Festbetrag
        '
        Me.Festbetrag.DataPropertyName = "PreisProTag"
        DataGridViewCellStyle84.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle84.Format = "C3"
        DataGridViewCellStyle84.NullValue = Nothing
        DataGridViewCellStyle84.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Festbetrag.DefaultCellStyle = DataGridViewCellStyle84
        resources.ApplyResources(Me.Festbetrag, "Festbetrag")
        Me.Festbetrag.Name = "Festbetrag"
        '
        'Steuer
        '
        Me.Steuer.DataPropertyName = "Steuer"
        DataGridViewCellStyle85.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Steuer.DefaultCellStyle = DataGridViewCellStyle85
        resources.ApplyResources(Me.Steuer, "Steuer")
        Me.Steuer.Name = "Steuer"
        '
        'btnNewRow
        '
        resources.ApplyResources(Me.btnNewRow, "btnNewRow")
        Me.btnNewRow.Name = "btnNewRow"
        Me.btnNewRow.UseVisualStyleBackColor = True
        '
        'mybtnOK
        '
        resources.ApplyResources(Me.mybtnOK, "mybtnOK")
        Me.mybtnOK.Grafik = "OK"
        Me.mybtnOK.MyText = Nothing
        Me.mybtnOK.Name = "mybtnOK"
        '
        'frmZähler_Tarife
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnNewRow)
        Me.Controls.Add(Me.dgridZählertypen)
        Me.Controls.Add(Me.mybtnOK)
        Me.MaximizeBox = False
        Me.Name = "frmZähler_Tarife"
        CType(Me.dgridZählertypen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgridZählertypen As System.Windows.Forms.DataGridView
    Friend WithEvents mybtnOK As CyviVan.MyCommand
    Friend WithEvents btnNewRow As System.Windows.Forms.Button
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Zählertyp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PreisEinheit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Festbetrag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Steuer As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
