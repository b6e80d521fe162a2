<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmST_Keyfields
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmST_Keyfields))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgridKeyfields = New System.Windows.Forms.DataGridView()
        Me.Feldname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Datentyp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Länge = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Bedeutung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.labEingabe = New System.Windows.Forms.Label()
        Me.mytexEingabe = New CyviVan.MyTextbox()
        Me.myOK = New CyviVan.MyCommand()
        Me.myCL = New CyviVan.MyCommand()
        CType(Me.dgridKeyfields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgridKeyfields
        '
        Me.dgridKeyfields.AllowUserToAddRows = False
        Me.dgridKeyfields.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgridKeyfields, "dgridKeyfields")
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgridKeyfields.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgridKeyfields.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgridKeyfields.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Feldname, Me.Datentyp, Me.Länge, Me.Bedeutung})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgridKeyfields.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgridKeyfields.Name = "dgridKeyfields"
        Me.dgridKeyfields.ReadOnly = True
        Me.dgridKeyfields.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'Feldname
        '
        Me.Feldname.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.Feldname, "Feldname")
        Me.Feldname.Name = "Feldname"
        Me.Feldname.ReadOnly = True
        '
        'Datentyp
        '
        Me.Datentyp.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.Datentyp, "Datentyp")
        Me.Datentyp.Name = "Datentyp"
        Me.Datentyp.ReadOnly = True
        '
        'Länge
        '
        Me.Länge.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.Länge, "Länge")
        Me.Länge.Name = "Länge"
        Me.Länge.ReadOnly = True
        '
        'Bedeutung
        '
        Me.Bedeutung.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Bedeutung, "Bedeutung")
        Me.Bedeutung.Name = "Bedeutung"
        Me.Bedeutung.ReadOnly = True
        '
        'labEingabe
        '
        resources.ApplyResources(Me.labEingabe, "labEingabe")
        Me.labEingabe.Name = "labEingabe"
        '
        'mytexEingabe
        '
        resources.ApplyResources(Me.mytexEingabe, "mytexEingabe")
        Me.mytexEingabe.MyFormat = Nothing
        Me.mytexEingabe.MyMaxLength = 32767
        Me.mytexEingabe.MyReadOnly = False
        Me.mytexEingabe.MyText = ""
        Me.mytexEingabe.Name = "mytexEingabe"
        '
        'myOK
        '
        resources.ApplyResources(Me.myOK, "myOK")
        Me.myOK.Grafik = "OK"
        Me.myOK.MyText = Nothing
        Me.myOK.Name = "myOK"
        '
        'myCL
        '
        resources.ApplyResources(Me.myCL, "myCL")
        Me.myCL.Grafik = "CL"
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        '
        'frmST_Keyfields
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.mytexEingabe)
        Me.Controls.Add(Me.labEingabe)
        Me.Controls.Add(Me.myOK)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.dgridKeyfields)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmST_Keyfields"
        CType(Me.dgridKeyfields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgridKeyfields As DataGridView
    Friend WithEvents myOK As MyCommand
    Friend WithEvents myCL As MyCommand
    Friend WithEvents labEingabe As Label
    Friend WithEvents mytexEingabe As MyTextbox
    Friend WithEvents Feldname As DataGridViewTextBoxColumn
    Friend WithEvents Datentyp As DataGridViewTextBoxColumn
    Friend WithEvents Länge As DataGridViewTextBoxColumn
    Friend WithEvents Bedeutung As DataGridViewTextBoxColumn
End Class
