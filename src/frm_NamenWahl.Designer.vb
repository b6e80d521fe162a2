Partial Class frm_NamenWahl
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_NamenWahl))
        Me.Label2 = New System.Windows.Forms.Label
        Me.lisMitgl = New System.Windows.Forms.ListBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnBreiter = New System.Windows.Forms.Button
        Me.btnSchmaler = New System.Windows.Forms.Button
        Me.myOK = New CyviVan.MyCommand
        Me.myCL = New CyviVan.MyCommand
        Me.MyQSelection = New CyviVan.MyQuerySelection
        Me.SuspendLayout()
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'lisMitgl
        '
        resources.ApplyResources(Me.lisMitgl, "lisMitgl")
        Me.lisMitgl.MultiColumn = True
        Me.lisMitgl.Name = "lisMitgl"
        Me.lisMitgl.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "kalender-down.bmp")
        '
        'btnBreiter
        '
        resources.ApplyResources(Me.btnBreiter, "btnBreiter")
        Me.btnBreiter.ImageList = Me.ImageList1
        Me.btnBreiter.Name = "btnBreiter"
        '
        'btnSchmaler
        '
        resources.ApplyResources(Me.btnSchmaler, "btnSchmaler")
        Me.btnSchmaler.ImageList = Me.ImageList1
        Me.btnSchmaler.Name = "btnSchmaler"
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
        resources.ApplyResources(Me.myCL, "myCL")
        Me.myCL.Grafik = "CL"
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        '
        'MyQSelection
        '
        resources.ApplyResources(Me.MyQSelection, "MyQSelection")
        Me.MyQSelection.MyRefValue = 1
        Me.MyQSelection.MyShape = "HR"
        Me.MyQSelection.MyTable = "Mitglieder"
        Me.MyQSelection.Name = "MyQSelection"
        '
        'frm_NamenWahl
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.MyQSelection)
        Me.Controls.Add(Me.btnBreiter)
        Me.Controls.Add(Me.btnSchmaler)
        Me.Controls.Add(Me.lisMitgl)
        Me.Controls.Add(Me.myOK)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.Label2)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frm_NamenWahl"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents myCL As CyviVan.MyCommand
    Friend WithEvents myOK As CyviVan.MyCommand
    Friend WithEvents btnBreiter As System.Windows.Forms.Button
    Friend WithEvents btnSchmaler As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents MyQSelection As CyviVan.MyQuerySelection
    Friend WithEvents lisMitgl As System.Windows.Forms.ListBox
End Class
