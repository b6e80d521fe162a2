<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKB_Select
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKB_Select))
        Me.coxBücher = New System.Windows.Forms.ComboBox
        Me.btnLöschen = New System.Windows.Forms.Button
        Me.btnRename = New System.Windows.Forms.Button
        Me.mybtnOK = New CyviVan.MyCommand
        Me.mybtnCancel = New CyviVan.MyCommand
        Me.SuspendLayout()
        '
        'coxBücher
        '
        Me.coxBücher.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.coxBücher, "coxBücher")
        Me.coxBücher.Name = "coxBücher"
        '
        'btnLöschen
        '
        resources.ApplyResources(Me.btnLöschen, "btnLöschen")
        Me.btnLöschen.Name = "btnLöschen"
        '
        'btnRename
        '
        resources.ApplyResources(Me.btnRename, "btnRename")
        Me.btnRename.Name = "btnRename"
        '
        'mybtnOK
        '
        Me.mybtnOK.Grafik = "OK"
        resources.ApplyResources(Me.mybtnOK, "mybtnOK")
        Me.mybtnOK.MyText = Nothing
        Me.mybtnOK.Name = "mybtnOK"
        '
        'mybtnCancel
        '
        Me.mybtnCancel.Grafik = "CL"
        resources.ApplyResources(Me.mybtnCancel, "mybtnCancel")
        Me.mybtnCancel.MyText = Nothing
        Me.mybtnCancel.Name = "mybtnCancel"
        '
        'frmKB_Select
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.mybtnCancel)
        Me.Controls.Add(Me.mybtnOK)
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.btnLöschen)
        Me.Controls.Add(Me.coxBücher)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKB_Select"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents coxBücher As System.Windows.Forms.ComboBox
    Friend WithEvents btnLöschen As System.Windows.Forms.Button
    Friend WithEvents btnRename As System.Windows.Forms.Button
    Friend WithEvents mybtnOK As CyviVan.MyCommand
    Friend WithEvents mybtnCancel As CyviVan.MyCommand
End Class
