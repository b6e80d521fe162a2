<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKB_MT940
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKB_MT940))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgridMT940 = New System.Windows.Forms.DataGridView()
        Me.Bankleitzahl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kontonummer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Konto = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Datum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Betrag = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GVC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Verwendungszweck = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnDatRead = New System.Windows.Forms.Button()
        Me.btnBuchen = New System.Windows.Forms.Button()
        Me.myCancel = New CyviVan.MyCommand()
        CType(Me.dgridMT940, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgridMT940
        '
        Me.dgridMT940.AllowUserToAddRows = False
        Me.dgridMT940.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgridMT940, "dgridMT940")
        Me.dgridMT940.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgridMT940.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Bankleitzahl, Me.Kontonummer, Me.Konto, Me.Datum, Me.Betrag, Me.GVC, Me.Verwendungszweck})
        Me.dgridMT940.MultiSelect = False
        Me.dgridMT940.Name = "dgridMT940"
        Me.dgridMT940.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'Bankleitzahl
        '
        resources.ApplyResources(Me.Bankleitzahl, "Bankleitzahl")
        Me.Bankleitzahl.Name = "Bankleitzahl"
        '
        'Kontonummer
        '
        resources.ApplyResources(Me.Kontonummer, "Kontonummer")
        Me.Kontonummer.Name = "Kontonummer"
        '
        'Konto
        '
        Me.Konto.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Konto.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.Konto, "Konto")
        Me.Konto.Name = "Konto"
        '
        'Datum
        '
        Me.Datum.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.Format = "d"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.Datum.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.Datum, "Datum")
        Me.Datum.Name = "Datum"
        '
        'Betrag
        '
        Me.Betrag.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Betrag.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.Betrag, "Betrag")
        Me.Betrag.Name = "Betrag"
        '
        'GVC
        '
        Me.GVC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Format = "N0"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.GVC.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.GVC, "GVC")
        Me.GVC.Name = "GVC"
        '
        'Verwendungszweck
        '
        Me.Verwendungszweck.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Verwendungszweck.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.Verwendungszweck, "Verwendungszweck")
        Me.Verwendungszweck.Name = "Verwendungszweck"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnDatRead
        '
        resources.ApplyResources(Me.btnDatRead, "btnDatRead")
        Me.btnDatRead.Name = "btnDatRead"
        Me.btnDatRead.UseVisualStyleBackColor = True
        '
        'btnBuchen
        '
        resources.ApplyResources(Me.btnBuchen, "btnBuchen")
        Me.btnBuchen.Name = "btnBuchen"
        Me.btnBuchen.UseVisualStyleBackColor = True
        '
        'myCancel
        '
        resources.ApplyResources(Me.myCancel, "myCancel")
        Me.myCancel.Grafik = "CL"
        Me.myCancel.MyText = Nothing
        Me.myCancel.Name = "myCancel"
        '
        'frmKB_MT940
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnBuchen)
        Me.Controls.Add(Me.myCancel)
        Me.Controls.Add(Me.btnDatRead)
        Me.Controls.Add(Me.dgridMT940)
        Me.Name = "frmKB_MT940"
        Me.TopMost = True
        CType(Me.dgridMT940, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgridMT940 As System.Windows.Forms.DataGridView
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnDatRead As System.Windows.Forms.Button
    Friend WithEvents myCancel As CyviVan.MyCommand
    Friend WithEvents btnBuchen As System.Windows.Forms.Button
    Friend WithEvents Bankleitzahl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kontonummer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Konto As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Datum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Betrag As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GVC As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Verwendungszweck As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
