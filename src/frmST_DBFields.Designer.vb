<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmST_DBFields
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmST_DBFields))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgridFields = New System.Windows.Forms.DataGridView()
        Me.Index = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Feldname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Typ = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Länge = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Auswahlfeld = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.groupEdit = New System.Windows.Forms.GroupBox()
        Me.btnKeyfield = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnInsert = New System.Windows.Forms.Button()
        Me.groupAuswahl = New System.Windows.Forms.GroupBox()
        Me.btnDelAll = New System.Windows.Forms.Button()
        Me.btnAuswahlLöschen = New System.Windows.Forms.Button()
        Me.btnAuswahlEinfügen = New System.Windows.Forms.Button()
        Me.texAuswahl = New System.Windows.Forms.TextBox()
        Me.lisAuswahl = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnUp = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chRowHeight = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.myCancel = New CyviVan.MyCommand()
        Me.myOK = New CyviVan.MyCommand()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radGruppen = New System.Windows.Forms.RadioButton()
        Me.radNotizen = New System.Windows.Forms.RadioButton()
        Me.radMitglieder = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        CType(Me.dgridFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupEdit.SuspendLayout()
        Me.groupAuswahl.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgridFields
        '
        Me.dgridFields.AllowUserToAddRows = False
        Me.dgridFields.AllowUserToDeleteRows = False
        Me.dgridFields.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgridFields.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Index, Me.Feldname, Me.Typ, Me.Länge, Me.Auswahlfeld})
        resources.ApplyResources(Me.dgridFields, "dgridFields")
        Me.dgridFields.Name = "dgridFields"
        Me.dgridFields.ShowCellToolTips = False
        '
        'Index
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        Me.Index.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.Index, "Index")
        Me.Index.MaxInputLength = 2
        Me.Index.Name = "Index"
        Me.Index.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Feldname
        '
        resources.ApplyResources(Me.Feldname, "Feldname")
        Me.Feldname.MaxInputLength = 30
        Me.Feldname.Name = "Feldname"
        Me.Feldname.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Typ
        '
        Me.Typ.DisplayStyleForCurrentCellOnly = True
        resources.ApplyResources(Me.Typ, "Typ")
        Me.Typ.Name = "Typ"
        Me.Typ.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Länge
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Länge.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.Länge, "Länge")
        Me.Länge.MaxInputLength = 3
        Me.Länge.Name = "Länge"
        Me.Länge.ReadOnly = True
        Me.Länge.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Länge.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Auswahlfeld
        '
        Me.Auswahlfeld.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        resources.ApplyResources(Me.Auswahlfeld, "Auswahlfeld")
        Me.Auswahlfeld.Name = "Auswahlfeld"
        Me.Auswahlfeld.ReadOnly = True
        '
        'groupEdit
        '
        resources.ApplyResources(Me.groupEdit, "groupEdit")
        Me.groupEdit.Controls.Add(Me.btnKeyfield)
        Me.groupEdit.Controls.Add(Me.btnDelete)
        Me.groupEdit.Controls.Add(Me.btnInsert)
        Me.groupEdit.Name = "groupEdit"
        Me.groupEdit.TabStop = False
        '
        'btnKeyfield
        '
        resources.ApplyResources(Me.btnKeyfield, "btnKeyfield")
        Me.btnKeyfield.BackColor = System.Drawing.Color.LightSkyBlue
        Me.btnKeyfield.Name = "btnKeyfield"
        Me.btnKeyfield.UseVisualStyleBackColor = False
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        '
        'btnInsert
        '
        resources.ApplyResources(Me.btnInsert, "btnInsert")
        Me.btnInsert.Name = "btnInsert"
        '
        'groupAuswahl
        '
        resources.ApplyResources(Me.groupAuswahl, "groupAuswahl")
        Me.groupAuswahl.Controls.Add(Me.btnDelAll)
        Me.groupAuswahl.Controls.Add(Me.btnAuswahlLöschen)
        Me.groupAuswahl.Controls.Add(Me.btnAuswahlEinfügen)
        Me.groupAuswahl.Controls.Add(Me.texAuswahl)
        Me.groupAuswahl.Controls.Add(Me.lisAuswahl)
        Me.groupAuswahl.Name = "groupAuswahl"
        Me.groupAuswahl.TabStop = False
        '
        'btnDelAll
        '
        resources.ApplyResources(Me.btnDelAll, "btnDelAll")
        Me.btnDelAll.Name = "btnDelAll"
        Me.btnDelAll.UseVisualStyleBackColor = True
        '
        'btnAuswahlLöschen
        '
        resources.ApplyResources(Me.btnAuswahlLöschen, "btnAuswahlLöschen")
        Me.btnAuswahlLöschen.Name = "btnAuswahlLöschen"
        Me.btnAuswahlLöschen.UseVisualStyleBackColor = True
        '
        'btnAuswahlEinfügen
        '
        resources.ApplyResources(Me.btnAuswahlEinfügen, "btnAuswahlEinfügen")
        Me.btnAuswahlEinfügen.Name = "btnAuswahlEinfügen"
        Me.btnAuswahlEinfügen.UseVisualStyleBackColor = True
        '
        'texAuswahl
        '
        resources.ApplyResources(Me.texAuswahl, "texAuswahl")
        Me.texAuswahl.Name = "texAuswahl"
        '
        'lisAuswahl
        '
        resources.ApplyResources(Me.lisAuswahl, "lisAuswahl")
        Me.lisAuswahl.FormattingEnabled = True
        Me.lisAuswahl.Name = "lisAuswahl"
        Me.lisAuswahl.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lisAuswahl.Tag = "-1"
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
        Me.ImageList1.Images.SetKeyName(4, "LEUTE.BMP")
        Me.ImageList1.Images.SetKeyName(5, "SCHREIB.BMP")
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
        'chRowHeight
        '
        resources.ApplyResources(Me.chRowHeight, "chRowHeight")
        Me.chRowHeight.ImageList = Me.ImageList1
        Me.chRowHeight.Name = "chRowHeight"
        Me.chRowHeight.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.groupAuswahl)
        Me.Panel1.Controls.Add(Me.chRowHeight)
        Me.Panel1.Controls.Add(Me.myCancel)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.myOK)
        Me.Panel1.Controls.Add(Me.groupEdit)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'myCancel
        '
        resources.ApplyResources(Me.myCancel, "myCancel")
        Me.myCancel.Grafik = "CL"
        Me.myCancel.MyText = Nothing
        Me.myCancel.Name = "myCancel"
        '
        'myOK
        '
        resources.ApplyResources(Me.myOK, "myOK")
        Me.myOK.Grafik = "OK"
        Me.myOK.MyText = Nothing
        Me.myOK.Name = "myOK"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radGruppen)
        Me.Panel2.Controls.Add(Me.radNotizen)
        Me.Panel2.Controls.Add(Me.radMitglieder)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'radGruppen
        '
        resources.ApplyResources(Me.radGruppen, "radGruppen")
        Me.radGruppen.ImageList = Me.ImageList1
        Me.radGruppen.Name = "radGruppen"
        Me.radGruppen.UseVisualStyleBackColor = True
        '
        'radNotizen
        '
        resources.ApplyResources(Me.radNotizen, "radNotizen")
        Me.radNotizen.ImageList = Me.ImageList1
        Me.radNotizen.Name = "radNotizen"
        Me.radNotizen.UseVisualStyleBackColor = True
        '
        'radMitglieder
        '
        Me.radMitglieder.BackColor = System.Drawing.Color.Khaki
        Me.radMitglieder.Checked = True
        resources.ApplyResources(Me.radMitglieder, "radMitglieder")
        Me.radMitglieder.ImageList = Me.ImageList1
        Me.radMitglieder.Name = "radMitglieder"
        Me.radMitglieder.TabStop = True
        Me.radMitglieder.UseVisualStyleBackColor = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.dgridFields)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'frmST_DBFields
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "frmST_DBFields"
        CType(Me.dgridFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupEdit.ResumeLayout(False)
        Me.groupAuswahl.ResumeLayout(False)
        Me.groupAuswahl.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgridFields As Windows.Forms.DataGridView
    Friend WithEvents groupEdit As Windows.Forms.GroupBox
    Friend WithEvents btnDelete As Windows.Forms.Button
    Friend WithEvents btnInsert As Windows.Forms.Button
    Friend WithEvents myOK As MyCommand
    Friend WithEvents myCancel As MyCommand
    Friend WithEvents groupAuswahl As Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents btnDown As Windows.Forms.Button
    Friend WithEvents btnUp As Windows.Forms.Button
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents chRowHeight As CheckBox
    Friend WithEvents btnKeyfield As Button
    Friend WithEvents lisAuswahl As Windows.Forms.ListBox
    Friend WithEvents btnAuswahlLöschen As Windows.Forms.Button
    Friend WithEvents btnAuswahlEinfügen As Windows.Forms.Button
    Friend WithEvents texAuswahl As Windows.Forms.TextBox
    Friend WithEvents Index As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Feldname As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Typ As Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Länge As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Auswahlfeld As Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents btnDelAll As Windows.Forms.Button
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents Panel2 As Windows.Forms.Panel
    Friend WithEvents Panel3 As Windows.Forms.Panel
    Friend WithEvents radNotizen As Windows.Forms.RadioButton
    Friend WithEvents radMitglieder As Windows.Forms.RadioButton
    Friend WithEvents radGruppen As Windows.Forms.RadioButton
End Class
