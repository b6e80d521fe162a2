<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKB_KontPos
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKB_KontPos))
        Me.datgridKoPo = New System.Windows.Forms.DataGridView
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnGridToRSet = New System.Windows.Forms.Button
        Me.btnGrafSum = New System.Windows.Forms.Button
        Me.btnGraf = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.groupFolge = New System.Windows.Forms.GroupBox
        Me.btnDown = New System.Windows.Forms.Button
        Me.btnUp = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.groupEdit = New System.Windows.Forms.GroupBox
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnInsert = New System.Windows.Forms.Button
        Me.btnUmbuchen = New System.Windows.Forms.Button
        Me.chKontonummer = New System.Windows.Forms.CheckBox
        Me.btnCopyPlan = New System.Windows.Forms.Button
        Me.MyBtnOK = New CyviVan.MyCommand
        CType(Me.datgridKoPo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupFolge.SuspendLayout()
        Me.groupEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'datgridKoPo
        '
        Me.datgridKoPo.AllowUserToAddRows = False
        Me.datgridKoPo.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.datgridKoPo, "datgridKoPo")
        Me.datgridKoPo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.datgridKoPo.Name = "datgridKoPo"
        Me.datgridKoPo.RowTemplate.Height = 24
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'btnGridToRSet
        '
        resources.ApplyResources(Me.btnGridToRSet, "btnGridToRSet")
        Me.btnGridToRSet.Name = "btnGridToRSet"
        '
        'btnGrafSum
        '
        resources.ApplyResources(Me.btnGrafSum, "btnGrafSum")
        Me.btnGrafSum.Name = "btnGrafSum"
        '
        'btnGraf
        '
        resources.ApplyResources(Me.btnGraf, "btnGraf")
        Me.btnGraf.Name = "btnGraf"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "ArrowUp.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ArrowDown.bmp")
        '
        'groupFolge
        '
        resources.ApplyResources(Me.groupFolge, "groupFolge")
        Me.groupFolge.Controls.Add(Me.btnDown)
        Me.groupFolge.Controls.Add(Me.btnUp)
        Me.groupFolge.Controls.Add(Me.Label1)
        Me.groupFolge.Name = "groupFolge"
        Me.groupFolge.TabStop = False
        '
        'btnDown
        '
        resources.ApplyResources(Me.btnDown, "btnDown")
        Me.btnDown.ImageList = Me.ImageList1
        Me.btnDown.Name = "btnDown"
        Me.btnDown.UseVisualStyleBackColor = True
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
        'groupEdit
        '
        resources.ApplyResources(Me.groupEdit, "groupEdit")
        Me.groupEdit.Controls.Add(Me.btnDelete)
        Me.groupEdit.Controls.Add(Me.btnInsert)
        Me.groupEdit.Name = "groupEdit"
        Me.groupEdit.TabStop = False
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
        'btnUmbuchen
        '
        resources.ApplyResources(Me.btnUmbuchen, "btnUmbuchen")
        Me.btnUmbuchen.Name = "btnUmbuchen"
        '
        'chKontonummer
        '
        resources.ApplyResources(Me.chKontonummer, "chKontonummer")
        Me.chKontonummer.Name = "chKontonummer"
        Me.chKontonummer.UseVisualStyleBackColor = True
        '
        'btnCopyPlan
        '
        resources.ApplyResources(Me.btnCopyPlan, "btnCopyPlan")
        Me.btnCopyPlan.ImageList = Me.ImageList1
        Me.btnCopyPlan.Name = "btnCopyPlan"
        Me.btnCopyPlan.UseVisualStyleBackColor = True
        '
        'MyBtnOK
        '
        resources.ApplyResources(Me.MyBtnOK, "MyBtnOK")
        Me.MyBtnOK.Grafik = "CL"
        Me.MyBtnOK.MyText = Nothing
        Me.MyBtnOK.Name = "MyBtnOK"
        '
        'frmKB_KontPos
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnCopyPlan)
        Me.Controls.Add(Me.chKontonummer)
        Me.Controls.Add(Me.btnUmbuchen)
        Me.Controls.Add(Me.groupEdit)
        Me.Controls.Add(Me.groupFolge)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnGridToRSet)
        Me.Controls.Add(Me.MyBtnOK)
        Me.Controls.Add(Me.btnGrafSum)
        Me.Controls.Add(Me.btnGraf)
        Me.Controls.Add(Me.datgridKoPo)
        Me.Name = "frmKB_KontPos"
        CType(Me.datgridKoPo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupFolge.ResumeLayout(False)
        Me.groupFolge.PerformLayout()
        Me.groupEdit.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents datgridKoPo As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnGridToRSet As System.Windows.Forms.Button
    Friend WithEvents MyBtnOK As CyviVan.MyCommand
    Friend WithEvents btnGrafSum As System.Windows.Forms.Button
    Friend WithEvents btnGraf As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents groupFolge As System.Windows.Forms.GroupBox
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents groupEdit As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnInsert As System.Windows.Forms.Button
    Friend WithEvents btnUmbuchen As System.Windows.Forms.Button
    Friend WithEvents chKontonummer As System.Windows.Forms.CheckBox
    Friend WithEvents btnCopyPlan As System.Windows.Forms.Button
End Class
