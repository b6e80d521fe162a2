Partial Class frm_StartFirst
    Inherits System.Windows.Forms.Form

    'Überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents laText1 As System.Windows.Forms.Label
    Friend WithEvents laText2 As System.Windows.Forms.Label
    Friend WithEvents myCL As MyCommand
    Friend WithEvents picStrauss As System.Windows.Forms.PictureBox
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Zum Ändern kann das Windows Form-Designer verwendet werden.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_StartFirst))
        Me.laText1 = New System.Windows.Forms.Label()
        Me.laText2 = New System.Windows.Forms.Label()
        Me.picStrauss = New System.Windows.Forms.PictureBox()
        Me.myCL = New CyviVan.MyCommand()
        CType(Me.picStrauss, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'laText1
        '
        resources.ApplyResources(Me.laText1, "laText1")
        Me.laText1.ForeColor = System.Drawing.Color.Navy
        Me.laText1.Name = "laText1"
        '
        'laText2
        '
        resources.ApplyResources(Me.laText2, "laText2")
        Me.laText2.ForeColor = System.Drawing.Color.Navy
        Me.laText2.Name = "laText2"
        '
        'picStrauss
        '
        resources.ApplyResources(Me.picStrauss, "picStrauss")
        Me.picStrauss.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picStrauss.Name = "picStrauss"
        Me.picStrauss.TabStop = False
        '
        'myCL
        '
        resources.ApplyResources(Me.myCL, "myCL")
        Me.myCL.Grafik = "CL"
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        '
        'frm_StartFirst
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Controls.Add(Me.picStrauss)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.laText2)
        Me.Controls.Add(Me.laText1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_StartFirst"
        Me.TopMost = True
        CType(Me.picStrauss, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
