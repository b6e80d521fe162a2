<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmZähler_Abrechnung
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmZähler_Abrechnung))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DGridDatum = New System.Windows.Forms.DataGridView()
        Me.ZID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Ablesedatum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ZählertypN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.offen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.abgerechnet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Summe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ProgBar = New System.Windows.Forms.ProgressBar()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnSTART = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.gridZähler = New System.Windows.Forms.DataGridView()
        Me.MNr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PreisEinheit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Vorname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Zählertyp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Bez = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.mybtnCancel = New CyviVan.MyCommand()
        CType(Me.DGridDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridZähler, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label1.Name = "Label1"
        '
        'DGridDatum
        '
        Me.DGridDatum.AllowUserToAddRows = False
        Me.DGridDatum.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.DGridDatum, "DGridDatum")
        Me.DGridDatum.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.DGridDatum.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ZID, Me.Ablesedatum, Me.ZählertypN, Me.offen, Me.abgerechnet, Me.Summe})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGridDatum.DefaultCellStyle = DataGridViewCellStyle4
        Me.DGridDatum.MultiSelect = False
        Me.DGridDatum.Name = "DGridDatum"
        Me.DGridDatum.ReadOnly = True
        Me.DGridDatum.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'ZID
        '
        resources.ApplyResources(Me.ZID, "ZID")
        Me.ZID.Name = "ZID"
        Me.ZID.ReadOnly = True
        '
        'Ablesedatum
        '
        Me.Ablesedatum.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle5.Format = "d"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.Ablesedatum.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.Ablesedatum, "Ablesedatum")
        Me.Ablesedatum.Name = "Ablesedatum"
        Me.Ablesedatum.ReadOnly = True
        '
        'ZählertypN
        '
        Me.ZählertypN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        resources.ApplyResources(Me.ZählertypN, "ZählertypN")
        Me.ZählertypN.Name = "ZählertypN"
        Me.ZählertypN.ReadOnly = True
        '
        'offen
        '
        Me.offen.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        resources.ApplyResources(Me.offen, "offen")
        Me.offen.Name = "offen"
        Me.offen.ReadOnly = True
        '
        'abgerechnet
        '
        Me.abgerechnet.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        resources.ApplyResources(Me.abgerechnet, "abgerechnet")
        Me.abgerechnet.Name = "abgerechnet"
        Me.abgerechnet.ReadOnly = True
        '
        'Summe
        '
        Me.Summe.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        resources.ApplyResources(Me.Summe, "Summe")
        Me.Summe.Name = "Summe"
        Me.Summe.ReadOnly = True
        '
        'ProgBar
        '
        resources.ApplyResources(Me.ProgBar, "ProgBar")
        Me.ProgBar.Name = "ProgBar"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'btnSTART
        '
        resources.ApplyResources(Me.btnSTART, "btnSTART")
        Me.btnSTART.Name = "btnSTART"
        Me.btnSTART.UseVisualStyleBackColor = True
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
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridZähler.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.gridZähler.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridZähler.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.MNr, Me.PreisEinheit, Me.Vorname, Me.Zählertyp, Me.Bez, Me.OID})
        Me.gridZähler.Name = "gridZähler"
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.ControlLight
        Me.gridZähler.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.gridZähler.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'MNr
        '
        Me.MNr.DataPropertyName = "MNr"
        resources.ApplyResources(Me.MNr, "MNr")
        Me.MNr.Name = "MNr"
        '
        'PreisEinheit
        '
        Me.PreisEinheit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.PreisEinheit.DataPropertyName = "Nachname"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.NullValue = Nothing
        Me.PreisEinheit.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.PreisEinheit, "PreisEinheit")
        Me.PreisEinheit.Name = "PreisEinheit"
        '
        'Vorname
        '
        Me.Vorname.DataPropertyName = "Vorname"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Vorname.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.Vorname, "Vorname")
        Me.Vorname.Name = "Vorname"
        '
        'Zählertyp
        '
        Me.Zählertyp.DataPropertyName = "Zählertyp"
        resources.ApplyResources(Me.Zählertyp, "Zählertyp")
        Me.Zählertyp.Name = "Zählertyp"
        '
        'Bez
        '
        Me.Bez.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Bez.DataPropertyName = "Zählername"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Bez.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.Bez, "Bez")
        Me.Bez.Name = "Bez"
        '
        'OID
        '
        Me.OID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.OID.DataPropertyName = "ZID"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.OID.DefaultCellStyle = DataGridViewCellStyle6
        resources.ApplyResources(Me.OID, "OID")
        Me.OID.Name = "OID"
        '
        'btnRefresh
        '
        resources.ApplyResources(Me.btnRefresh, "btnRefresh")
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.gridZähler)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnRefresh)
        Me.SplitContainer1.Panel2.Controls.Add(Me.mybtnCancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnSTART)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.DGridDatum)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ProgBar)
        '
        'mybtnCancel
        '
        resources.ApplyResources(Me.mybtnCancel, "mybtnCancel")
        Me.mybtnCancel.Grafik = "CL"
        Me.mybtnCancel.MyText = Nothing
        Me.mybtnCancel.Name = "mybtnCancel"
        '
        'frmZähler_Abrechnung
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frmZähler_Abrechnung"
        CType(Me.DGridDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridZähler, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label2 As Label
    Friend WithEvents mybtnCancel As MyCommand
    Friend WithEvents Label1 As Label
    Friend WithEvents DGridDatum As DataGridView
    Friend WithEvents ProgBar As ProgressBar
    Friend WithEvents Label4 As Label
    Friend WithEvents btnSTART As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents gridZähler As DataGridView
    Friend WithEvents MNr As DataGridViewTextBoxColumn
    Friend WithEvents PreisEinheit As DataGridViewTextBoxColumn
    Friend WithEvents Vorname As DataGridViewTextBoxColumn
    Friend WithEvents Zählertyp As DataGridViewTextBoxColumn
    Friend WithEvents Bez As DataGridViewTextBoxColumn
    Friend WithEvents OID As DataGridViewTextBoxColumn
    Friend WithEvents ZID As DataGridViewTextBoxColumn
    Friend WithEvents Ablesedatum As DataGridViewTextBoxColumn
    Friend WithEvents ZählertypN As DataGridViewTextBoxColumn
    Friend WithEvents offen As DataGridViewTextBoxColumn
    Friend WithEvents abgerechnet As DataGridViewTextBoxColumn
    Friend WithEvents Summe As DataGridViewTextBoxColumn
    Friend WithEvents btnRefresh As Button
    Friend WithEvents SplitContainer1 As SplitContainer
End Class
