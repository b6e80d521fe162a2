<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKB_Spenden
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKB_Spenden))
        Me.laCount = New System.Windows.Forms.Label()
        Me.laCountAll = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.tabctrSpenden = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dgridPara = New System.Windows.Forms.DataGridView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.coxBücherBis = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.coxBücherVon = New System.Windows.Forms.ComboBox()
        Me.listPos = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.checkGenau = New System.Windows.Forms.CheckBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnDTAUS = New System.Windows.Forms.Button()
        Me.texDTAUS = New System.Windows.Forms.TextBox()
        Me.laCountSingle = New System.Windows.Forms.Label()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.laHaeder1 = New System.Windows.Forms.Label()
        Me.texFName = New System.Windows.Forms.TextBox()
        Me.btnFile = New System.Windows.Forms.Button()
        Me.laHaeder3 = New System.Windows.Forms.Label()
        Me.groupFormat = New System.Windows.Forms.GroupBox()
        Me.checkAuflösen = New System.Windows.Forms.CheckBox()
        Me.checkDatum = New System.Windows.Forms.CheckBox()
        Me.checkText = New System.Windows.Forms.CheckBox()
        Me.checkStern = New System.Windows.Forms.CheckBox()
        Me.laHaeder2 = New System.Windows.Forms.Label()
        Me.liDBFields = New System.Windows.Forms.ListBox()
        Me.liAusgeben = New System.Windows.Forms.ListBox()
        Me.btnLeft = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnRight = New System.Windows.Forms.Button()
        Me.labMaxZahlung = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.MyQSelection = New CyviVan.MyQuerySelection()
        Me.laCountMitgl = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.texHinweis = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.checkOhneZahlungen = New System.Windows.Forms.CheckBox()
        Me.checkSingleDS = New System.Windows.Forms.CheckBox()
        Me.myMaxZeil = New CyviVan.MyTextbox()
        Me.mycoAbbr = New CyviVan.MyCommand()
        Me.btnEditor = New System.Windows.Forms.Button()
        Me.tabctrSpenden.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.dgridPara, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.groupFormat.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'laCount
        '
        resources.ApplyResources(Me.laCount, "laCount")
        Me.laCount.Name = "laCount"
        '
        'laCountAll
        '
        resources.ApplyResources(Me.laCountAll, "laCountAll")
        Me.laCountAll.BackColor = System.Drawing.Color.Yellow
        Me.laCountAll.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.laCountAll.Name = "laCountAll"
        '
        'OpenFileDialog1
        '
        '
        'tabctrSpenden
        '
        resources.ApplyResources(Me.tabctrSpenden, "tabctrSpenden")
        Me.tabctrSpenden.Controls.Add(Me.TabPage1)
        Me.tabctrSpenden.Controls.Add(Me.TabPage2)
        Me.tabctrSpenden.Controls.Add(Me.TabPage3)
        Me.tabctrSpenden.Name = "tabctrSpenden"
        Me.tabctrSpenden.SelectedIndex = 0
        Me.tabctrSpenden.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.dgridPara)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'dgridPara
        '
        Me.dgridPara.AllowUserToAddRows = False
        Me.dgridPara.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgridPara, "dgridPara")
        Me.dgridPara.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgridPara.Name = "dgridPara"
        Me.dgridPara.ReadOnly = True
        Me.dgridPara.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.coxBücherBis)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.coxBücherVon)
        Me.TabPage2.Controls.Add(Me.listPos)
        Me.TabPage2.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'coxBücherBis
        '
        resources.ApplyResources(Me.coxBücherBis, "coxBücherBis")
        Me.coxBücherBis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.coxBücherBis.Name = "coxBücherBis"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'coxBücherVon
        '
        resources.ApplyResources(Me.coxBücherVon, "coxBücherVon")
        Me.coxBücherVon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.coxBücherVon.Name = "coxBücherVon"
        '
        'listPos
        '
        resources.ApplyResources(Me.listPos, "listPos")
        Me.listPos.FormattingEnabled = True
        Me.listPos.Name = "listPos"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.checkGenau)
        Me.TabPage3.Controls.Add(Me.ProgressBar1)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.btnDTAUS)
        Me.TabPage3.Controls.Add(Me.texDTAUS)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        '
        'checkGenau
        '
        resources.ApplyResources(Me.checkGenau, "checkGenau")
        Me.checkGenau.Name = "checkGenau"
        Me.checkGenau.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'btnDTAUS
        '
        Me.btnDTAUS.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.btnDTAUS, "btnDTAUS")
        Me.btnDTAUS.Name = "btnDTAUS"
        Me.btnDTAUS.UseVisualStyleBackColor = False
        '
        'texDTAUS
        '
        resources.ApplyResources(Me.texDTAUS, "texDTAUS")
        Me.texDTAUS.Name = "texDTAUS"
        '
        'laCountSingle
        '
        resources.ApplyResources(Me.laCountSingle, "laCountSingle")
        Me.laCountSingle.BackColor = System.Drawing.Color.Yellow
        Me.laCountSingle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.laCountSingle.Name = "laCountSingle"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.UseVisualStyleBackColor = False
        '
        'laHaeder1
        '
        resources.ApplyResources(Me.laHaeder1, "laHaeder1")
        Me.laHaeder1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.laHaeder1.Name = "laHaeder1"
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
        'laHaeder3
        '
        resources.ApplyResources(Me.laHaeder3, "laHaeder3")
        Me.laHaeder3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.laHaeder3.Name = "laHaeder3"
        '
        'groupFormat
        '
        resources.ApplyResources(Me.groupFormat, "groupFormat")
        Me.groupFormat.Controls.Add(Me.checkAuflösen)
        Me.groupFormat.Controls.Add(Me.checkDatum)
        Me.groupFormat.Controls.Add(Me.checkText)
        Me.groupFormat.Controls.Add(Me.checkStern)
        Me.groupFormat.Name = "groupFormat"
        Me.groupFormat.TabStop = False
        '
        'checkAuflösen
        '
        resources.ApplyResources(Me.checkAuflösen, "checkAuflösen")
        Me.checkAuflösen.Name = "checkAuflösen"
        Me.checkAuflösen.UseVisualStyleBackColor = True
        '
        'checkDatum
        '
        resources.ApplyResources(Me.checkDatum, "checkDatum")
        Me.checkDatum.Checked = True
        Me.checkDatum.CheckState = System.Windows.Forms.CheckState.Checked
        Me.checkDatum.Name = "checkDatum"
        Me.checkDatum.UseVisualStyleBackColor = True
        '
        'checkText
        '
        resources.ApplyResources(Me.checkText, "checkText")
        Me.checkText.Name = "checkText"
        Me.checkText.UseVisualStyleBackColor = True
        '
        'checkStern
        '
        resources.ApplyResources(Me.checkStern, "checkStern")
        Me.checkStern.Name = "checkStern"
        Me.checkStern.UseVisualStyleBackColor = True
        '
        'laHaeder2
        '
        resources.ApplyResources(Me.laHaeder2, "laHaeder2")
        Me.laHaeder2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.laHaeder2.Name = "laHaeder2"
        '
        'liDBFields
        '
        resources.ApplyResources(Me.liDBFields, "liDBFields")
        Me.liDBFields.MultiColumn = True
        Me.liDBFields.Name = "liDBFields"
        '
        'liAusgeben
        '
        resources.ApplyResources(Me.liAusgeben, "liAusgeben")
        Me.liAusgeben.MultiColumn = True
        Me.liAusgeben.Name = "liAusgeben"
        '
        'btnLeft
        '
        resources.ApplyResources(Me.btnLeft, "btnLeft")
        Me.btnLeft.ImageList = Me.ImageList1
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "ArrowGreyRightRight.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ArrowGreyLeftLeft.bmp")
        Me.ImageList1.Images.SetKeyName(2, "FileOpen.bmp")
        '
        'btnRight
        '
        resources.ApplyResources(Me.btnRight, "btnRight")
        Me.btnRight.ImageList = Me.ImageList1
        Me.btnRight.Name = "btnRight"
        Me.btnRight.UseVisualStyleBackColor = True
        '
        'labMaxZahlung
        '
        resources.ApplyResources(Me.labMaxZahlung, "labMaxZahlung")
        Me.labMaxZahlung.Name = "labMaxZahlung"
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.MyQSelection)
        Me.GroupBox4.Controls.Add(Me.laCountMitgl)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'MyQSelection
        '
        resources.ApplyResources(Me.MyQSelection, "MyQSelection")
        Me.MyQSelection.MyRefValue = 1
        Me.MyQSelection.MyShape = "HR"
        Me.MyQSelection.MyTable = "Mitglieder"
        Me.MyQSelection.Name = "MyQSelection"
        '
        'laCountMitgl
        '
        resources.ApplyResources(Me.laCountMitgl, "laCountMitgl")
        Me.laCountMitgl.BackColor = System.Drawing.SystemColors.Control
        Me.laCountMitgl.Name = "laCountMitgl"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'btnTest
        '
        resources.ApplyResources(Me.btnTest, "btnTest")
        Me.btnTest.BackColor = System.Drawing.SystemColors.Control
        Me.btnTest.Name = "btnTest"
        Me.btnTest.UseVisualStyleBackColor = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'texHinweis
        '
        resources.ApplyResources(Me.texHinweis, "texHinweis")
        Me.texHinweis.Name = "texHinweis"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'checkOhneZahlungen
        '
        resources.ApplyResources(Me.checkOhneZahlungen, "checkOhneZahlungen")
        Me.checkOhneZahlungen.Name = "checkOhneZahlungen"
        Me.checkOhneZahlungen.UseVisualStyleBackColor = True
        '
        'checkSingleDS
        '
        resources.ApplyResources(Me.checkSingleDS, "checkSingleDS")
        Me.checkSingleDS.Name = "checkSingleDS"
        Me.checkSingleDS.UseVisualStyleBackColor = True
        '
        'myMaxZeil
        '
        resources.ApplyResources(Me.myMaxZeil, "myMaxZeil")
        Me.myMaxZeil.MyBackColor = System.Drawing.SystemColors.Control
        Me.myMaxZeil.MyFontBold = True
        Me.myMaxZeil.MyForeColor = System.Drawing.SystemColors.WindowText
        Me.myMaxZeil.MyFormat = "Integer"
        Me.myMaxZeil.MyGNrTag = False
        Me.myMaxZeil.MyHide = False
        Me.myMaxZeil.MyMaxLength = 3
        Me.myMaxZeil.MyMNrTag = False
        Me.myMaxZeil.MyReadOnly = False
        Me.myMaxZeil.MyReadOnlyTag = False
        Me.myMaxZeil.MyText = "10"
        Me.myMaxZeil.MyToolTip = ""
        Me.myMaxZeil.Name = "myMaxZeil"
        '
        'mycoAbbr
        '
        resources.ApplyResources(Me.mycoAbbr, "mycoAbbr")
        Me.mycoAbbr.Grafik = "CL"
        Me.mycoAbbr.MyText = Nothing
        Me.mycoAbbr.Name = "mycoAbbr"
        '
        'btnEditor
        '
        resources.ApplyResources(Me.btnEditor, "btnEditor")
        Me.btnEditor.Name = "btnEditor"
        '
        'frmKB_Spenden
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnEditor)
        Me.Controls.Add(Me.checkSingleDS)
        Me.Controls.Add(Me.checkOhneZahlungen)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.texHinweis)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.laCountSingle)
        Me.Controls.Add(Me.myMaxZeil)
        Me.Controls.Add(Me.labMaxZahlung)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnRight)
        Me.Controls.Add(Me.btnLeft)
        Me.Controls.Add(Me.liAusgeben)
        Me.Controls.Add(Me.liDBFields)
        Me.Controls.Add(Me.laHaeder2)
        Me.Controls.Add(Me.groupFormat)
        Me.Controls.Add(Me.texFName)
        Me.Controls.Add(Me.btnFile)
        Me.Controls.Add(Me.laHaeder3)
        Me.Controls.Add(Me.laHaeder1)
        Me.Controls.Add(Me.tabctrSpenden)
        Me.Controls.Add(Me.mycoAbbr)
        Me.Controls.Add(Me.laCountAll)
        Me.Controls.Add(Me.laCount)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKB_Spenden"
        Me.tabctrSpenden.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.dgridPara, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.groupFormat.ResumeLayout(False)
        Me.groupFormat.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents laCount As System.Windows.Forms.Label
    Friend WithEvents laCountAll As System.Windows.Forms.Label
    Friend WithEvents mycoAbbr As CyviVan.MyCommand
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents tabctrSpenden As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents dgridPara As System.Windows.Forms.DataGridView
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnDTAUS As System.Windows.Forms.Button
    Friend WithEvents texDTAUS As System.Windows.Forms.TextBox
    Friend WithEvents laHaeder1 As System.Windows.Forms.Label
    Friend WithEvents texFName As System.Windows.Forms.TextBox
    Friend WithEvents btnFile As System.Windows.Forms.Button
    Friend WithEvents laHaeder3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents listPos As System.Windows.Forms.ListBox
    Friend WithEvents laCountSingle As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents groupFormat As System.Windows.Forms.GroupBox
    Friend WithEvents checkDatum As System.Windows.Forms.CheckBox
    Friend WithEvents checkText As System.Windows.Forms.CheckBox
    Friend WithEvents checkStern As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents coxBücherBis As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents coxBücherVon As System.Windows.Forms.ComboBox
    Friend WithEvents laHaeder2 As System.Windows.Forms.Label
    Friend WithEvents liDBFields As System.Windows.Forms.ListBox
    Friend WithEvents liAusgeben As System.Windows.Forms.ListBox
    Friend WithEvents btnLeft As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnRight As System.Windows.Forms.Button
    Friend WithEvents myMaxZeil As CyviVan.MyTextbox
    Friend WithEvents labMaxZahlung As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents checkAuflösen As CheckBox
    Friend WithEvents laCountMitgl As Label
    Friend WithEvents btnTest As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents texHinweis As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents checkOhneZahlungen As CheckBox
    Friend WithEvents checkSingleDS As CheckBox
    Friend WithEvents checkGenau As CheckBox
    Friend WithEvents MyQSelection As MyQuerySelection
    Friend WithEvents Label3 As Label
    Friend WithEvents btnEditor As Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
End Class
