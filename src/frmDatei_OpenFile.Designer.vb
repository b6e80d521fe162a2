<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatei_OpenFile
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatei_OpenFile))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.laDatabase = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lisLastDB = New System.Windows.Forms.ListBox()
        Me.btnOpenFile = New System.Windows.Forms.Button()
        Me.texDatabase = New System.Windows.Forms.TextBox()
        Me.radServer = New System.Windows.Forms.RadioButton()
        Me.radLocal = New System.Windows.Forms.RadioButton()
        Me.texPasswd = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.texUser = New System.Windows.Forms.TextBox()
        Me.laUser = New System.Windows.Forms.Label()
        Me.laHost = New System.Windows.Forms.Label()
        Me.texHost = New System.Windows.Forms.TextBox()
        Me.checkStore = New System.Windows.Forms.CheckBox()
        Me.texPort = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.laWarning = New System.Windows.Forms.Label()
        Me.MyOK = New CyviVan.MyCommand()
        Me.MyCL = New CyviVan.MyCommand()
        Me.LabWingolf = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "Local.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Server.bmp")
        Me.ImageList1.Images.SetKeyName(2, "wingolf logo.bmp")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "Datenbank"
        '
        'SaveFileDialog1
        '
        resources.ApplyResources(Me.SaveFileDialog1, "SaveFileDialog1")
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.TabStop = False
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'laDatabase
        '
        resources.ApplyResources(Me.laDatabase, "laDatabase")
        Me.laDatabase.Name = "laDatabase"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lisLastDB
        '
        resources.ApplyResources(Me.lisLastDB, "lisLastDB")
        Me.lisLastDB.FormattingEnabled = True
        Me.lisLastDB.Name = "lisLastDB"
        Me.lisLastDB.TabStop = False
        '
        'btnOpenFile
        '
        resources.ApplyResources(Me.btnOpenFile, "btnOpenFile")
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.TabStop = False
        Me.btnOpenFile.UseVisualStyleBackColor = True
        '
        'texDatabase
        '
        resources.ApplyResources(Me.texDatabase, "texDatabase")
        Me.texDatabase.Name = "texDatabase"
        '
        'radServer
        '
        resources.ApplyResources(Me.radServer, "radServer")
        Me.radServer.ImageList = Me.ImageList1
        Me.radServer.Name = "radServer"
        Me.radServer.UseVisualStyleBackColor = True
        '
        'radLocal
        '
        resources.ApplyResources(Me.radLocal, "radLocal")
        Me.radLocal.Checked = True
        Me.radLocal.ImageList = Me.ImageList1
        Me.radLocal.Name = "radLocal"
        Me.radLocal.TabStop = True
        Me.radLocal.UseVisualStyleBackColor = True
        '
        'texPasswd
        '
        resources.ApplyResources(Me.texPasswd, "texPasswd")
        Me.texPasswd.Name = "texPasswd"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'texUser
        '
        resources.ApplyResources(Me.texUser, "texUser")
        Me.texUser.Name = "texUser"
        '
        'laUser
        '
        resources.ApplyResources(Me.laUser, "laUser")
        Me.laUser.Name = "laUser"
        '
        'laHost
        '
        resources.ApplyResources(Me.laHost, "laHost")
        Me.laHost.Name = "laHost"
        '
        'texHost
        '
        resources.ApplyResources(Me.texHost, "texHost")
        Me.texHost.Name = "texHost"
        '
        'checkStore
        '
        resources.ApplyResources(Me.checkStore, "checkStore")
        Me.checkStore.Checked = True
        Me.checkStore.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkStore.Name = "checkStore"
        Me.checkStore.UseVisualStyleBackColor = True
        '
        'texPort
        '
        resources.ApplyResources(Me.texPort, "texPort")
        Me.texPort.Name = "texPort"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.laWarning)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.texPort)
        Me.Panel1.Controls.Add(Me.checkStore)
        Me.Panel1.Controls.Add(Me.texHost)
        Me.Panel1.Controls.Add(Me.laHost)
        Me.Panel1.Controls.Add(Me.laUser)
        Me.Panel1.Controls.Add(Me.texUser)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.texPasswd)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'laWarning
        '
        resources.ApplyResources(Me.laWarning, "laWarning")
        Me.laWarning.ForeColor = System.Drawing.Color.Red
        Me.laWarning.Name = "laWarning"
        '
        'MyOK
        '
        resources.ApplyResources(Me.MyOK, "MyOK")
        Me.MyOK.Grafik = "OK"
        Me.MyOK.MyText = Nothing
        Me.MyOK.Name = "MyOK"
        '
        'MyCL
        '
        resources.ApplyResources(Me.MyCL, "MyCL")
        Me.MyCL.Grafik = "CL"
        Me.MyCL.MyText = Nothing
        Me.MyCL.Name = "MyCL"
        '
        'LabWingolf
        '
        resources.ApplyResources(Me.LabWingolf, "LabWingolf")
        Me.LabWingolf.ImageList = Me.ImageList1
        Me.LabWingolf.Name = "LabWingolf"
        '
        'frmDatei_OpenFile
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.LabWingolf)
        Me.Controls.Add(Me.MyOK)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.laDatabase)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lisLastDB)
        Me.Controls.Add(Me.btnOpenFile)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MyCL)
        Me.Controls.Add(Me.texDatabase)
        Me.Controls.Add(Me.radServer)
        Me.Controls.Add(Me.radLocal)
        Me.MaximizeBox = False
        Me.Name = "frmDatei_OpenFile"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As Windows.Forms.ImageList
    Friend WithEvents OpenFileDialog1 As Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As Windows.Forms.SaveFileDialog
    Friend WithEvents MyOK As MyCommand
    Friend WithEvents btnDelete As Windows.Forms.Button
    Friend WithEvents laDatabase As Windows.Forms.Label
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents lisLastDB As Windows.Forms.ListBox
    Friend WithEvents btnOpenFile As Windows.Forms.Button
    Friend WithEvents MyCL As MyCommand
    Friend WithEvents texDatabase As Windows.Forms.TextBox
    Friend WithEvents radServer As Windows.Forms.RadioButton
    Friend WithEvents radLocal As Windows.Forms.RadioButton
    Friend WithEvents laWarning As Windows.Forms.Label
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents texPort As Windows.Forms.TextBox
    Friend WithEvents checkStore As Windows.Forms.CheckBox
    Friend WithEvents texHost As Windows.Forms.TextBox
    Friend WithEvents laHost As Windows.Forms.Label
    Friend WithEvents laUser As Windows.Forms.Label
    Friend WithEvents texUser As Windows.Forms.TextBox
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents texPasswd As Windows.Forms.TextBox
    Friend WithEvents LabWingolf As Windows.Forms.Label
End Class
