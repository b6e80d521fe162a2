<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMG_Maske
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMG_Maske))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.LaHeadline = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TabLogbuch = New System.Windows.Forms.TabPage()
        Me.MyDatagridLogbuch = New CyviVan.MyDatagrid()
        Me.TabEinzüge = New System.Windows.Forms.TabPage()
        Me.MyDatagridEinzüge = New CyviVan.MyDatagrid()
        Me.TabKassenbuch = New System.Windows.Forms.TabPage()
        Me.MyDatagridKassenbuch = New CyviVan.MyDatagrid()
        Me.TabNotizen = New System.Windows.Forms.TabPage()
        Me.MyDatagridNotizen = New CyviVan.MyDatagrid()
        Me.TabMember = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.MyQSelection = New CyviVan.MyQuerySelection()
        Me.scrollRecordSet = New System.Windows.Forms.HScrollBar()
        Me.btnZählerstände = New System.Windows.Forms.Button()
        Me.btnFldOrder = New System.Windows.Forms.Button()
        Me.btnColor = New System.Windows.Forms.Button()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.btnBeleg = New System.Windows.Forms.Button()
        Me.btnPaste = New System.Windows.Forms.Button()
        Me.btnCancel = New CyviVan.MyCommand()
        Me.btnQuery = New System.Windows.Forms.Button()
        Me.chUpdate = New System.Windows.Forms.CheckBox()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnForMe = New System.Windows.Forms.Button()
        Me.picBox = New System.Windows.Forms.PictureBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabLogbuch.SuspendLayout
        Me.TabEinzüge.SuspendLayout
        Me.TabKassenbuch.SuspendLayout
        Me.TabNotizen.SuspendLayout
        Me.TabMember.SuspendLayout
        Me.Panel2.SuspendLayout
        Me.Panel1.SuspendLayout
        CType(Me.picBox,System.ComponentModel.ISupportInitialize).BeginInit
        Me.TabControl1.SuspendLayout
        Me.SuspendLayout
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "Zähler.bmp")
        Me.ImageList1.Images.SetKeyName(4, "Att_Up.bmp")
        Me.ImageList1.Images.SetKeyName(5, "Att_Down.bmp")
        Me.ImageList1.Images.SetKeyName(6, "MaskeColor.bmp")
        Me.ImageList1.Images.SetKeyName(7, "LEUTEQUE.bmp")
        '
        'LaHeadline
        '
        Me.LaHeadline.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.LaHeadline.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.LaHeadline, "LaHeadline")
        Me.LaHeadline.ForeColor = System.Drawing.Color.White
        Me.LaHeadline.Name = "LaHeadline"
        '
        'TabLogbuch
        '
        Me.TabLogbuch.Controls.Add(Me.MyDatagridLogbuch)
        resources.ApplyResources(Me.TabLogbuch, "TabLogbuch")
        Me.TabLogbuch.Name = "TabLogbuch"
        Me.TabLogbuch.UseVisualStyleBackColor = true
        '
        'MyDatagridLogbuch
        '
        resources.ApplyResources(Me.MyDatagridLogbuch, "MyDatagridLogbuch")
        Me.MyDatagridLogbuch.MyHeadline = Nothing
        Me.MyDatagridLogbuch.MyMitgliednummer = 0
        Me.MyDatagridLogbuch.MyRowID = -1
        Me.MyDatagridLogbuch.MyTableName = "Logbuch"
        Me.MyDatagridLogbuch.Name = "MyDatagridLogbuch"
        '
        'TabEinzüge
        '
        Me.TabEinzüge.Controls.Add(Me.MyDatagridEinzüge)
        resources.ApplyResources(Me.TabEinzüge, "TabEinzüge")
        Me.TabEinzüge.Name = "TabEinzüge"
        Me.TabEinzüge.UseVisualStyleBackColor = true
        '
        'MyDatagridEinzüge
        '
        resources.ApplyResources(Me.MyDatagridEinzüge, "MyDatagridEinzüge")
        Me.MyDatagridEinzüge.MyHeadline = Nothing
        Me.MyDatagridEinzüge.MyMitgliednummer = 0
        Me.MyDatagridEinzüge.MyRowID = -1
        Me.MyDatagridEinzüge.MyTableName = "Einzugsdaten"
        Me.MyDatagridEinzüge.Name = "MyDatagridEinzüge"
        '
        'TabKassenbuch
        '
        Me.TabKassenbuch.Controls.Add(Me.MyDatagridKassenbuch)
        resources.ApplyResources(Me.TabKassenbuch, "TabKassenbuch")
        Me.TabKassenbuch.Name = "TabKassenbuch"
        Me.TabKassenbuch.UseVisualStyleBackColor = true
        '
        'MyDatagridKassenbuch
        '
        resources.ApplyResources(Me.MyDatagridKassenbuch, "MyDatagridKassenbuch")
        Me.MyDatagridKassenbuch.MyHeadline = Nothing
        Me.MyDatagridKassenbuch.MyMitgliednummer = 0
        Me.MyDatagridKassenbuch.MyRowID = -1
        Me.MyDatagridKassenbuch.MyTableName = "Kassenbuch"
        Me.MyDatagridKassenbuch.Name = "MyDatagridKassenbuch"
        '
        'TabNotizen
        '
        Me.TabNotizen.Controls.Add(Me.MyDatagridNotizen)
        resources.ApplyResources(Me.TabNotizen, "TabNotizen")
        Me.TabNotizen.Name = "TabNotizen"
        Me.TabNotizen.UseVisualStyleBackColor = true
        '
        'MyDatagridNotizen
        '
        resources.ApplyResources(Me.MyDatagridNotizen, "MyDatagridNotizen")
        Me.MyDatagridNotizen.MyHeadline = Nothing
        Me.MyDatagridNotizen.MyMitgliednummer = 0
        Me.MyDatagridNotizen.MyRowID = -1
        Me.MyDatagridNotizen.MyTableName = "Notizen"
        Me.MyDatagridNotizen.Name = "MyDatagridNotizen"
        '
        'TabMember
        '
        Me.TabMember.Controls.Add(Me.Panel2)
        Me.TabMember.Controls.Add(Me.Panel1)
        resources.ApplyResources(Me.TabMember, "TabMember")
        Me.TabMember.Name = "TabMember"
        Me.TabMember.UseVisualStyleBackColor = true
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.MyQSelection)
        Me.Panel2.Controls.Add(Me.scrollRecordSet)
        Me.Panel2.Controls.Add(Me.btnZählerstände)
        Me.Panel2.Controls.Add(Me.btnFldOrder)
        Me.Panel2.Controls.Add(Me.btnColor)
        Me.Panel2.Controls.Add(Me.btnCopy)
        Me.Panel2.Controls.Add(Me.btnBeleg)
        Me.Panel2.Controls.Add(Me.btnPaste)
        Me.Panel2.Controls.Add(Me.btnCancel)
        Me.Panel2.Controls.Add(Me.btnQuery)
        Me.Panel2.Controls.Add(Me.chUpdate)
        Me.Panel2.Controls.Add(Me.btnDelete)
        Me.Panel2.Controls.Add(Me.btnNew)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'MyQSelection
        '
        resources.ApplyResources(Me.MyQSelection, "MyQSelection")
        Me.MyQSelection.MyRefValue = CType(1,Short)
        Me.MyQSelection.MyShape = "H"
        Me.MyQSelection.MyTable = Nothing
        Me.MyQSelection.Name = "MyQSelection"
        '
        'scrollRecordSet
        '
        resources.ApplyResources(Me.scrollRecordSet, "scrollRecordSet")
        Me.scrollRecordSet.Minimum = 1
        Me.scrollRecordSet.Name = "scrollRecordSet"
        Me.scrollRecordSet.Value = 1
        '
        'btnZählerstände
        '
        resources.ApplyResources(Me.btnZählerstände, "btnZählerstände")
        Me.btnZählerstände.ImageList = Me.ImageList1
        Me.btnZählerstände.Name = "btnZählerstände"
        '
        'btnFldOrder
        '
        resources.ApplyResources(Me.btnFldOrder, "btnFldOrder")
        Me.btnFldOrder.ImageList = Me.ImageList1
        Me.btnFldOrder.Name = "btnFldOrder"
        '
        'btnColor
        '
        resources.ApplyResources(Me.btnColor, "btnColor")
        Me.btnColor.ImageList = Me.ImageList1
        Me.btnColor.Name = "btnColor"
        '
        'btnCopy
        '
        resources.ApplyResources(Me.btnCopy, "btnCopy")
        Me.btnCopy.ImageList = Me.ImageList1
        Me.btnCopy.Name = "btnCopy"
        '
        'btnBeleg
        '
        resources.ApplyResources(Me.btnBeleg, "btnBeleg")
        Me.btnBeleg.ImageList = Me.ImageList1
        Me.btnBeleg.Name = "btnBeleg"
        '
        'btnPaste
        '
        resources.ApplyResources(Me.btnPaste, "btnPaste")
        Me.btnPaste.ImageList = Me.ImageList1
        Me.btnPaste.Name = "btnPaste"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Grafik = "CL"
        Me.btnCancel.MyText = Nothing
        Me.btnCancel.Name = "btnCancel"
        '
        'btnQuery
        '
        resources.ApplyResources(Me.btnQuery, "btnQuery")
        Me.btnQuery.ImageList = Me.ImageList1
        Me.btnQuery.Name = "btnQuery"
        '
        'chUpdate
        '
        resources.ApplyResources(Me.chUpdate, "chUpdate")
        Me.chUpdate.Name = "chUpdate"
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.ForeColor = System.Drawing.Color.White
        Me.btnDelete.Name = "btnDelete"
        '
        'btnNew
        '
        resources.ApplyResources(Me.btnNew, "btnNew")
        Me.btnNew.ForeColor = System.Drawing.Color.White
        Me.btnNew.Name = "btnNew"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.btnForMe)
        Me.Panel1.Controls.Add(Me.picBox)
        Me.Panel1.Name = "Panel1"
        '
        'btnForMe
        '
        resources.ApplyResources(Me.btnForMe, "btnForMe")
        Me.btnForMe.Name = "btnForMe"
        Me.btnForMe.UseVisualStyleBackColor = true
        '
        'picBox
        '
        Me.picBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.picBox, "picBox")
        Me.picBox.Name = "picBox"
        Me.picBox.TabStop = false
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabMember)
        Me.TabControl1.Controls.Add(Me.TabNotizen)
        Me.TabControl1.Controls.Add(Me.TabKassenbuch)
        Me.TabControl1.Controls.Add(Me.TabEinzüge)
        Me.TabControl1.Controls.Add(Me.TabLogbuch)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        '
        'frmMG_Maske
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.LaHeadline)
        Me.KeyPreview = true
        Me.MaximizeBox = false
        Me.Name = "frmMG_Maske"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.TabLogbuch.ResumeLayout(false)
        Me.TabEinzüge.ResumeLayout(false)
        Me.TabKassenbuch.ResumeLayout(false)
        Me.TabNotizen.ResumeLayout(false)
        Me.TabMember.ResumeLayout(false)
        Me.Panel2.ResumeLayout(false)
        Me.Panel1.ResumeLayout(false)
        CType(Me.picBox,System.ComponentModel.ISupportInitialize).EndInit
        Me.TabControl1.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents LaHeadline As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabMember As System.Windows.Forms.TabPage
    Friend WithEvents TabNotizen As System.Windows.Forms.TabPage
    Friend WithEvents TabKassenbuch As System.Windows.Forms.TabPage
    Friend WithEvents TabEinzüge As System.Windows.Forms.TabPage
    Friend WithEvents TabLogbuch As System.Windows.Forms.TabPage
    Friend WithEvents MyDatagridNotizen As CyviVan.MyDatagrid
    Friend WithEvents MyDatagridKassenbuch As CyviVan.MyDatagrid
    Friend WithEvents MyDatagridLogbuch As CyviVan.MyDatagrid
    Friend WithEvents MyDatagridEinzüge As CyviVan.MyDatagrid
    Friend WithEvents picBox As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents chUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents btnQuery As System.Windows.Forms.Button
    Friend WithEvents btnCancel As CyviVan.MyCommand
    Friend WithEvents btnPaste As System.Windows.Forms.Button
    Friend WithEvents btnBeleg As System.Windows.Forms.Button
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnColor As System.Windows.Forms.Button
    Friend WithEvents btnFldOrder As System.Windows.Forms.Button
    Friend WithEvents btnZählerstände As System.Windows.Forms.Button
    Friend WithEvents scrollRecordSet As System.Windows.Forms.HScrollBar
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents MyQSelection As CyviVan.MyQuerySelection
    Friend WithEvents btnForMe As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
