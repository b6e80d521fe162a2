<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMG_Serienbrief
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMG_Serienbrief))
        Me.btnRight = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnLeft = New System.Windows.Forms.Button()
        Me.liAusgeben = New System.Windows.Forms.ListBox()
        Me.lisFields = New System.Windows.Forms.ListBox()
        Me.texFName = New System.Windows.Forms.TextBox()
        Me.btnFile = New System.Windows.Forms.Button()
        Me.liRelation = New System.Windows.Forms.ListBox()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnEditor = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnBeispiele = New System.Windows.Forms.Button()
        Me.texStoredSerie = New System.Windows.Forms.TextBox()
        Me.lisStoredSerien = New System.Windows.Forms.ListBox()
        Me.btnQuerySave = New System.Windows.Forms.Button()
        Me.btnQueryDelete = New System.Windows.Forms.Button()
        Me.laAbfrage = New System.Windows.Forms.Label()
        Me.laCount = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MyQSelection = New CyviVan.MyQuerySelection()
        Me.mycoAbbr = New CyviVan.MyCommand()
        Me.checkReverse = New System.Windows.Forms.CheckBox()
        Me.checkRelOnly = New System.Windows.Forms.CheckBox()
        Me.laBriefe = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.laEinstellung = New System.Windows.Forms.Label()
        Me.laCSVChar = New System.Windows.Forms.Label()
        Me.laCSVCharacter = New System.Windows.Forms.Label()
        Me.laEncode = New System.Windows.Forms.Label()
        Me.laCodierung = New System.Windows.Forms.Label()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnRight
        '
        resources.ApplyResources(Me.btnRight, "btnRight")
        Me.btnRight.ImageList = Me.ImageList1
        Me.btnRight.Name = "btnRight"
        Me.btnRight.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "ArrowGreyRightRight.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ArrowGreyLeftLeft.bmp")
        Me.ImageList1.Images.SetKeyName(2, "ArrowUp.bmp")
        Me.ImageList1.Images.SetKeyName(3, "ArrowDown.bmp")
        Me.ImageList1.Images.SetKeyName(4, "FileOpen.bmp")
        '
        'btnLeft
        '
        resources.ApplyResources(Me.btnLeft, "btnLeft")
        Me.btnLeft.ImageList = Me.ImageList1
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.UseVisualStyleBackColor = True
        '
        'liAusgeben
        '
        resources.ApplyResources(Me.liAusgeben, "liAusgeben")
        Me.liAusgeben.Name = "liAusgeben"
        '
        'lisFields
        '
        resources.ApplyResources(Me.lisFields, "lisFields")
        Me.lisFields.Name = "lisFields"
        '
        'texFName
        '
        resources.ApplyResources(Me.texFName, "texFName")
        Me.texFName.Name = "texFName"
        '
        'btnFile
        '
        resources.ApplyResources(Me.btnFile, "btnFile")
        Me.btnFile.ImageList = Me.ImageList1
        Me.btnFile.Name = "btnFile"
        '
        'liRelation
        '
        resources.ApplyResources(Me.liRelation, "liRelation")
        Me.liRelation.Name = "liRelation"
        '
        'btnDown
        '
        resources.ApplyResources(Me.btnDown, "btnDown")
        Me.btnDown.ImageList = Me.ImageList1
        Me.btnDown.Name = "btnDown"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        resources.ApplyResources(Me.btnUp, "btnUp")
        Me.btnUp.ImageList = Me.ImageList1
        Me.btnUp.Name = "btnUp"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'btnEditor
        '
        resources.ApplyResources(Me.btnEditor, "btnEditor")
        Me.btnEditor.Name = "btnEditor"
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnBeispiele)
        Me.GroupBox3.Controls.Add(Me.texStoredSerie)
        Me.GroupBox3.Controls.Add(Me.lisStoredSerien)
        Me.GroupBox3.Controls.Add(Me.btnQuerySave)
        Me.GroupBox3.Controls.Add(Me.btnQueryDelete)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'btnBeispiele
        '
        resources.ApplyResources(Me.btnBeispiele, "btnBeispiele")
        Me.btnBeispiele.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBeispiele.Name = "btnBeispiele"
        '
        'texStoredSerie
        '
        resources.ApplyResources(Me.texStoredSerie, "texStoredSerie")
        Me.texStoredSerie.Name = "texStoredSerie"
        '
        'lisStoredSerien
        '
        resources.ApplyResources(Me.lisStoredSerien, "lisStoredSerien")
        Me.lisStoredSerien.Name = "lisStoredSerien"
        '
        'btnQuerySave
        '
        resources.ApplyResources(Me.btnQuerySave, "btnQuerySave")
        Me.btnQuerySave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnQuerySave.Name = "btnQuerySave"
        '
        'btnQueryDelete
        '
        resources.ApplyResources(Me.btnQueryDelete, "btnQueryDelete")
        Me.btnQueryDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnQueryDelete.Name = "btnQueryDelete"
        '
        'laAbfrage
        '
        resources.ApplyResources(Me.laAbfrage, "laAbfrage")
        Me.laAbfrage.Name = "laAbfrage"
        Me.laAbfrage.Tag = ""
        '
        'laCount
        '
        resources.ApplyResources(Me.laCount, "laCount")
        Me.laCount.BackColor = System.Drawing.SystemColors.Control
        Me.laCount.Name = "laCount"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'MyQSelection
        '
        resources.ApplyResources(Me.MyQSelection, "MyQSelection")
        Me.MyQSelection.MyRefValue = 1
        Me.MyQSelection.MyShape = "HU"
        Me.MyQSelection.MyTable = "Mitglieder"
        Me.MyQSelection.Name = "MyQSelection"
        '
        'mycoAbbr
        '
        Me.mycoAbbr.Grafik = "CL"
        resources.ApplyResources(Me.mycoAbbr, "mycoAbbr")
        Me.mycoAbbr.MyText = Nothing
        Me.mycoAbbr.Name = "mycoAbbr"
        '
        'checkReverse
        '
        resources.ApplyResources(Me.checkReverse, "checkReverse")
        Me.checkReverse.Name = "checkReverse"
        Me.checkReverse.UseVisualStyleBackColor = True
        '
        'checkRelOnly
        '
        resources.ApplyResources(Me.checkRelOnly, "checkRelOnly")
        Me.checkRelOnly.Name = "checkRelOnly"
        Me.checkRelOnly.UseVisualStyleBackColor = True
        '
        'laBriefe
        '
        resources.ApplyResources(Me.laBriefe, "laBriefe")
        Me.laBriefe.BackColor = System.Drawing.SystemColors.Control
        Me.laBriefe.Name = "laBriefe"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'laEinstellung
        '
        resources.ApplyResources(Me.laEinstellung, "laEinstellung")
        Me.laEinstellung.Name = "laEinstellung"
        '
        'laCSVChar
        '
        resources.ApplyResources(Me.laCSVChar, "laCSVChar")
        Me.laCSVChar.BackColor = System.Drawing.SystemColors.Control
        Me.laCSVChar.ForeColor = System.Drawing.Color.Blue
        Me.laCSVChar.Name = "laCSVChar"
        '
        'laCSVCharacter
        '
        resources.ApplyResources(Me.laCSVCharacter, "laCSVCharacter")
        Me.laCSVCharacter.Name = "laCSVCharacter"
        '
        'laEncode
        '
        resources.ApplyResources(Me.laEncode, "laEncode")
        Me.laEncode.BackColor = System.Drawing.SystemColors.Control
        Me.laEncode.ForeColor = System.Drawing.Color.Blue
        Me.laEncode.Name = "laEncode"
        '
        'laCodierung
        '
        resources.ApplyResources(Me.laCodierung, "laCodierung")
        Me.laCodierung.Name = "laCodierung"
        '
        'frmMG_Serienbrief
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.laEinstellung)
        Me.Controls.Add(Me.laCSVChar)
        Me.Controls.Add(Me.laCSVCharacter)
        Me.Controls.Add(Me.laEncode)
        Me.Controls.Add(Me.laCodierung)
        Me.Controls.Add(Me.laBriefe)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.checkRelOnly)
        Me.Controls.Add(Me.checkReverse)
        Me.Controls.Add(Me.laCount)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.laAbfrage)
        Me.Controls.Add(Me.MyQSelection)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.btnEditor)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.liRelation)
        Me.Controls.Add(Me.btnRight)
        Me.Controls.Add(Me.btnLeft)
        Me.Controls.Add(Me.liAusgeben)
        Me.Controls.Add(Me.lisFields)
        Me.Controls.Add(Me.texFName)
        Me.Controls.Add(Me.btnFile)
        Me.Controls.Add(Me.mycoAbbr)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "frmMG_Serienbrief"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnRight As System.Windows.Forms.Button
    Friend WithEvents btnLeft As System.Windows.Forms.Button
    Friend WithEvents liAusgeben As System.Windows.Forms.ListBox
    Friend WithEvents lisFields As System.Windows.Forms.ListBox
    Friend WithEvents texFName As System.Windows.Forms.TextBox
    Friend WithEvents btnFile As Button
    Friend WithEvents mycoAbbr As MyCommand
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents liRelation As ListBox
    Friend WithEvents btnDown As Button
    Friend WithEvents btnUp As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents btnEditor As Button
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents texStoredSerie As TextBox
    Friend WithEvents btnQuerySave As Button
    Friend WithEvents btnQueryDelete As Button
    Friend WithEvents lisStoredSerien As ListBox
    Friend WithEvents MyQSelection As MyQuerySelection
    Friend WithEvents laAbfrage As Label
    Friend WithEvents laCount As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents checkReverse As CheckBox
    Friend WithEvents btnBeispiele As Button
    Friend WithEvents checkRelOnly As CheckBox
    Friend WithEvents laBriefe As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents laEinstellung As Label
    Friend WithEvents laCSVChar As Label
    Friend WithEvents laCSVCharacter As Label
    Friend WithEvents laEncode As Label
    Friend WithEvents laCodierung As Label
End Class
