<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmST_LCode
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmST_LCode))
        Me.radAT = New System.Windows.Forms.RadioButton()
        Me.radDE = New System.Windows.Forms.RadioButton()
        Me.radCH = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.myOK = New CyviVan.MyCommand()
        Me.myCL = New CyviVan.MyCommand()
        Me.SuspendLayout()
        '
        'radAT
        '
        resources.ApplyResources(Me.radAT, "radAT")
        Me.radAT.Name = "radAT"
        '
        'radDE
        '
        resources.ApplyResources(Me.radDE, "radDE")
        Me.radDE.Checked = True
        Me.radDE.Name = "radDE"
        Me.radDE.TabStop = True
        '
        'radCH
        '
        resources.ApplyResources(Me.radCH, "radCH")
        Me.radCH.Name = "radCH"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'myOK
        '
        Me.myOK.Grafik = "OK"
        resources.ApplyResources(Me.myOK, "myOK")
        Me.myOK.MyText = Nothing
        Me.myOK.Name = "myOK"
        '
        'myCL
        '
        Me.myCL.Grafik = "CL"
        resources.ApplyResources(Me.myCL, "myCL")
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        '
        'frmST_LCode
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.myOK)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.radAT)
        Me.Controls.Add(Me.radDE)
        Me.Controls.Add(Me.radCH)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmST_LCode"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents radAT As System.Windows.Forms.RadioButton
    Friend WithEvents radDE As System.Windows.Forms.RadioButton
    Friend WithEvents radCH As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents myCL As MyCommand
    Friend WithEvents myOK As MyCommand
End Class
