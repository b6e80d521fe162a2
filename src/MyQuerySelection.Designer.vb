<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MyQuerySelection
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MyQuerySelection))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.laSelected = New System.Windows.Forms.Label()
        Me.ra5 = New System.Windows.Forms.RadioButton()
        Me.ra4 = New System.Windows.Forms.RadioButton()
        Me.ra2 = New System.Windows.Forms.RadioButton()
        Me.ra3 = New System.Windows.Forms.RadioButton()
        Me.ra1 = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "Alle")
        Me.ImageList1.Images.SetKeyName(1, "Kalender")
        Me.ImageList1.Images.SetKeyName(2, "Aktuelle")
        Me.ImageList1.Images.SetKeyName(3, "Favorit-")
        Me.ImageList1.Images.SetKeyName(4, "Favorit")
        Me.ImageList1.Images.SetKeyName(5, "Auswahl-")
        Me.ImageList1.Images.SetKeyName(6, "Auswahl")
        '
        'laSelected
        '
        resources.ApplyResources(Me.laSelected, "laSelected")
        Me.laSelected.Name = "laSelected"
        '
        'ra5
        '
        resources.ApplyResources(Me.ra5, "ra5")
        Me.ra5.ImageList = Me.ImageList1
        Me.ra5.Name = "ra5"
        Me.ra5.UseVisualStyleBackColor = True
        '
        'ra4
        '
        resources.ApplyResources(Me.ra4, "ra4")
        Me.ra4.ImageList = Me.ImageList1
        Me.ra4.Name = "ra4"
        Me.ra4.UseVisualStyleBackColor = True
        '
        'ra2
        '
        resources.ApplyResources(Me.ra2, "ra2")
        Me.ra2.Name = "ra2"
        Me.ra2.UseVisualStyleBackColor = True
        '
        'ra3
        '
        resources.ApplyResources(Me.ra3, "ra3")
        Me.ra3.Name = "ra3"
        Me.ra3.UseVisualStyleBackColor = True
        '
        'ra1
        '
        resources.ApplyResources(Me.ra1, "ra1")
        Me.ra1.ImageList = Me.ImageList1
        Me.ra1.Name = "ra1"
        Me.ra1.UseVisualStyleBackColor = True
        '
        'MyQuerySelection
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.ra1)
        Me.Controls.Add(Me.ra3)
        Me.Controls.Add(Me.ra2)
        Me.Controls.Add(Me.ra4)
        Me.Controls.Add(Me.ra5)
        Me.Controls.Add(Me.laSelected)
        Me.Name = "MyQuerySelection"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents laSelected As Label
    Friend WithEvents ra5 As RadioButton
    Friend WithEvents ra4 As RadioButton
    Private WithEvents ra2 As RadioButton
    Private WithEvents ra3 As RadioButton
    Friend WithEvents ra1 As RadioButton
End Class
