<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKB_Query
#Region "Vom Windows Form-Designer generierter Code"

	'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Wird vom Windows Form-Designer benötigt.
	Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dtPickVon As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtPickBis As System.Windows.Forms.DateTimePicker
    Friend WithEvents coxAS As System.Windows.Forms.ComboBox
    Friend WithEvents myCancel As MyCommand
	Friend WithEvents btnStandard As System.Windows.Forms.Button
	Friend WithEvents rad1Datum As System.Windows.Forms.RadioButton
	Friend WithEvents rad1KB As System.Windows.Forms.RadioButton
	Friend WithEvents rad1All As System.Windows.Forms.RadioButton
	Friend WithEvents rad2Position As System.Windows.Forms.RadioButton
	Friend WithEvents rad2Konto As System.Windows.Forms.RadioButton
	Friend WithEvents rad2Mitglied As System.Windows.Forms.RadioButton
	Friend WithEvents rad2Zweck As System.Windows.Forms.RadioButton
	Friend WithEvents rad2Auszug As System.Windows.Forms.RadioButton
	Friend WithEvents rad2grösser0 As System.Windows.Forms.RadioButton
	Friend WithEvents rad2kleiner0 As System.Windows.Forms.RadioButton
	Friend WithEvents rad2Betrag As System.Windows.Forms.RadioButton
	Friend WithEvents rad2All As System.Windows.Forms.RadioButton
	Friend WithEvents laBis As System.Windows.Forms.Label
	Friend WithEvents laVon As System.Windows.Forms.Label
	Friend WithEvents laWonach As System.Windows.Forms.Label
    Friend WithEvents coxAuswahl As System.Windows.Forms.ComboBox
	Friend WithEvents laSuchen As System.Windows.Forms.Label
    Friend WithEvents MyTexZweck As MyTextbox
    Friend WithEvents MyOK As MyCommand
	Friend WithEvents chGenau As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents coxSort2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents coxSort1 As System.Windows.Forms.ComboBox
    Friend WithEvents checkSort1 As System.Windows.Forms.CheckBox
    Friend WithEvents checkSort2 As System.Windows.Forms.CheckBox
    Friend WithEvents MyTexKtoDM As MyTextbox
    Friend WithEvents checkNOTNULL As System.Windows.Forms.CheckBox
    Friend WithEvents checkNULL As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents btnFavorDelete As System.Windows.Forms.Button
    Friend WithEvents btnFavorSave As System.Windows.Forms.Button
	Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnQueryTest As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKB_Query))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.coxAS = New System.Windows.Forms.ComboBox()
        Me.laBis = New System.Windows.Forms.Label()
        Me.dtPickBis = New System.Windows.Forms.DateTimePicker()
        Me.laVon = New System.Windows.Forms.Label()
        Me.dtPickVon = New System.Windows.Forms.DateTimePicker()
        Me.rad1Datum = New System.Windows.Forms.RadioButton()
        Me.rad1KB = New System.Windows.Forms.RadioButton()
        Me.rad1All = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.checkNOTNULL = New System.Windows.Forms.CheckBox()
        Me.checkNULL = New System.Windows.Forms.CheckBox()
        Me.MyTexKtoDM = New MyTextbox()
        Me.chGenau = New System.Windows.Forms.CheckBox()
        Me.MyTexZweck = New MyTextbox()
        Me.laSuchen = New System.Windows.Forms.Label()
        Me.coxAuswahl = New System.Windows.Forms.ComboBox()
        Me.laWonach = New System.Windows.Forms.Label()
        Me.rad2Position = New System.Windows.Forms.RadioButton()
        Me.rad2Konto = New System.Windows.Forms.RadioButton()
        Me.rad2Mitglied = New System.Windows.Forms.RadioButton()
        Me.rad2Zweck = New System.Windows.Forms.RadioButton()
        Me.rad2Auszug = New System.Windows.Forms.RadioButton()
        Me.rad2grösser0 = New System.Windows.Forms.RadioButton()
        Me.rad2kleiner0 = New System.Windows.Forms.RadioButton()
        Me.rad2Betrag = New System.Windows.Forms.RadioButton()
        Me.rad2All = New System.Windows.Forms.RadioButton()
        Me.btnStandard = New System.Windows.Forms.Button()
        Me.btnQueryTest = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.checkSort2 = New System.Windows.Forms.CheckBox()
        Me.checkSort1 = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.coxSort2 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.coxSort1 = New System.Windows.Forms.ComboBox()
        Me.MyOK = New MyCommand()
        Me.myCancel = New MyCommand()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.btnFavorDelete = New System.Windows.Forms.Button()
        Me.btnFavorSave = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.coxAS)
        Me.GroupBox1.Controls.Add(Me.laBis)
        Me.GroupBox1.Controls.Add(Me.dtPickBis)
        Me.GroupBox1.Controls.Add(Me.laVon)
        Me.GroupBox1.Controls.Add(Me.dtPickVon)
        Me.GroupBox1.Controls.Add(Me.rad1Datum)
        Me.GroupBox1.Controls.Add(Me.rad1KB)
        Me.GroupBox1.Controls.Add(Me.rad1All)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'coxAS
        '
        Me.coxAS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.coxAS, "coxAS")
        Me.coxAS.Name = "coxAS"
        '
        'laBis
        '
        resources.ApplyResources(Me.laBis, "laBis")
        Me.laBis.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.laBis.Name = "laBis"
        '
        'dtPickBis
        '
        resources.ApplyResources(Me.dtPickBis, "dtPickBis")
        Me.dtPickBis.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtPickBis.Name = "dtPickBis"
        '
        'laVon
        '
        resources.ApplyResources(Me.laVon, "laVon")
        Me.laVon.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.laVon.Name = "laVon"
        '
        'dtPickVon
        '
        resources.ApplyResources(Me.dtPickVon, "dtPickVon")
        Me.dtPickVon.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtPickVon.Name = "dtPickVon"
        '
        'rad1Datum
        '
        resources.ApplyResources(Me.rad1Datum, "rad1Datum")
        Me.rad1Datum.Name = "rad1Datum"
        '
        'rad1KB
        '
        Me.rad1KB.Checked = True
        resources.ApplyResources(Me.rad1KB, "rad1KB")
        Me.rad1KB.Name = "rad1KB"
        Me.rad1KB.TabStop = True
        '
        'rad1All
        '
        resources.ApplyResources(Me.rad1All, "rad1All")
        Me.rad1All.Name = "rad1All"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.checkNOTNULL)
        Me.GroupBox2.Controls.Add(Me.checkNULL)
        Me.GroupBox2.Controls.Add(Me.MyTexKtoDM)
        Me.GroupBox2.Controls.Add(Me.chGenau)
        Me.GroupBox2.Controls.Add(Me.MyTexZweck)
        Me.GroupBox2.Controls.Add(Me.laSuchen)
        Me.GroupBox2.Controls.Add(Me.coxAuswahl)
        Me.GroupBox2.Controls.Add(Me.laWonach)
        Me.GroupBox2.Controls.Add(Me.rad2Position)
        Me.GroupBox2.Controls.Add(Me.rad2Konto)
        Me.GroupBox2.Controls.Add(Me.rad2Mitglied)
        Me.GroupBox2.Controls.Add(Me.rad2Zweck)
        Me.GroupBox2.Controls.Add(Me.rad2Auszug)
        Me.GroupBox2.Controls.Add(Me.rad2grösser0)
        Me.GroupBox2.Controls.Add(Me.rad2kleiner0)
        Me.GroupBox2.Controls.Add(Me.rad2Betrag)
        Me.GroupBox2.Controls.Add(Me.rad2All)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'checkNOTNULL
        '
        resources.ApplyResources(Me.checkNOTNULL, "checkNOTNULL")
        Me.checkNOTNULL.Name = "checkNOTNULL"
        Me.checkNOTNULL.UseVisualStyleBackColor = True
        '
        'checkNULL
        '
        resources.ApplyResources(Me.checkNULL, "checkNULL")
        Me.checkNULL.Name = "checkNULL"
        Me.checkNULL.UseVisualStyleBackColor = True
        '
        'MyTexKtoDM
        '
        resources.ApplyResources(Me.MyTexKtoDM, "MyTexKtoDM")
        Me.MyTexKtoDM.MyBackColor = System.Drawing.SystemColors.Control
        Me.MyTexKtoDM.MyFontBold = False
        Me.MyTexKtoDM.MyForeColor = System.Drawing.SystemColors.WindowText
        Me.MyTexKtoDM.MyFormat = Nothing
        Me.MyTexKtoDM.MyGNrTag = False
        Me.MyTexKtoDM.MyHide = False
        Me.MyTexKtoDM.MyMaxLength = 32767
        Me.MyTexKtoDM.MyMNrTag = False
        Me.MyTexKtoDM.MyReadOnly = False
        Me.MyTexKtoDM.MyReadOnlyTag = False
        Me.MyTexKtoDM.MyText = ""
        Me.MyTexKtoDM.MyToolTip = ""
        Me.MyTexKtoDM.Name = "MyTexKtoDM"
        '
        'chGenau
        '
        resources.ApplyResources(Me.chGenau, "chGenau")
        Me.chGenau.Name = "chGenau"
        Me.chGenau.UseVisualStyleBackColor = True
        '
        'MyTexZweck
        '
        resources.ApplyResources(Me.MyTexZweck, "MyTexZweck")
        Me.MyTexZweck.MyBackColor = System.Drawing.SystemColors.Control
        Me.MyTexZweck.MyFontBold = False
        Me.MyTexZweck.MyForeColor = System.Drawing.SystemColors.WindowText
        Me.MyTexZweck.MyFormat = Nothing
        Me.MyTexZweck.MyGNrTag = False
        Me.MyTexZweck.MyHide = False
        Me.MyTexZweck.MyMaxLength = 32767
        Me.MyTexZweck.MyMNrTag = False
        Me.MyTexZweck.MyReadOnly = False
        Me.MyTexZweck.MyReadOnlyTag = False
        Me.MyTexZweck.MyText = ""
        Me.MyTexZweck.MyToolTip = ""
        Me.MyTexZweck.Name = "MyTexZweck"
        '
        'laSuchen
        '
        resources.ApplyResources(Me.laSuchen, "laSuchen")
        Me.laSuchen.ForeColor = System.Drawing.Color.Blue
        Me.laSuchen.Name = "laSuchen"
        '
        'coxAuswahl
        '
        Me.coxAuswahl.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.coxAuswahl.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        resources.ApplyResources(Me.coxAuswahl, "coxAuswahl")
        Me.coxAuswahl.Name = "coxAuswahl"
        '
        'laWonach
        '
        resources.ApplyResources(Me.laWonach, "laWonach")
        Me.laWonach.ForeColor = System.Drawing.Color.Blue
        Me.laWonach.Name = "laWonach"
        '
        'rad2Position
        '
        resources.ApplyResources(Me.rad2Position, "rad2Position")
        Me.rad2Position.Name = "rad2Position"
        Me.rad2Position.TabStop = True
        '
        'rad2Konto
        '
        resources.ApplyResources(Me.rad2Konto, "rad2Konto")
        Me.rad2Konto.Name = "rad2Konto"
        Me.rad2Konto.TabStop = True
        '
        'rad2Mitglied
        '
        resources.ApplyResources(Me.rad2Mitglied, "rad2Mitglied")
        Me.rad2Mitglied.Name = "rad2Mitglied"
        Me.rad2Mitglied.TabStop = True
        '
        'rad2Zweck
        '
        Me.rad2Zweck.Checked = True
        resources.ApplyResources(Me.rad2Zweck, "rad2Zweck")
        Me.rad2Zweck.Name = "rad2Zweck"
        Me.rad2Zweck.TabStop = True
        '
        'rad2Auszug
        '
        resources.ApplyResources(Me.rad2Auszug, "rad2Auszug")
        Me.rad2Auszug.Name = "rad2Auszug"
        Me.rad2Auszug.TabStop = True
        '
        'rad2grösser0
        '
        resources.ApplyResources(Me.rad2grösser0, "rad2grösser0")
        Me.rad2grösser0.Name = "rad2grösser0"
        Me.rad2grösser0.TabStop = True
        '
        'rad2kleiner0
        '
        resources.ApplyResources(Me.rad2kleiner0, "rad2kleiner0")
        Me.rad2kleiner0.Name = "rad2kleiner0"
        Me.rad2kleiner0.TabStop = True
        '
        'rad2Betrag
        '
        resources.ApplyResources(Me.rad2Betrag, "rad2Betrag")
        Me.rad2Betrag.Name = "rad2Betrag"
        Me.rad2Betrag.TabStop = True
        '
        'rad2All
        '
        resources.ApplyResources(Me.rad2All, "rad2All")
        Me.rad2All.Name = "rad2All"
        Me.rad2All.TabStop = True
        '
        'btnStandard
        '
        resources.ApplyResources(Me.btnStandard, "btnStandard")
        Me.btnStandard.Name = "btnStandard"
        '
        'btnQueryTest
        '
        resources.ApplyResources(Me.btnQueryTest, "btnQueryTest")
        Me.btnQueryTest.Name = "btnQueryTest"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.checkSort2)
        Me.GroupBox3.Controls.Add(Me.checkSort1)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.coxSort2)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.coxSort1)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'checkSort2
        '
        resources.ApplyResources(Me.checkSort2, "checkSort2")
        Me.checkSort2.Name = "checkSort2"
        '
        'checkSort1
        '
        resources.ApplyResources(Me.checkSort1, "checkSort1")
        Me.checkSort1.Name = "checkSort1"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Name = "Label6"
        '
        'coxSort2
        '
        resources.ApplyResources(Me.coxSort2, "coxSort2")
        Me.coxSort2.Name = "coxSort2"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Name = "Label5"
        '
        'coxSort1
        '
        resources.ApplyResources(Me.coxSort1, "coxSort1")
        Me.coxSort1.Name = "coxSort1"
        '
        'MyOK
        '
        Me.MyOK.Grafik = "OK"
        resources.ApplyResources(Me.MyOK, "MyOK")
        Me.MyOK.MyText = Nothing
        Me.MyOK.Name = "MyOK"
        '
        'myCancel
        '
        Me.myCancel.Grafik = "CL"
        resources.ApplyResources(Me.myCancel, "myCancel")
        Me.myCancel.MyText = Nothing
        Me.myCancel.Name = "myCancel"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btnFavorDelete)
        Me.GroupBox6.Controls.Add(Me.btnFavorSave)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'btnFavorDelete
        '
        resources.ApplyResources(Me.btnFavorDelete, "btnFavorDelete")
        Me.btnFavorDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnFavorDelete.Name = "btnFavorDelete"
        '
        'btnFavorSave
        '
        resources.ApplyResources(Me.btnFavorSave, "btnFavorSave")
        Me.btnFavorSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnFavorSave.ImageList = Me.ImageList1
        Me.btnFavorSave.Name = "btnFavorSave"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "Favorit.bmp")
        '
        'frmKB_Query
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnQueryTest)
        Me.Controls.Add(Me.MyOK)
        Me.Controls.Add(Me.myCancel)
        Me.Controls.Add(Me.btnStandard)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKB_Query"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
