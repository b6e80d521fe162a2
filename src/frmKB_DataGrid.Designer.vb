<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKB_DataGrid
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKB_DataGrid))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.laHeadline2 = New System.Windows.Forms.Label()
        Me.LaHeadline1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnSteuern = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.MyQSelection = New MyQuerySelection()
        Me.checkBelege = New System.Windows.Forms.CheckBox()
        Me.btnEinAus = New System.Windows.Forms.Button()
        Me.btnNewOrderDate = New System.Windows.Forms.Button()
        Me.btnLast = New System.Windows.Forms.Button()
        Me.btnFirst = New System.Windows.Forms.Button()
        Me.chRowHeight = New System.Windows.Forms.CheckBox()
        Me.btnColWidth = New System.Windows.Forms.Button()
        Me.btnNewOrder = New System.Windows.Forms.Button()
        Me.myOK = New CyviVan.MyCommand()
        Me.btnQuery = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.dgridKBuch = New System.Windows.Forms.DataGridView()
        Me.Panel1.SuspendLayout()
        CType(Me.dgridKBuch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'laHeadline2
        '
        Me.laHeadline2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.laHeadline2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.laHeadline2, "laHeadline2")
        Me.laHeadline2.ForeColor = System.Drawing.Color.White
        Me.laHeadline2.Name = "laHeadline2"
        '
        'LaHeadline1
        '
        Me.LaHeadline1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.LaHeadline1, "LaHeadline1")
        Me.LaHeadline1.Name = "LaHeadline1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnSteuern)
        Me.Panel1.Controls.Add(Me.MyQSelection)
        Me.Panel1.Controls.Add(Me.checkBelege)
        Me.Panel1.Controls.Add(Me.btnEinAus)
        Me.Panel1.Controls.Add(Me.btnNewOrderDate)
        Me.Panel1.Controls.Add(Me.btnLast)
        Me.Panel1.Controls.Add(Me.btnFirst)
        Me.Panel1.Controls.Add(Me.chRowHeight)
        Me.Panel1.Controls.Add(Me.btnColWidth)
        Me.Panel1.Controls.Add(Me.btnNewOrder)
        Me.Panel1.Controls.Add(Me.myOK)
        Me.Panel1.Controls.Add(Me.btnQuery)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnNew)
        Me.Panel1.Controls.Add(Me.btnEdit)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'btnSteuern
        '
        resources.ApplyResources(Me.btnSteuern, "btnSteuern")
        Me.btnSteuern.ImageList = Me.ImageList1
        Me.btnSteuern.Name = "btnSteuern"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "FolgeDatum.bmp")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "niedriger.bmp")
        Me.ImageList1.Images.SetKeyName(4, "höher.bmp")
        Me.ImageList1.Images.SetKeyName(5, "ZErste.bmp")
        Me.ImageList1.Images.SetKeyName(6, "ZLetzte.bmp")
        Me.ImageList1.Images.SetKeyName(7, "EAtrenn.bmp")
        Me.ImageList1.Images.SetKeyName(8, "EAzusa.bmp")
        Me.ImageList1.Images.SetKeyName(9, "Att_Up.bmp")
        Me.ImageList1.Images.SetKeyName(10, "Att_Down.bmp")
        Me.ImageList1.Images.SetKeyName(11, "buchen.bmp")
        Me.ImageList1.Images.SetKeyName(12, "KBQUERY.bmp")
        Me.ImageList1.Images.SetKeyName(13, "SteuerAus.bmp")
        Me.ImageList1.Images.SetKeyName(14, "SteuerEin.bmp")
        '
        'MyQSelection
        '
        resources.ApplyResources(Me.MyQSelection, "MyQSelection")
        Me.MyQSelection.MyRefValue = CType(1, Short)
        Me.MyQSelection.MyShape = "H"
        Me.MyQSelection.MyTable = "Kassenbuch"
        Me.MyQSelection.Name = "MyQSelection"
        '
        'checkBelege
        '
        resources.ApplyResources(Me.checkBelege, "checkBelege")
        Me.checkBelege.ImageList = Me.ImageList1
        Me.checkBelege.Name = "checkBelege"
        Me.checkBelege.UseVisualStyleBackColor = True
        '
        'btnEinAus
        '
        resources.ApplyResources(Me.btnEinAus, "btnEinAus")
        Me.btnEinAus.ImageList = Me.ImageList1
        Me.btnEinAus.Name = "btnEinAus"
        '
        'btnNewOrderDate
        '
        resources.ApplyResources(Me.btnNewOrderDate, "btnNewOrderDate")
        Me.btnNewOrderDate.ImageList = Me.ImageList1
        Me.btnNewOrderDate.Name = "btnNewOrderDate"
        '
        'btnLast
        '
        resources.ApplyResources(Me.btnLast, "btnLast")
        Me.btnLast.ImageList = Me.ImageList1
        Me.btnLast.Name = "btnLast"
        '
        'btnFirst
        '
        resources.ApplyResources(Me.btnFirst, "btnFirst")
        Me.btnFirst.ImageList = Me.ImageList1
        Me.btnFirst.Name = "btnFirst"
        '
        'chRowHeight
        '
        resources.ApplyResources(Me.chRowHeight, "chRowHeight")
        Me.chRowHeight.ImageList = Me.ImageList1
        Me.chRowHeight.Name = "chRowHeight"
        Me.chRowHeight.UseVisualStyleBackColor = True
        '
        'btnColWidth
        '
        resources.ApplyResources(Me.btnColWidth, "btnColWidth")
        Me.btnColWidth.ImageList = Me.ImageList1
        Me.btnColWidth.Name = "btnColWidth"
        '
        'btnNewOrder
        '
        resources.ApplyResources(Me.btnNewOrder, "btnNewOrder")
        Me.btnNewOrder.ImageList = Me.ImageList1
        Me.btnNewOrder.Name = "btnNewOrder"
        '
        'myOK
        '
        resources.ApplyResources(Me.myOK, "myOK")
        Me.myOK.Grafik = "CL"
        Me.myOK.MyText = Nothing
        Me.myOK.Name = "myOK"
        '
        'btnQuery
        '
        resources.ApplyResources(Me.btnQuery, "btnQuery")
        Me.btnQuery.ForeColor = System.Drawing.Color.Blue
        Me.btnQuery.ImageList = Me.ImageList1
        Me.btnQuery.Name = "btnQuery"
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        '
        'btnNew
        '
        resources.ApplyResources(Me.btnNew, "btnNew")
        Me.btnNew.ImageList = Me.ImageList1
        Me.btnNew.Name = "btnNew"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.Name = "btnEdit"
        '
        'dgridKBuch
        '
        Me.dgridKBuch.AllowUserToAddRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        Me.dgridKBuch.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgridKBuch.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.MediumBlue
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgridKBuch.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.dgridKBuch, "dgridKBuch")
        Me.dgridKBuch.GridColor = System.Drawing.Color.Silver
        Me.dgridKBuch.Name = "dgridKBuch"
        Me.dgridKBuch.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgridKBuch.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgridKBuch.RowTemplate.Height = 24
        Me.dgridKBuch.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'frmKB_DataGrid
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.dgridKBuch)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.laHeadline2)
        Me.Controls.Add(Me.LaHeadline1)
        Me.KeyPreview = True
        Me.Name = "frmKB_DataGrid"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgridKBuch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents laHeadline2 As System.Windows.Forms.Label
    Friend WithEvents LaHeadline1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents dgridKBuch As System.Windows.Forms.DataGridView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnColWidth As System.Windows.Forms.Button
    Friend WithEvents btnNewOrder As System.Windows.Forms.Button
    Friend WithEvents myOK As CyviVan.MyCommand
    Friend WithEvents btnQuery As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents chRowHeight As System.Windows.Forms.CheckBox
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnNewOrderDate As System.Windows.Forms.Button
    Friend WithEvents btnEinAus As System.Windows.Forms.Button
    Friend WithEvents checkBelege As System.Windows.Forms.CheckBox
    Friend WithEvents MyQSelection As MyQuerySelection
    Friend WithEvents btnSteuern As System.Windows.Forms.Button
End Class
