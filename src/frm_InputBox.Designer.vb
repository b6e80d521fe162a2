<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Inputbox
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

    Friend WithEvents laQuestion As System.Windows.Forms.Label
    Friend WithEvents teInput As System.Windows.Forms.TextBox
    Friend WithEvents myOK As Global.CyviVan.MyCommand
    Friend WithEvents picView As System.Windows.Forms.PictureBox
    Friend WithEvents myCL As Global.CyviVan.MyCommand

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Inputbox))
        Me.laQuestion = New System.Windows.Forms.Label()
        Me.teInput = New System.Windows.Forms.TextBox()
        Me.myCL = New Global.CyviVan.MyCommand()
        Me.myOK = New Global.CyviVan.MyCommand()
        Me.picView = New System.Windows.Forms.PictureBox()
        CType(Me.picView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'laQuestion
        '
        resources.ApplyResources(Me.laQuestion, "laQuestion")
        Me.laQuestion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.laQuestion.Name = "laQuestion"
        '
        'teInput
        '
        resources.ApplyResources(Me.teInput, "teInput")
        Me.teInput.ForeColor = System.Drawing.Color.Red
        Me.teInput.Name = "teInput"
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
        'picView
        '
        resources.ApplyResources(Me.picView, "picView")
        Me.picView.Name = "picView"
        Me.picView.TabStop = False
        '
        'frm_Inputbox
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.picView)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.myOK)
        Me.Controls.Add(Me.teInput)
        Me.Controls.Add(Me.laQuestion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Inputbox"
        Me.TopMost = True
        CType(Me.picView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
