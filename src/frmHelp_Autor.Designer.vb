<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHelp_Autor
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents laLink As System.Windows.Forms.Label
    Friend WithEvents laMail As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents myCL As MyCommand
    Friend WithEvents picLink As System.Windows.Forms.PictureBox
    Friend WithEvents picMail As System.Windows.Forms.PictureBox

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHelp_Autor))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.laLink = New System.Windows.Forms.Label()
        Me.laMail = New System.Windows.Forms.Label()
        Me.picMail = New System.Windows.Forms.PictureBox()
        Me.picLink = New System.Windows.Forms.PictureBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.myCL = New CyviVan.MyCommand()
        CType(Me.picMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLink, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'laLink
        '
        resources.ApplyResources(Me.laLink, "laLink")
        Me.laLink.BackColor = System.Drawing.Color.Transparent
        Me.laLink.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laLink.Name = "laLink"
        '
        'laMail
        '
        resources.ApplyResources(Me.laMail, "laMail")
        Me.laMail.BackColor = System.Drawing.Color.Transparent
        Me.laMail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.laMail.Name = "laMail"
        '
        'picMail
        '
        Me.picMail.BackColor = System.Drawing.Color.Transparent
        Me.picMail.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.picMail, "picMail")
        Me.picMail.Name = "picMail"
        Me.picMail.TabStop = False
        '
        'picLink
        '
        Me.picLink.BackColor = System.Drawing.Color.Transparent
        Me.picLink.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.picLink, "picLink")
        Me.picLink.Name = "picLink"
        Me.picLink.TabStop = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        '
        'myCL
        '
        resources.ApplyResources(Me.myCL, "myCL")
        Me.myCL.Grafik = "CL"
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        '
        'frmHelp_Autor
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.picLink)
        Me.Controls.Add(Me.picMail)
        Me.Controls.Add(Me.laMail)
        Me.Controls.Add(Me.laLink)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHelp_Autor"
        Me.Opacity = 0.8R
        Me.TopMost = True
        CType(Me.picMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLink, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
