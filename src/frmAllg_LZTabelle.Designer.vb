<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAllg_LZTabelle
  Inherits System.Windows.Forms.Form

  'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAllg_LZTabelle))
    Me.dgridLZ = New System.Windows.Forms.DataGridView()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.Panel2 = New System.Windows.Forms.Panel()
    Me.MyCL = New CyviVan.MyCommand()
    Me.MyOK = New CyviVan.MyCommand()
    CType(Me.dgridLZ, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Panel1.SuspendLayout()
    Me.Panel2.SuspendLayout()
    Me.SuspendLayout()
    '
    'dgridLZ
    '
    Me.dgridLZ.AllowUserToResizeRows = False
    Me.dgridLZ.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    resources.ApplyResources(Me.dgridLZ, "dgridLZ")
    Me.dgridLZ.Name = "dgridLZ"
    Me.dgridLZ.RowHeadersVisible = False
    Me.dgridLZ.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.MyOK)
    Me.Panel1.Controls.Add(Me.MyCL)
    resources.ApplyResources(Me.Panel1, "Panel1")
    Me.Panel1.Name = "Panel1"
    '
    'Panel2
    '
    Me.Panel2.Controls.Add(Me.dgridLZ)
    resources.ApplyResources(Me.Panel2, "Panel2")
    Me.Panel2.Name = "Panel2"
    '
    'MyCL
    '
    resources.ApplyResources(Me.MyCL, "MyCL")
    Me.MyCL.Grafik = "CL"
    Me.MyCL.MyText = Nothing
    Me.MyCL.Name = "MyCL"
    '
    'MyOK
    '
    resources.ApplyResources(Me.MyOK, "MyOK")
    Me.MyOK.Grafik = "OK"
    Me.MyOK.MyText = Nothing
    Me.MyOK.Name = "MyOK"
    '
    'frmAllg_LZTabelle
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    resources.ApplyResources(Me, "$this")
    Me.Controls.Add(Me.Panel2)
    Me.Controls.Add(Me.Panel1)
    Me.KeyPreview = True
    Me.Name = "frmAllg_LZTabelle"
    CType(Me.dgridLZ, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Panel1.ResumeLayout(False)
    Me.Panel2.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents dgridLZ As System.Windows.Forms.DataGridView
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents Panel2 As System.Windows.Forms.Panel
  Friend WithEvents MyCL As CyviVan.MyCommand
  Friend WithEvents MyOK As CyviVan.MyCommand
End Class
