<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Progress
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Progress))
        Me.ProgBar = New System.Windows.Forms.ProgressBar
        Me.MyCL = New CyviVan.MyCommand
        Me.laFertig = New System.Windows.Forms.Label
        Me.listAction = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'ProgBar
        '
        resources.ApplyResources(Me.ProgBar, "ProgBar")
        Me.ProgBar.Name = "ProgBar"
        '
        'MyCL
        '
        resources.ApplyResources(Me.MyCL, "MyCL")
        Me.MyCL.Grafik = "CL"
        Me.MyCL.MyText = Nothing
        Me.MyCL.Name = "MyCL"
        '
        'laFertig
        '
        resources.ApplyResources(Me.laFertig, "laFertig")
        Me.laFertig.Name = "laFertig"
        '
        'listAction
        '
        resources.ApplyResources(Me.listAction, "listAction")
        Me.listAction.FormattingEnabled = True
        Me.listAction.Name = "listAction"
        '
        'frm_Progress
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.listAction)
        Me.Controls.Add(Me.laFertig)
        Me.Controls.Add(Me.MyCL)
        Me.Controls.Add(Me.ProgBar)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Progress"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents MyCL As CyviVan.MyCommand
    Friend WithEvents laFertig As System.Windows.Forms.Label
    Friend WithEvents listAction As System.Windows.Forms.ListBox
End Class
