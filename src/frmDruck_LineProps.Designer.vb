<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDruck_LineProps
    Inherits System.Windows.Forms.Form

    'Form ueberschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mybOK As MyCommand
    Friend WithEvents mybCancel As MyCommand
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents updownPen As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnColorRand As System.Windows.Forms.Button
    Friend WithEvents picGrafik As System.Windows.Forms.PictureBox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDruck_LineProps))
        Me.mybOK = New CyviVan.MyCommand()
        Me.mybCancel = New CyviVan.MyCommand()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.updownPen = New System.Windows.Forms.NumericUpDown()
        Me.btnColorRand = New System.Windows.Forms.Button()
        Me.picGrafik = New System.Windows.Forms.PictureBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        CType(Me.updownPen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picGrafik, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mybOK
        '
        Me.mybOK.Grafik = "OK"
        resources.ApplyResources(Me.mybOK, "mybOK")
        Me.mybOK.MyText = Nothing
        Me.mybOK.Name = "mybOK"
        '
        'mybCancel
        '
        Me.mybCancel.Grafik = "CL"
        resources.ApplyResources(Me.mybCancel, "mybCancel")
        Me.mybCancel.MyText = Nothing
        Me.mybCancel.Name = "mybCancel"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'updownPen
        '
        resources.ApplyResources(Me.updownPen, "updownPen")
        Me.updownPen.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.updownPen.Name = "updownPen"
        Me.updownPen.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'btnColorRand
        '
        resources.ApplyResources(Me.btnColorRand, "btnColorRand")
        Me.btnColorRand.Name = "btnColorRand"
        '
        'picGrafik
        '
        resources.ApplyResources(Me.picGrafik, "picGrafik")
        Me.picGrafik.Name = "picGrafik"
        Me.picGrafik.TabStop = False
        '
        'frmDruck_LineProps
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.picGrafik)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.updownPen)
        Me.Controls.Add(Me.btnColorRand)
        Me.Controls.Add(Me.mybOK)
        Me.Controls.Add(Me.mybCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "frmDruck_LineProps"
        CType(Me.updownPen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picGrafik, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
