<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDB_DataGrid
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDB_DataGrid))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.LaHeadline1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.MyQSelection = New CyviVan.MyQuerySelection()
        Me.checkBelege = New System.Windows.Forms.CheckBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.chFreeze = New System.Windows.Forms.CheckBox()
        Me.btnColWiStored = New System.Windows.Forms.Button()
        Me.btnColWiHead = New System.Windows.Forms.Button()
        Me.chRowHeight = New System.Windows.Forms.CheckBox()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.myCL = New CyviVan.MyCommand()
        Me.myOK = New CyviVan.MyCommand()
        Me.btnQuery = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnColVal = New System.Windows.Forms.Button()
        Me.btnBreiter = New System.Windows.Forms.Button()
        Me.btnSchmaler = New System.Windows.Forms.Button()
        Me.btnColWiCont = New System.Windows.Forms.Button()
        Me.laHeadline2 = New System.Windows.Forms.Label()
        Me.DGridDB = New System.Windows.Forms.DataGridView()
        Me.Panel1.SuspendLayout()
        CType(Me.DGridDB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LaHeadline1
        '
        Me.LaHeadline1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.LaHeadline1, "LaHeadline1")
        Me.LaHeadline1.Name = "LaHeadline1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.MyQSelection)
        Me.Panel1.Controls.Add(Me.checkBelege)
        Me.Panel1.Controls.Add(Me.chFreeze)
        Me.Panel1.Controls.Add(Me.btnColWiStored)
        Me.Panel1.Controls.Add(Me.btnColWiHead)
        Me.Panel1.Controls.Add(Me.chRowHeight)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.myCL)
        Me.Panel1.Controls.Add(Me.myOK)
        Me.Panel1.Controls.Add(Me.btnQuery)
        Me.Panel1.Controls.Add(Me.btnEdit)
        Me.Panel1.Controls.Add(Me.btnColVal)
        Me.Panel1.Controls.Add(Me.btnBreiter)
        Me.Panel1.Controls.Add(Me.btnSchmaler)
        Me.Panel1.Controls.Add(Me.btnColWiCont)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'MyQSelection
        '
        resources.ApplyResources(Me.MyQSelection, "MyQSelection")
        Me.MyQSelection.MyRefValue = CType(1, Short)
        Me.MyQSelection.MyShape = "H"
        Me.MyQSelection.MyTable = Nothing
        Me.MyQSelection.Name = "MyQSelection"
        '
        'checkBelege
        '
        resources.ApplyResources(Me.checkBelege, "checkBelege")
        Me.checkBelege.ImageList = Me.ImageList1
        Me.checkBelege.Name = "checkBelege"
        Me.checkBelege.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "SpaltOptiHead.bmp")
        Me.ImageList1.Images.SetKeyName(8, "SpaltStored.bmp")
        Me.ImageList1.Images.SetKeyName(9, "freeze_off.bmp")
        Me.ImageList1.Images.SetKeyName(10, "freeze_on.bmp")
        Me.ImageList1.Images.SetKeyName(11, "Att_Up.bmp")
        Me.ImageList1.Images.SetKeyName(12, "Att_Down.bmp")
        Me.ImageList1.Images.SetKeyName(13, "MitgMask.bmp")
        Me.ImageList1.Images.SetKeyName(14, "LEUTEQUE.bmp")
        '
        'chFreeze
        '
        resources.ApplyResources(Me.chFreeze, "chFreeze")
        Me.chFreeze.ImageList = Me.ImageList1
        Me.chFreeze.Name = "chFreeze"
        Me.chFreeze.UseVisualStyleBackColor = True
        '
        'btnColWiStored
        '
        resources.ApplyResources(Me.btnColWiStored, "btnColWiStored")
        Me.btnColWiStored.ImageList = Me.ImageList1
        Me.btnColWiStored.Name = "btnColWiStored"
        '
        'btnColWiHead
        '
        resources.ApplyResources(Me.btnColWiHead, "btnColWiHead")
        Me.btnColWiHead.ImageList = Me.ImageList1
        Me.btnColWiHead.Name = "btnColWiHead"
        '
        'chRowHeight
        '
        resources.ApplyResources(Me.chRowHeight, "chRowHeight")
        Me.chRowHeight.ImageList = Me.ImageList1
        Me.chRowHeight.Name = "chRowHeight"
        Me.chRowHeight.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        '
        'myCL
        '
        resources.ApplyResources(Me.myCL, "myCL")
        Me.myCL.Grafik = "CL"
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        '
        'myOK
        '
        resources.ApplyResources(Me.myOK, "myOK")
        Me.myOK.Grafik = "OK"
        Me.myOK.MyText = Nothing
        Me.myOK.Name = "myOK"
        '
        'btnQuery
        '
        resources.ApplyResources(Me.btnQuery, "btnQuery")
        Me.btnQuery.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnQuery.ImageList = Me.ImageList1
        Me.btnQuery.Name = "btnQuery"
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEdit.ImageList = Me.ImageList1
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnColVal
        '
        resources.ApplyResources(Me.btnColVal, "btnColVal")
        Me.btnColVal.ImageList = Me.ImageList1
        Me.btnColVal.Name = "btnColVal"
        '
        'btnBreiter
        '
        resources.ApplyResources(Me.btnBreiter, "btnBreiter")
        Me.btnBreiter.ImageList = Me.ImageList1
        Me.btnBreiter.Name = "btnBreiter"
        '
        'btnSchmaler
        '
        resources.ApplyResources(Me.btnSchmaler, "btnSchmaler")
        Me.btnSchmaler.ImageList = Me.ImageList1
        Me.btnSchmaler.Name = "btnSchmaler"
        '
        'btnColWiCont
        '
        resources.ApplyResources(Me.btnColWiCont, "btnColWiCont")
        Me.btnColWiCont.ImageList = Me.ImageList1
        Me.btnColWiCont.Name = "btnColWiCont"
        '
        'laHeadline2
        '
        Me.laHeadline2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.laHeadline2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.laHeadline2, "laHeadline2")
        Me.laHeadline2.ForeColor = System.Drawing.Color.White
        Me.laHeadline2.Name = "laHeadline2"
        '
        'DGridDB
        '
        Me.DGridDB.AllowUserToAddRows = False
        Me.DGridDB.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        Me.DGridDB.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGridDB.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGridDB.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGridDB.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.DGridDB, "DGridDB")
        Me.DGridDB.GridColor = System.Drawing.Color.Silver
        Me.DGridDB.Name = "DGridDB"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Yellow
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGridDB.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DGridDB.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'frmDB_DataGrid
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.DGridDB)
        Me.Controls.Add(Me.laHeadline2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LaHeadline1)
        Me.Name = "frmDB_DataGrid"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        CType(Me.DGridDB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LaHeadline1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnColVal As System.Windows.Forms.Button
    Friend WithEvents btnBreiter As System.Windows.Forms.Button
    Friend WithEvents btnSchmaler As System.Windows.Forms.Button
    Friend WithEvents btnColWiCont As System.Windows.Forms.Button
    Friend WithEvents myCL As CyviVan.MyCommand
    Friend WithEvents myOK As CyviVan.MyCommand
    Friend WithEvents btnQuery As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents laHeadline2 As System.Windows.Forms.Label
    Friend WithEvents DGridDB As System.Windows.Forms.DataGridView
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents chRowHeight As System.Windows.Forms.CheckBox
    Friend WithEvents btnColWiHead As System.Windows.Forms.Button
    Friend WithEvents btnColWiStored As System.Windows.Forms.Button
    Friend WithEvents chFreeze As System.Windows.Forms.CheckBox
    Friend WithEvents checkBelege As System.Windows.Forms.CheckBox
    Friend WithEvents MyQSelection As CyviVan.MyQuerySelection
End Class
