<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAllg_Leitzahl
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAllg_Leitzahl))
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dgridFound = New System.Windows.Forms.DataGridView()
        Me.groupLänder = New System.Windows.Forms.GroupBox()
        Me.radCH = New System.Windows.Forms.RadioButton()
        Me.radAT = New System.Windows.Forms.RadioButton()
        Me.radDE = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.radOrt = New System.Windows.Forms.RadioButton()
        Me.teSearch = New System.Windows.Forms.TextBox()
        Me.radLZ = New System.Windows.Forms.RadioButton()
        Me.groupTable = New System.Windows.Forms.GroupBox()
        Me.radISO = New System.Windows.Forms.RadioButton()
        Me.radTele = New System.Windows.Forms.RadioButton()
        Me.radBank = New System.Windows.Forms.RadioButton()
        Me.radPost = New System.Windows.Forms.RadioButton()
        Me.myCancel = New CyviVan.MyCommand()
        CType(Me.dgridFound, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupLänder.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.groupTable.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCopy
        '
        resources.ApplyResources(Me.btnCopy, "btnCopy")
        Me.btnCopy.ImageList = Me.ImageList1
        Me.btnCopy.Name = "btnCopy"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "Copy.bmp")
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Name = "Label6"
        '
        'dgridFound
        '
        Me.dgridFound.AllowUserToAddRows = False
        Me.dgridFound.AllowUserToDeleteRows = False
        Me.dgridFound.AllowUserToResizeColumns = False
        Me.dgridFound.AllowUserToResizeRows = False
        resources.ApplyResources(Me.dgridFound, "dgridFound")
        Me.dgridFound.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgridFound.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgridFound.MultiSelect = False
        Me.dgridFound.Name = "dgridFound"
        Me.dgridFound.ReadOnly = True
        Me.dgridFound.RowHeadersVisible = False
        Me.dgridFound.RowTemplate.Height = 24
        Me.dgridFound.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        '
        'groupLänder
        '
        Me.groupLänder.Controls.Add(Me.radCH)
        Me.groupLänder.Controls.Add(Me.radAT)
        Me.groupLänder.Controls.Add(Me.radDE)
        resources.ApplyResources(Me.groupLänder, "groupLänder")
        Me.groupLänder.ForeColor = System.Drawing.Color.Blue
        Me.groupLänder.Name = "groupLänder"
        Me.groupLänder.TabStop = False
        '
        'radCH
        '
        resources.ApplyResources(Me.radCH, "radCH")
        Me.radCH.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radCH.Name = "radCH"
        Me.radCH.UseVisualStyleBackColor = True
        '
        'radAT
        '
        resources.ApplyResources(Me.radAT, "radAT")
        Me.radAT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radAT.Name = "radAT"
        Me.radAT.UseVisualStyleBackColor = True
        '
        'radDE
        '
        resources.ApplyResources(Me.radDE, "radDE")
        Me.radDE.Checked = True
        Me.radDE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radDE.Name = "radDE"
        Me.radDE.TabStop = True
        Me.radDE.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radOrt)
        Me.GroupBox1.Controls.Add(Me.teSearch)
        Me.GroupBox1.Controls.Add(Me.radLZ)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'radOrt
        '
        resources.ApplyResources(Me.radOrt, "radOrt")
        Me.radOrt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radOrt.Name = "radOrt"
        Me.radOrt.UseVisualStyleBackColor = True
        '
        'teSearch
        '
        resources.ApplyResources(Me.teSearch, "teSearch")
        Me.teSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.teSearch.Name = "teSearch"
        '
        'radLZ
        '
        resources.ApplyResources(Me.radLZ, "radLZ")
        Me.radLZ.Checked = True
        Me.radLZ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radLZ.Name = "radLZ"
        Me.radLZ.TabStop = True
        Me.radLZ.UseVisualStyleBackColor = True
        '
        'groupTable
        '
        Me.groupTable.Controls.Add(Me.radISO)
        Me.groupTable.Controls.Add(Me.radTele)
        Me.groupTable.Controls.Add(Me.radBank)
        Me.groupTable.Controls.Add(Me.radPost)
        resources.ApplyResources(Me.groupTable, "groupTable")
        Me.groupTable.ForeColor = System.Drawing.Color.Blue
        Me.groupTable.Name = "groupTable"
        Me.groupTable.TabStop = False
        '
        'radISO
        '
        resources.ApplyResources(Me.radISO, "radISO")
        Me.radISO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radISO.Name = "radISO"
        Me.radISO.UseVisualStyleBackColor = True
        '
        'radTele
        '
        resources.ApplyResources(Me.radTele, "radTele")
        Me.radTele.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radTele.Name = "radTele"
        Me.radTele.UseVisualStyleBackColor = True
        '
        'radBank
        '
        resources.ApplyResources(Me.radBank, "radBank")
        Me.radBank.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radBank.Name = "radBank"
        Me.radBank.UseVisualStyleBackColor = True
        '
        'radPost
        '
        resources.ApplyResources(Me.radPost, "radPost")
        Me.radPost.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radPost.Name = "radPost"
        Me.radPost.UseVisualStyleBackColor = True
        '
        'myCancel
        '
        resources.ApplyResources(Me.myCancel, "myCancel")
        Me.myCancel.Grafik = "CL"
        Me.myCancel.MyText = Nothing
        Me.myCancel.Name = "myCancel"
        '
        'frmAllg_Leitzahl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.groupTable)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.dgridFound)
        Me.Controls.Add(Me.groupLänder)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.myCancel)
        Me.KeyPreview = True
        Me.Name = "frmAllg_Leitzahl"
        CType(Me.dgridFound, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupLänder.ResumeLayout(False)
        Me.groupLänder.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.groupTable.ResumeLayout(False)
        Me.groupTable.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents dgridFound As System.Windows.Forms.DataGridView
    Friend WithEvents groupLänder As System.Windows.Forms.GroupBox
    Friend WithEvents radCH As System.Windows.Forms.RadioButton
    Friend WithEvents radAT As System.Windows.Forms.RadioButton
    Friend WithEvents radDE As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents radOrt As System.Windows.Forms.RadioButton
    Friend WithEvents teSearch As System.Windows.Forms.TextBox
    Friend WithEvents radLZ As System.Windows.Forms.RadioButton
    Friend WithEvents myCancel As CyviVan.MyCommand
    Friend WithEvents groupTable As System.Windows.Forms.GroupBox
    Friend WithEvents radBank As System.Windows.Forms.RadioButton
    Friend WithEvents radPost As System.Windows.Forms.RadioButton
    Friend WithEvents radTele As System.Windows.Forms.RadioButton
    Friend WithEvents radISO As System.Windows.Forms.RadioButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
