<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnlagen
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAnlagen))
        Me.lisAnlagen = New System.Windows.Forms.ListBox()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lisDateien = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.laOrdner = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnOrdner = New System.Windows.Forms.Button()
        Me.btnDELETE = New System.Windows.Forms.Button()
        Me.btnADD = New System.Windows.Forms.Button()
        Me.myCL = New CyviVan.MyCommand()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lisAnlagen
        '
        resources.ApplyResources(Me.lisAnlagen, "lisAnlagen")
        Me.lisAnlagen.Name = "lisAnlagen"
        '
        'btnOpen
        '
        resources.ApplyResources(Me.btnOpen, "btnOpen")
        Me.btnOpen.ImageList = Me.ImageList1
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "ArrowGreyRightRight.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ArrowGreyLeftLeft.bmp")
        Me.ImageList1.Images.SetKeyName(2, "FileOpen.bmp")
        '
        'lisDateien
        '
        resources.ApplyResources(Me.lisDateien, "lisDateien")
        Me.lisDateien.Name = "lisDateien"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lisDateien)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'laOrdner
        '
        resources.ApplyResources(Me.laOrdner, "laOrdner")
        Me.laOrdner.Name = "laOrdner"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lisAnlagen)
        Me.GroupBox2.Controls.Add(Me.btnOpen)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'btnOrdner
        '
        resources.ApplyResources(Me.btnOrdner, "btnOrdner")
        Me.btnOrdner.Name = "btnOrdner"
        Me.btnOrdner.UseVisualStyleBackColor = True
        '
        'btnDELETE
        '
        resources.ApplyResources(Me.btnDELETE, "btnDELETE")
        Me.btnDELETE.ImageList = Me.ImageList1
        Me.btnDELETE.Name = "btnDELETE"
        Me.btnDELETE.UseVisualStyleBackColor = True
        '
        'btnADD
        '
        resources.ApplyResources(Me.btnADD, "btnADD")
        Me.btnADD.ImageList = Me.ImageList1
        Me.btnADD.Name = "btnADD"
        Me.btnADD.UseVisualStyleBackColor = True
        '
        'myCL
        '
        resources.ApplyResources(Me.myCL, "myCL")
        Me.myCL.Grafik = "CL"
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        '
        'frmAnlagen
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnDELETE)
        Me.Controls.Add(Me.btnADD)
        Me.Controls.Add(Me.btnOrdner)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.laOrdner)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.myCL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAnlagen"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lisAnlagen As ListBox
    Friend WithEvents myCL As MyCommand
    Friend WithEvents btnOpen As Button
    Friend WithEvents lisDateien As ListBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents laOrdner As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents btnOrdner As Button
    Friend WithEvents btnDELETE As Button
    Friend WithEvents btnADD As Button
    Friend WithEvents ImageList1 As ImageList
End Class
