<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMG_NoteFields
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMG_NoteFields))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.mycoAbbr = New CyviVan.MyCommand()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.laCountMitgl = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.texFName = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnFile = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.radDatei = New System.Windows.Forms.RadioButton()
        Me.radTabelle = New System.Windows.Forms.RadioButton()
        Me.btnRight = New System.Windows.Forms.Button()
        Me.liAusgeben = New System.Windows.Forms.ListBox()
        Me.btnLeft = New System.Windows.Forms.Button()
        Me.liDBFields = New System.Windows.Forms.ListBox()
        Me.MyQSelection = New CyviVan.MyQuerySelection()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "ArrowGreyRightRight.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ArrowGreyLeftLeft.bmp")
        '
        'mycoAbbr
        '
        Me.mycoAbbr.Grafik = "CL"
        resources.ApplyResources(Me.mycoAbbr, "mycoAbbr")
        Me.mycoAbbr.MyText = Nothing
        Me.mycoAbbr.Name = "mycoAbbr"
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList2.Images.SetKeyName(0, "Query.bmp")
        Me.ImageList2.Images.SetKeyName(1, "Query-down.bmp")
        Me.ImageList2.Images.SetKeyName(2, "Favorit.bmp")
        Me.ImageList2.Images.SetKeyName(3, "Favorit-down.bmp")
        '
        'laCountMitgl
        '
        resources.ApplyResources(Me.laCountMitgl, "laCountMitgl")
        Me.laCountMitgl.BackColor = System.Drawing.SystemColors.Control
        Me.laCountMitgl.Name = "laCountMitgl"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'texFName
        '
        resources.ApplyResources(Me.texFName, "texFName")
        Me.texFName.Name = "texFName"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        '
        'btnFile
        '
        resources.ApplyResources(Me.btnFile, "btnFile")
        Me.btnFile.Name = "btnFile"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radDatei)
        Me.GroupBox1.Controls.Add(Me.radTabelle)
        Me.GroupBox1.Controls.Add(Me.btnRight)
        Me.GroupBox1.Controls.Add(Me.liAusgeben)
        Me.GroupBox1.Controls.Add(Me.btnLeft)
        Me.GroupBox1.Controls.Add(Me.liDBFields)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'radDatei
        '
        resources.ApplyResources(Me.radDatei, "radDatei")
        Me.radDatei.Checked = True
        Me.radDatei.Name = "radDatei"
        Me.radDatei.TabStop = True
        Me.radDatei.UseVisualStyleBackColor = True
        '
        'radTabelle
        '
        resources.ApplyResources(Me.radTabelle, "radTabelle")
        Me.radTabelle.Name = "radTabelle"
        Me.radTabelle.UseVisualStyleBackColor = True
        '
        'btnRight
        '
        resources.ApplyResources(Me.btnRight, "btnRight")
        Me.btnRight.ImageList = Me.ImageList1
        Me.btnRight.Name = "btnRight"
        Me.btnRight.UseVisualStyleBackColor = True
        '
        'liAusgeben
        '
        resources.ApplyResources(Me.liAusgeben, "liAusgeben")
        Me.liAusgeben.Name = "liAusgeben"
        '
        'btnLeft
        '
        resources.ApplyResources(Me.btnLeft, "btnLeft")
        Me.btnLeft.ImageList = Me.ImageList1
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.UseVisualStyleBackColor = True
        '
        'liDBFields
        '
        resources.ApplyResources(Me.liDBFields, "liDBFields")
        Me.liDBFields.Name = "liDBFields"
        '
        'MyQSelection
        '
        resources.ApplyResources(Me.MyQSelection, "MyQSelection")
        Me.MyQSelection.MyRefValue = 1
        Me.MyQSelection.MyShape = "HU"
        Me.MyQSelection.MyTable = "Mitglieder"
        Me.MyQSelection.Name = "MyQSelection"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'frmDB_NoteFields
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.laCountMitgl)
        Me.Controls.Add(Me.MyQSelection)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.texFName)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnFile)
        Me.Controls.Add(Me.mycoAbbr)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "frmDB_NoteFields"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mycoAbbr As CyviVan.MyCommand
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents laCountMitgl As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents texFName As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnFile As System.Windows.Forms.Button
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents radDatei As System.Windows.Forms.RadioButton
    Friend WithEvents radTabelle As System.Windows.Forms.RadioButton
    Friend WithEvents liDBFields As System.Windows.Forms.ListBox
    Friend WithEvents btnLeft As System.Windows.Forms.Button
    Friend WithEvents liAusgeben As System.Windows.Forms.ListBox
    Friend WithEvents btnRight As System.Windows.Forms.Button
    Friend WithEvents MyQSelection As CyviVan.MyQuerySelection
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
