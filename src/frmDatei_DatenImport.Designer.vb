<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatei_DatenImport
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatei_DatenImport))
        Me.laHinweis = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.listAuswahl = New System.Windows.Forms.ListBox()
        Me.groupFormat = New System.Windows.Forms.GroupBox()
        Me.radAccess = New System.Windows.Forms.RadioButton()
        Me.radText = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.radDB = New System.Windows.Forms.RadioButton()
        Me.radKB = New System.Windows.Forms.RadioButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.dgridFields = New System.Windows.Forms.DataGridView()
        Me.Feld = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Typ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Länge = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnCancel = New CyviVan.MyCommand()
        Me.btnOK = New CyviVan.MyCommand()
        Me.btnShowTable = New System.Windows.Forms.Button()
        Me.groupFormat.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgridFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'laHinweis
        '
        resources.ApplyResources(Me.laHinweis, "laHinweis")
        Me.laHinweis.ForeColor = System.Drawing.Color.Blue
        Me.laHinweis.Name = "laHinweis"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'listAuswahl
        '
        resources.ApplyResources(Me.listAuswahl, "listAuswahl")
        Me.listAuswahl.Name = "listAuswahl"
        Me.listAuswahl.TabStop = False
        '
        'groupFormat
        '
        Me.groupFormat.Controls.Add(Me.radAccess)
        Me.groupFormat.Controls.Add(Me.radText)
        resources.ApplyResources(Me.groupFormat, "groupFormat")
        Me.groupFormat.Name = "groupFormat"
        Me.groupFormat.TabStop = False
        '
        'radAccess
        '
        resources.ApplyResources(Me.radAccess, "radAccess")
        Me.radAccess.Name = "radAccess"
        Me.radAccess.TabStop = True
        '
        'radText
        '
        resources.ApplyResources(Me.radText, "radText")
        Me.radText.Checked = True
        Me.radText.Name = "radText"
        Me.radText.TabStop = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radDB)
        Me.GroupBox1.Controls.Add(Me.radKB)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'radDB
        '
        resources.ApplyResources(Me.radDB, "radDB")
        Me.radDB.Checked = True
        Me.radDB.Name = "radDB"
        Me.radDB.TabStop = True
        '
        'radKB
        '
        resources.ApplyResources(Me.radKB, "radKB")
        Me.radKB.Name = "radKB"
        Me.radKB.TabStop = True
        '
        'dgridFields
        '
        Me.dgridFields.AllowUserToAddRows = False
        Me.dgridFields.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgridFields, "dgridFields")
        Me.dgridFields.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgridFields.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Feld, Me.FName, Me.Typ, Me.Länge})
        Me.dgridFields.Name = "dgridFields"
        Me.dgridFields.ReadOnly = True
        Me.dgridFields.RowTemplate.Height = 24
        '
        'Feld
        '
        resources.ApplyResources(Me.Feld, "Feld")
        Me.Feld.Name = "Feld"
        Me.Feld.ReadOnly = True
        '
        'FName
        '
        resources.ApplyResources(Me.FName, "FName")
        Me.FName.Name = "FName"
        Me.FName.ReadOnly = True
        '
        'Typ
        '
        resources.ApplyResources(Me.Typ, "Typ")
        Me.Typ.Name = "Typ"
        Me.Typ.ReadOnly = True
        '
        'Länge
        '
        resources.ApplyResources(Me.Länge, "Länge")
        Me.Länge.Name = "Länge"
        Me.Länge.ReadOnly = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Grafik = "CL"
        Me.btnCancel.MyText = Nothing
        Me.btnCancel.Name = "btnCancel"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Grafik = "OK"
        Me.btnOK.MyText = Nothing
        Me.btnOK.Name = "btnOK"
        '
        'btnShowTable
        '
        resources.ApplyResources(Me.btnShowTable, "btnShowTable")
        Me.btnShowTable.Name = "btnShowTable"
        Me.btnShowTable.UseVisualStyleBackColor = True
        '
        'frmDatei_DatenImport
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnShowTable)
        Me.Controls.Add(Me.dgridFields)
        Me.Controls.Add(Me.laHinweis)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.listAuswahl)
        Me.Controls.Add(Me.groupFormat)
        Me.Controls.Add(Me.GroupBox1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmDatei_DatenImport"
        Me.groupFormat.ResumeLayout(False)
        Me.groupFormat.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgridFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Friend WithEvents laHinweis As Label
	Friend WithEvents btnCancel As MyCommand
	Friend WithEvents btnOK As MyCommand
	Friend WithEvents Label2 As Label
	Friend WithEvents Label1 As Label
	Friend WithEvents listAuswahl As ListBox
	Friend WithEvents groupFormat As GroupBox
	Friend WithEvents radAccess As RadioButton
	Friend WithEvents radText As RadioButton
	Friend WithEvents GroupBox1 As GroupBox
	Friend WithEvents radDB As RadioButton
	Friend WithEvents radKB As RadioButton
	Friend WithEvents OpenFileDialog1 As OpenFileDialog
	Friend WithEvents dgridFields As DataGridView
	Friend WithEvents Feld As DataGridViewTextBoxColumn
	Friend WithEvents FName As DataGridViewTextBoxColumn
	Friend WithEvents Typ As DataGridViewTextBoxColumn
	Friend WithEvents Länge As DataGridViewTextBoxColumn
	Friend WithEvents btnShowTable As Button
#End Region 
End Class
