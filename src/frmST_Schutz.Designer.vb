<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmST_Schutz
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents teAltPW As System.Windows.Forms.TextBox
    Friend WithEvents teNeuPW As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents teKonPW As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents myCL As MyCommand
    Friend WithEvents checkView As System.Windows.Forms.CheckBox
    Friend WithEvents myOK As MyCommand

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmST_Schutz))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.teAltPW = New System.Windows.Forms.TextBox()
        Me.teNeuPW = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.teKonPW = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.checkView = New System.Windows.Forms.CheckBox()
        Me.myOK = New CyviVan.MyCommand()
        Me.myCL = New CyviVan.MyCommand()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'teAltPW
        '
        resources.ApplyResources(Me.teAltPW, "teAltPW")
        Me.teAltPW.ForeColor = System.Drawing.Color.Red
        Me.teAltPW.Name = "teAltPW"
        Me.teAltPW.UseSystemPasswordChar = True
        '
        'teNeuPW
        '
        Me.teNeuPW.AutoCompleteCustomSource.AddRange(New String() {resources.GetString("teNeuPW.AutoCompleteCustomSource")})
        resources.ApplyResources(Me.teNeuPW, "teNeuPW")
        Me.teNeuPW.ForeColor = System.Drawing.Color.Red
        Me.teNeuPW.Name = "teNeuPW"
        Me.teNeuPW.UseSystemPasswordChar = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'teKonPW
        '
        resources.ApplyResources(Me.teKonPW, "teKonPW")
        Me.teKonPW.ForeColor = System.Drawing.Color.Red
        Me.teKonPW.Name = "teKonPW"
        Me.teKonPW.UseSystemPasswordChar = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'checkView
        '
        resources.ApplyResources(Me.checkView, "checkView")
        Me.checkView.Name = "checkView"
        Me.checkView.UseVisualStyleBackColor = True
        '
        'myOK
        '
        resources.ApplyResources(Me.myOK, "myOK")
        Me.myOK.Grafik = "OK"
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
        'frmST_Schutz
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.checkView)
        Me.Controls.Add(Me.myOK)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.teKonPW)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.teNeuPW)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.teAltPW)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmST_Schutz"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
