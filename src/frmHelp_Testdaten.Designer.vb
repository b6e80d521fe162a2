<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHelp_Testdaten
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

    Friend WithEvents myCL As MyCommand
    Friend WithEvents progBar As System.Windows.Forms.ProgressBar
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents picLeute As System.Windows.Forms.PictureBox
    Friend WithEvents teMitglieder As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents picGeld As System.Windows.Forms.PictureBox
    Friend WithEvents teBuchungen As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents picFlower As System.Windows.Forms.PictureBox
    Friend WithEvents myOK As MyCommand
    Friend WithEvents checkKleingarten As System.Windows.Forms.CheckBox
    '''<summary>
    '''    Benötigte Methode für die Designerunterstützung. Der Inhalt
    '''    der Methode darf nicht mit dem Code-Editor geändert werden.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHelp_Testdaten))
        Me.progBar = New System.Windows.Forms.ProgressBar()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.picGeld = New System.Windows.Forms.PictureBox()
        Me.teBuchungen = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.picLeute = New System.Windows.Forms.PictureBox()
        Me.teMitglieder = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.checkKleingarten = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.picFlower = New System.Windows.Forms.PictureBox()
        Me.myOK = New CyviVan.MyCommand()
        Me.myCL = New CyviVan.MyCommand()
        Me.GroupBox3.SuspendLayout()
        CType(Me.picGeld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLeute, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.picFlower, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'progBar
        '
        resources.ApplyResources(Me.progBar, "progBar")
        Me.progBar.Name = "progBar"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "flower.bmp")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.picGeld)
        Me.GroupBox3.Controls.Add(Me.teBuchungen)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.picLeute)
        Me.GroupBox3.Controls.Add(Me.teMitglieder)
        Me.GroupBox3.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'picGeld
        '
        resources.ApplyResources(Me.picGeld, "picGeld")
        Me.picGeld.Name = "picGeld"
        Me.picGeld.TabStop = False
        '
        'teBuchungen
        '
        resources.ApplyResources(Me.teBuchungen, "teBuchungen")
        Me.teBuchungen.Name = "teBuchungen"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'picLeute
        '
        resources.ApplyResources(Me.picLeute, "picLeute")
        Me.picLeute.Name = "picLeute"
        Me.picLeute.TabStop = False
        '
        'teMitglieder
        '
        resources.ApplyResources(Me.teMitglieder, "teMitglieder")
        Me.teMitglieder.Name = "teMitglieder"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.checkKleingarten)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.picFlower)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'checkKleingarten
        '
        resources.ApplyResources(Me.checkKleingarten, "checkKleingarten")
        Me.checkKleingarten.Name = "checkKleingarten"
        Me.checkKleingarten.UseVisualStyleBackColor = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'picFlower
        '
        resources.ApplyResources(Me.picFlower, "picFlower")
        Me.picFlower.Name = "picFlower"
        Me.picFlower.TabStop = False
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
        'frmHelp_Testdaten
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.myOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.progBar)
        Me.Controls.Add(Me.myCL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHelp_Testdaten"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.picGeld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLeute, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.picFlower, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
