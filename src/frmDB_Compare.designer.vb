<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDB_Compare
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDB_Compare))
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chRowHeightSilver = New System.Windows.Forms.CheckBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.chRowHeightGrey = New System.Windows.Forms.CheckBox()
        Me.chRowHeight = New System.Windows.Forms.CheckBox()
        Me.btnNewOrg = New System.Windows.Forms.Button()
        Me.btnDeleteCmp = New System.Windows.Forms.Button()
        Me.btnNewCmp = New System.Windows.Forms.Button()
        Me.btnBothNext = New System.Windows.Forms.Button()
        Me.btnBothPrev = New System.Windows.Forms.Button()
        Me.btnGoBack = New System.Windows.Forms.Button()
        Me.btnGoOn = New System.Windows.Forms.Button()
        Me.myCL = New CyviVan.MyCommand()
        Me.btnDeleteOrg = New System.Windows.Forms.Button()
        Me.SplitContainerGrid = New System.Windows.Forms.SplitContainer()
        Me.datgridOrg = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.laHeadlineOrg = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOrgNext = New System.Windows.Forms.Button()
        Me.chNoMsgOrg = New System.Windows.Forms.CheckBox()
        Me.btnOrgPrev = New System.Windows.Forms.Button()
        Me.btnOrgFirst = New System.Windows.Forms.Button()
        Me.btnOrg2Cmp = New System.Windows.Forms.Button()
        Me.laRNumOrg = New System.Windows.Forms.Label()
        Me.laRCountOrg = New System.Windows.Forms.Label()
        Me.datgridCmp = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LaHeadlineCmp = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnCmpNext = New System.Windows.Forms.Button()
        Me.chNoMsgCmp = New System.Windows.Forms.CheckBox()
        Me.btnCmpPrev = New System.Windows.Forms.Button()
        Me.btnCmpFirst = New System.Windows.Forms.Button()
        Me.btnCmp2Org = New System.Windows.Forms.Button()
        Me.laRNumCmp = New System.Windows.Forms.Label()
        Me.laRCountCmp = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainerGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerGrid.Panel1.SuspendLayout()
        Me.SplitContainerGrid.Panel2.SuspendLayout()
        Me.SplitContainerGrid.SuspendLayout()
        CType(Me.datgridOrg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.datgridCmp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chRowHeightSilver)
        Me.Panel1.Controls.Add(Me.chRowHeightGrey)
        Me.Panel1.Controls.Add(Me.chRowHeight)
        Me.Panel1.Controls.Add(Me.btnNewOrg)
        Me.Panel1.Controls.Add(Me.btnDeleteCmp)
        Me.Panel1.Controls.Add(Me.btnNewCmp)
        Me.Panel1.Controls.Add(Me.btnBothNext)
        Me.Panel1.Controls.Add(Me.btnBothPrev)
        Me.Panel1.Controls.Add(Me.btnGoBack)
        Me.Panel1.Controls.Add(Me.btnGoOn)
        Me.Panel1.Controls.Add(Me.myCL)
        Me.Panel1.Controls.Add(Me.btnDeleteOrg)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'chRowHeightSilver
        '
        resources.ApplyResources(Me.chRowHeightSilver, "chRowHeightSilver")
        Me.chRowHeightSilver.BackColor = System.Drawing.Color.Silver
        Me.chRowHeightSilver.ImageList = Me.ImageList1
        Me.chRowHeightSilver.Name = "chRowHeightSilver"
        Me.chRowHeightSilver.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "ArrowGreyLeftLeft.bmp")
        Me.ImageList1.Images.SetKeyName(5, "ArrowGreyRightRight.bmp")
        Me.ImageList1.Images.SetKeyName(6, "ArrowGreyStart.bmp")
        Me.ImageList1.Images.SetKeyName(7, "niedriger")
        Me.ImageList1.Images.SetKeyName(8, "höher")
        '
        'chRowHeightGrey
        '
        resources.ApplyResources(Me.chRowHeightGrey, "chRowHeightGrey")
        Me.chRowHeightGrey.BackColor = System.Drawing.SystemColors.ControlDark
        Me.chRowHeightGrey.ImageList = Me.ImageList1
        Me.chRowHeightGrey.Name = "chRowHeightGrey"
        Me.chRowHeightGrey.UseVisualStyleBackColor = False
        '
        'chRowHeight
        '
        resources.ApplyResources(Me.chRowHeight, "chRowHeight")
        Me.chRowHeight.ImageList = Me.ImageList1
        Me.chRowHeight.Name = "chRowHeight"
        Me.chRowHeight.UseVisualStyleBackColor = True
        '
        'btnNewOrg
        '
        resources.ApplyResources(Me.btnNewOrg, "btnNewOrg")
        Me.btnNewOrg.ImageList = Me.ImageList1
        Me.btnNewOrg.Name = "btnNewOrg"
        '
        'btnDeleteCmp
        '
        resources.ApplyResources(Me.btnDeleteCmp, "btnDeleteCmp")
        Me.btnDeleteCmp.ImageList = Me.ImageList1
        Me.btnDeleteCmp.Name = "btnDeleteCmp"
        '
        'btnNewCmp
        '
        resources.ApplyResources(Me.btnNewCmp, "btnNewCmp")
        Me.btnNewCmp.ImageList = Me.ImageList1
        Me.btnNewCmp.Name = "btnNewCmp"
        '
        'btnBothNext
        '
        resources.ApplyResources(Me.btnBothNext, "btnBothNext")
        Me.btnBothNext.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnBothNext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBothNext.ImageList = Me.ImageList1
        Me.btnBothNext.Name = "btnBothNext"
        Me.btnBothNext.UseVisualStyleBackColor = False
        '
        'btnBothPrev
        '
        resources.ApplyResources(Me.btnBothPrev, "btnBothPrev")
        Me.btnBothPrev.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnBothPrev.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBothPrev.ImageList = Me.ImageList1
        Me.btnBothPrev.Name = "btnBothPrev"
        Me.btnBothPrev.UseVisualStyleBackColor = False
        '
        'btnGoBack
        '
        resources.ApplyResources(Me.btnGoBack, "btnGoBack")
        Me.btnGoBack.ImageList = Me.ImageList1
        Me.btnGoBack.Name = "btnGoBack"
        '
        'btnGoOn
        '
        resources.ApplyResources(Me.btnGoOn, "btnGoOn")
        Me.btnGoOn.ImageList = Me.ImageList1
        Me.btnGoOn.Name = "btnGoOn"
        '
        'myCL
        '
        resources.ApplyResources(Me.myCL, "myCL")
        Me.myCL.Grafik = "CL"
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        '
        'btnDeleteOrg
        '
        resources.ApplyResources(Me.btnDeleteOrg, "btnDeleteOrg")
        Me.btnDeleteOrg.ImageList = Me.ImageList1
        Me.btnDeleteOrg.Name = "btnDeleteOrg"
        '
        'SplitContainerGrid
        '
        resources.ApplyResources(Me.SplitContainerGrid, "SplitContainerGrid")
        Me.SplitContainerGrid.Name = "SplitContainerGrid"
        '
        'SplitContainerGrid.Panel1
        '
        Me.SplitContainerGrid.Panel1.Controls.Add(Me.datgridOrg)
        Me.SplitContainerGrid.Panel1.Controls.Add(Me.laHeadlineOrg)
        Me.SplitContainerGrid.Panel1.Controls.Add(Me.Panel2)
        '
        'SplitContainerGrid.Panel2
        '
        Me.SplitContainerGrid.Panel2.Controls.Add(Me.datgridCmp)
        Me.SplitContainerGrid.Panel2.Controls.Add(Me.LaHeadlineCmp)
        Me.SplitContainerGrid.Panel2.Controls.Add(Me.Panel3)
        '
        'datgridOrg
        '
        Me.datgridOrg.AllowUserToAddRows = False
        Me.datgridOrg.AllowUserToDeleteRows = False
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.datgridOrg.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.datgridOrg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.datgridOrg.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4})
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.datgridOrg.DefaultCellStyle = DataGridViewCellStyle14
        resources.ApplyResources(Me.datgridOrg, "datgridOrg")
        Me.datgridOrg.MultiSelect = False
        Me.datgridOrg.Name = "datgridOrg"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.datgridOrg.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        '
        'Column1
        '
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle16
        resources.ApplyResources(Me.Column1, "Column1")
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        resources.ApplyResources(Me.Column2, "Column2")
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column3
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.Column3, "Column3")
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        '
        'Column4
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.NullValue = Nothing
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.Column4, "Column4")
        Me.Column4.Name = "Column4"
        '
        'laHeadlineOrg
        '
        resources.ApplyResources(Me.laHeadlineOrg, "laHeadlineOrg")
        Me.laHeadlineOrg.Name = "laHeadlineOrg"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.btnOrgNext)
        Me.Panel2.Controls.Add(Me.chNoMsgOrg)
        Me.Panel2.Controls.Add(Me.btnOrgPrev)
        Me.Panel2.Controls.Add(Me.btnOrgFirst)
        Me.Panel2.Controls.Add(Me.btnOrg2Cmp)
        Me.Panel2.Controls.Add(Me.laRNumOrg)
        Me.Panel2.Controls.Add(Me.laRCountOrg)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.Window
        Me.Label1.Name = "Label1"
        '
        'btnOrgNext
        '
        Me.btnOrgNext.BackColor = System.Drawing.SystemColors.ControlLight
        resources.ApplyResources(Me.btnOrgNext, "btnOrgNext")
        Me.btnOrgNext.ImageList = Me.ImageList1
        Me.btnOrgNext.Name = "btnOrgNext"
        Me.btnOrgNext.UseVisualStyleBackColor = False
        '
        'chNoMsgOrg
        '
        resources.ApplyResources(Me.chNoMsgOrg, "chNoMsgOrg")
        Me.chNoMsgOrg.ForeColor = System.Drawing.SystemColors.Window
        Me.chNoMsgOrg.Name = "chNoMsgOrg"
        '
        'btnOrgPrev
        '
        Me.btnOrgPrev.BackColor = System.Drawing.SystemColors.ControlLight
        resources.ApplyResources(Me.btnOrgPrev, "btnOrgPrev")
        Me.btnOrgPrev.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOrgPrev.ImageList = Me.ImageList1
        Me.btnOrgPrev.Name = "btnOrgPrev"
        Me.btnOrgPrev.UseVisualStyleBackColor = False
        '
        'btnOrgFirst
        '
        Me.btnOrgFirst.BackColor = System.Drawing.SystemColors.ControlLight
        resources.ApplyResources(Me.btnOrgFirst, "btnOrgFirst")
        Me.btnOrgFirst.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOrgFirst.ImageList = Me.ImageList1
        Me.btnOrgFirst.Name = "btnOrgFirst"
        Me.btnOrgFirst.UseVisualStyleBackColor = False
        '
        'btnOrg2Cmp
        '
        resources.ApplyResources(Me.btnOrg2Cmp, "btnOrg2Cmp")
        Me.btnOrg2Cmp.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnOrg2Cmp.ImageList = Me.ImageList1
        Me.btnOrg2Cmp.Name = "btnOrg2Cmp"
        Me.btnOrg2Cmp.UseVisualStyleBackColor = False
        '
        'laRNumOrg
        '
        resources.ApplyResources(Me.laRNumOrg, "laRNumOrg")
        Me.laRNumOrg.ForeColor = System.Drawing.SystemColors.Window
        Me.laRNumOrg.Name = "laRNumOrg"
        '
        'laRCountOrg
        '
        resources.ApplyResources(Me.laRCountOrg, "laRCountOrg")
        Me.laRCountOrg.ForeColor = System.Drawing.SystemColors.Window
        Me.laRCountOrg.Name = "laRCountOrg"
        '
        'datgridCmp
        '
        Me.datgridCmp.AllowUserToAddRows = False
        Me.datgridCmp.AllowUserToDeleteRows = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.datgridCmp.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.datgridCmp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.datgridCmp.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.datgridCmp.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.datgridCmp, "datgridCmp")
        Me.datgridCmp.MultiSelect = False
        Me.datgridCmp.Name = "datgridCmp"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.datgridCmp.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle6
        resources.ApplyResources(Me.DataGridViewTextBoxColumn1, "DataGridViewTextBoxColumn1")
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        resources.ApplyResources(Me.DataGridViewTextBoxColumn2, "DataGridViewTextBoxColumn2")
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle7
        resources.ApplyResources(Me.DataGridViewTextBoxColumn3, "DataGridViewTextBoxColumn3")
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle8
        resources.ApplyResources(Me.DataGridViewTextBoxColumn4, "DataGridViewTextBoxColumn4")
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'LaHeadlineCmp
        '
        Me.LaHeadlineCmp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.LaHeadlineCmp, "LaHeadlineCmp")
        Me.LaHeadlineCmp.Name = "LaHeadlineCmp"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.btnCmpNext)
        Me.Panel3.Controls.Add(Me.chNoMsgCmp)
        Me.Panel3.Controls.Add(Me.btnCmpPrev)
        Me.Panel3.Controls.Add(Me.btnCmpFirst)
        Me.Panel3.Controls.Add(Me.btnCmp2Org)
        Me.Panel3.Controls.Add(Me.laRNumCmp)
        Me.Panel3.Controls.Add(Me.laRCountCmp)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.Window
        Me.Label2.Name = "Label2"
        '
        'btnCmpNext
        '
        Me.btnCmpNext.BackColor = System.Drawing.SystemColors.ControlLight
        resources.ApplyResources(Me.btnCmpNext, "btnCmpNext")
        Me.btnCmpNext.ImageList = Me.ImageList1
        Me.btnCmpNext.Name = "btnCmpNext"
        Me.btnCmpNext.UseVisualStyleBackColor = False
        '
        'chNoMsgCmp
        '
        resources.ApplyResources(Me.chNoMsgCmp, "chNoMsgCmp")
        Me.chNoMsgCmp.ForeColor = System.Drawing.SystemColors.Window
        Me.chNoMsgCmp.Name = "chNoMsgCmp"
        '
        'btnCmpPrev
        '
        Me.btnCmpPrev.BackColor = System.Drawing.SystemColors.ControlLight
        resources.ApplyResources(Me.btnCmpPrev, "btnCmpPrev")
        Me.btnCmpPrev.ImageList = Me.ImageList1
        Me.btnCmpPrev.Name = "btnCmpPrev"
        Me.btnCmpPrev.UseVisualStyleBackColor = False
        '
        'btnCmpFirst
        '
        Me.btnCmpFirst.BackColor = System.Drawing.SystemColors.ControlLight
        resources.ApplyResources(Me.btnCmpFirst, "btnCmpFirst")
        Me.btnCmpFirst.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCmpFirst.ImageList = Me.ImageList1
        Me.btnCmpFirst.Name = "btnCmpFirst"
        Me.btnCmpFirst.UseVisualStyleBackColor = False
        '
        'btnCmp2Org
        '
        resources.ApplyResources(Me.btnCmp2Org, "btnCmp2Org")
        Me.btnCmp2Org.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnCmp2Org.ImageList = Me.ImageList1
        Me.btnCmp2Org.Name = "btnCmp2Org"
        Me.btnCmp2Org.UseVisualStyleBackColor = False
        '
        'laRNumCmp
        '
        resources.ApplyResources(Me.laRNumCmp, "laRNumCmp")
        Me.laRNumCmp.ForeColor = System.Drawing.SystemColors.Window
        Me.laRNumCmp.Name = "laRNumCmp"
        '
        'laRCountCmp
        '
        resources.ApplyResources(Me.laRCountCmp, "laRCountCmp")
        Me.laRCountCmp.ForeColor = System.Drawing.SystemColors.Window
        Me.laRCountCmp.Name = "laRCountCmp"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "Datenbank"
        resources.ApplyResources(Me.OpenFileDialog1, "OpenFileDialog1")
        '
        'frmDB_Compare
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.SplitContainerGrid)
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.Name = "frmDB_Compare"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainerGrid.Panel1.ResumeLayout(False)
        Me.SplitContainerGrid.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerGrid.ResumeLayout(False)
        CType(Me.datgridOrg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.datgridCmp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainerGrid As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnGoOn As System.Windows.Forms.Button
    Friend WithEvents myCL As CyviVan.MyCommand
    Friend WithEvents btnDeleteOrg As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnOrg2Cmp As System.Windows.Forms.Button
    Friend WithEvents laRNumOrg As System.Windows.Forms.Label
    Friend WithEvents laRCountOrg As System.Windows.Forms.Label
    Friend WithEvents btnCmp2Org As System.Windows.Forms.Button
    Friend WithEvents laRNumCmp As System.Windows.Forms.Label
    Friend WithEvents laRCountCmp As System.Windows.Forms.Label
    Friend WithEvents btnOrgPrev As System.Windows.Forms.Button
    Friend WithEvents btnOrgFirst As System.Windows.Forms.Button
    Friend WithEvents btnCmpFirst As System.Windows.Forms.Button
    Friend WithEvents btnBothPrev As System.Windows.Forms.Button
    Friend WithEvents btnGoBack As System.Windows.Forms.Button
    Friend WithEvents btnCmpPrev As System.Windows.Forms.Button
    Friend WithEvents btnBothNext As System.Windows.Forms.Button
    Friend WithEvents btnNewCmp As System.Windows.Forms.Button
    Friend WithEvents btnNewOrg As System.Windows.Forms.Button
    Friend WithEvents btnDeleteCmp As System.Windows.Forms.Button
    Friend WithEvents chNoMsgOrg As System.Windows.Forms.CheckBox
    Friend WithEvents chNoMsgCmp As System.Windows.Forms.CheckBox
    Friend WithEvents btnOrgNext As System.Windows.Forms.Button
    Friend WithEvents btnCmpNext As System.Windows.Forms.Button
    Friend WithEvents chRowHeight As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents datgridCmp As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LaHeadlineCmp As System.Windows.Forms.Label
    Friend WithEvents datgridOrg As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents laHeadlineOrg As System.Windows.Forms.Label
    Friend WithEvents chRowHeightSilver As System.Windows.Forms.CheckBox
    Friend WithEvents chRowHeightGrey As System.Windows.Forms.CheckBox

End Class
