<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMG_SOLLmIST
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMG_SOLLmIST))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.coxSOLLIST = New System.Windows.Forms.ComboBox()
        Me.chBack = New System.Windows.Forms.CheckBox()
        Me.myOK = New CyviVan.MyCommand()
        Me.myCL = New CyviVan.MyCommand()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'coxSOLLIST
        '
        resources.ApplyResources(Me.coxSOLLIST, "coxSOLLIST")
        Me.coxSOLLIST.Name = "coxSOLLIST"
        '
        'chBack
        '
        resources.ApplyResources(Me.chBack, "chBack")
        Me.chBack.Name = "chBack"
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
        'frmDB_SOLLmIST
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.myOK)
        Me.Controls.Add(Me.chBack)
        Me.Controls.Add(Me.coxSOLLIST)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "frmDB_SOLLmIST"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents coxSOLLIST As System.Windows.Forms.ComboBox
    Friend WithEvents chBack As System.Windows.Forms.CheckBox
    Friend WithEvents myOK As CyviVan.MyCommand
    Friend WithEvents myCL As CyviVan.MyCommand
End Class
