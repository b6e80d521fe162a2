<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDruck
#Region "Vom Windows Form-Designer generierter Code "
    'Das Formular gibt beim Schließen die Komponenten frei.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Diese Anweisung wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents HScroll1 As System.Windows.Forms.HScrollBar
    Friend WithEvents VScroll1 As System.Windows.Forms.VScrollBar
    Friend WithEvents Tools As System.Windows.Forms.ToolBar
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents picRandOben As System.Windows.Forms.PictureBox
    Friend WithEvents picRandMitte As System.Windows.Forms.PictureBox
    Friend WithEvents picRandUnten As System.Windows.Forms.PictureBox
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents picContainer As System.Windows.Forms.PictureBox
    Friend WithEvents picListe As CyviVan.MyLayout
    Friend WithEvents Lineal_H As System.Windows.Forms.PictureBox
    Friend WithEvents Lineal_V As System.Windows.Forms.PictureBox
    Friend WithEvents picHintergrund As System.Windows.Forms.PictureBox
    Friend WithEvents picBlatt As CyviVan.MyLayout
    Friend WithEvents groupBeschreibung As System.Windows.Forms.GroupBox
    Friend WithEvents btnListenbeschreibung As System.Windows.Forms.Button
    Friend WithEvents btnListLöschen As System.Windows.Forms.Button
    Friend WithEvents btnListSpeichern As System.Windows.Forms.Button
    Friend WithEvents groupAnzeige As System.Windows.Forms.GroupBox
    Friend WithEvents radListe As System.Windows.Forms.RadioButton
    Friend WithEvents radBlatt As System.Windows.Forms.RadioButton
    Friend WithEvents btnNeu As System.Windows.Forms.Button
    Friend WithEvents groupDaten As System.Windows.Forms.GroupBox
    Friend WithEvents lisStoredListen As System.Windows.Forms.ListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents updoSpalten As System.Windows.Forms.NumericUpDown
    Friend WithEvents updoRahmen As System.Windows.Forms.NumericUpDown
    Friend WithEvents updoTrenner As System.Windows.Forms.NumericUpDown
    Friend WithEvents laTrenner As System.Windows.Forms.Label
    Friend WithEvents texSQL As System.Windows.Forms.TextBox
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents btnPageSetUp As System.Windows.Forms.Button
    Friend WithEvents labTools As System.Windows.Forms.Label
    Friend WithEvents MyCL As CyviVan.MyCommand
    Friend WithEvents labSQL As System.Windows.Forms.Label
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton10 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnTextFile As System.Windows.Forms.Button
    Friend WithEvents panelRahmen As System.Windows.Forms.Panel
    Friend WithEvents texStoredListen As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents checkQuery As System.Windows.Forms.CheckBox
    Friend WithEvents radZähler As System.Windows.Forms.RadioButton
    Friend WithEvents radKonten As System.Windows.Forms.RadioButton
    Friend WithEvents radHPlan As System.Windows.Forms.RadioButton
    Friend WithEvents radKassenbuch As System.Windows.Forms.RadioButton
    Friend WithEvents radMitglieder As System.Windows.Forms.RadioButton
    Friend WithEvents radNotizen As System.Windows.Forms.RadioButton
    Friend WithEvents radGruppen As System.Windows.Forms.RadioButton
    Friend WithEvents MyQSelection As CyviVan.MyQuerySelection
    Friend WithEvents panelButtons As System.Windows.Forms.Panel
    Friend WithEvents ToolBarButton12 As System.Windows.Forms.ToolBarButton
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDruck))
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.picContainer = New System.Windows.Forms.PictureBox()
        Me.HScroll1 = New System.Windows.Forms.HScrollBar()
        Me.VScroll1 = New System.Windows.Forms.VScrollBar()
        Me.picRandOben = New System.Windows.Forms.PictureBox()
        Me.picRandMitte = New System.Windows.Forms.PictureBox()
        Me.picRandUnten = New System.Windows.Forms.PictureBox()
        Me.Tools = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton10 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton11 = New System.Windows.Forms.ToolBarButton()
        Me.ToolBarButton12 = New System.Windows.Forms.ToolBarButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.picHintergrund = New System.Windows.Forms.PictureBox()
        Me.Lineal_H = New System.Windows.Forms.PictureBox()
        Me.Lineal_V = New System.Windows.Forms.PictureBox()
        Me.groupBeschreibung = New System.Windows.Forms.GroupBox()
        Me.texStoredListen = New System.Windows.Forms.TextBox()
        Me.lisStoredListen = New System.Windows.Forms.ListBox()
        Me.btnNeu = New System.Windows.Forms.Button()
        Me.btnListenbeschreibung = New System.Windows.Forms.Button()
        Me.btnListLöschen = New System.Windows.Forms.Button()
        Me.btnListSpeichern = New System.Windows.Forms.Button()
        Me.groupAnzeige = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.radBlatt = New System.Windows.Forms.RadioButton()
        Me.radListe = New System.Windows.Forms.RadioButton()
        Me.groupDaten = New System.Windows.Forms.GroupBox()
        Me.MyQSelection = New CyviVan.MyQuerySelection()
        Me.radGruppen = New System.Windows.Forms.RadioButton()
        Me.radNotizen = New System.Windows.Forms.RadioButton()
        Me.radZähler = New System.Windows.Forms.RadioButton()
        Me.radKonten = New System.Windows.Forms.RadioButton()
        Me.radHPlan = New System.Windows.Forms.RadioButton()
        Me.radKassenbuch = New System.Windows.Forms.RadioButton()
        Me.radMitglieder = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.updoSpalten = New System.Windows.Forms.NumericUpDown()
        Me.updoRahmen = New System.Windows.Forms.NumericUpDown()
        Me.updoTrenner = New System.Windows.Forms.NumericUpDown()
        Me.laTrenner = New System.Windows.Forms.Label()
        Me.texSQL = New System.Windows.Forms.TextBox()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnFont = New System.Windows.Forms.Button()
        Me.btnPageSetUp = New System.Windows.Forms.Button()
        Me.labTools = New System.Windows.Forms.Label()
        Me.labSQL = New System.Windows.Forms.Label()
        Me.btnTextFile = New System.Windows.Forms.Button()
        Me.panelRahmen = New System.Windows.Forms.Panel()
        Me.checkQuery = New System.Windows.Forms.CheckBox()
        Me.MyCL = New CyviVan.MyCommand()
        Me.picBlatt = New CyviVan.MyLayout()
        Me.picListe = New CyviVan.MyLayout()
        Me.panelButtons = New System.Windows.Forms.Panel()
        CType(Me.picContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRandOben, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRandMitte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRandUnten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picHintergrund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Lineal_H, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Lineal_V, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBeschreibung.SuspendLayout()
        Me.groupAnzeige.SuspendLayout()
        Me.groupDaten.SuspendLayout()
        CType(Me.updoSpalten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updoRahmen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updoTrenner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelRahmen.SuspendLayout()
        Me.panelButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrintDialog1
        '
        Me.PrintDialog1.AllowPrintToFile = False
        Me.PrintDialog1.AllowSomePages = True
        Me.PrintDialog1.Document = Me.PrintDocument1
        '
        'PrintDocument1
        '
        '
        'picContainer
        '
        resources.ApplyResources(Me.picContainer, "picContainer")
        Me.picContainer.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.picContainer.Name = "picContainer"
        Me.picContainer.TabStop = False
        '
        'HScroll1
        '
        resources.ApplyResources(Me.HScroll1, "HScroll1")
        Me.HScroll1.LargeChange = 40
        Me.HScroll1.Maximum = 480
        Me.HScroll1.Name = "HScroll1"
        '
        'VScroll1
        '
        resources.ApplyResources(Me.VScroll1, "VScroll1")
        Me.VScroll1.LargeChange = 40
        Me.VScroll1.Maximum = 600
        Me.VScroll1.Name = "VScroll1"
        '
        'picRandOben
        '
        resources.ApplyResources(Me.picRandOben, "picRandOben")
        Me.picRandOben.Name = "picRandOben"
        Me.picRandOben.TabStop = False
        '
        'picRandMitte
        '
        resources.ApplyResources(Me.picRandMitte, "picRandMitte")
        Me.picRandMitte.Name = "picRandMitte"
        Me.picRandMitte.TabStop = False
        '
        'picRandUnten
        '
        resources.ApplyResources(Me.picRandUnten, "picRandUnten")
        Me.picRandUnten.Name = "picRandUnten"
        Me.picRandUnten.TabStop = False
        '
        'Tools
        '
        resources.ApplyResources(Me.Tools, "Tools")
        Me.Tools.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Tools.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton2, Me.ToolBarButton3, Me.ToolBarButton4, Me.ToolBarButton5, Me.ToolBarButton6, Me.ToolBarButton7, Me.ToolBarButton8, Me.ToolBarButton9, Me.ToolBarButton10, Me.ToolBarButton11, Me.ToolBarButton12})
        Me.Tools.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Tools.Divider = False
        Me.Tools.ImageList = Me.ImageList1
        Me.Tools.Name = "Tools"
        '
        'ToolBarButton1
        '
        resources.ApplyResources(Me.ToolBarButton1, "ToolBarButton1")
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'ToolBarButton2
        '
        resources.ApplyResources(Me.ToolBarButton2, "ToolBarButton2")
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton4
        '
        resources.ApplyResources(Me.ToolBarButton4, "ToolBarButton4")
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'ToolBarButton5
        '
        resources.ApplyResources(Me.ToolBarButton5, "ToolBarButton5")
        Me.ToolBarButton5.Name = "ToolBarButton5"
        Me.ToolBarButton5.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'ToolBarButton6
        '
        resources.ApplyResources(Me.ToolBarButton6, "ToolBarButton6")
        Me.ToolBarButton6.Name = "ToolBarButton6"
        Me.ToolBarButton6.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.Name = "ToolBarButton7"
        Me.ToolBarButton7.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton8
        '
        resources.ApplyResources(Me.ToolBarButton8, "ToolBarButton8")
        Me.ToolBarButton8.Name = "ToolBarButton8"
        Me.ToolBarButton8.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'ToolBarButton9
        '
        Me.ToolBarButton9.Name = "ToolBarButton9"
        Me.ToolBarButton9.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton10
        '
        Me.ToolBarButton10.Name = "ToolBarButton10"
        Me.ToolBarButton10.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton11
        '
        resources.ApplyResources(Me.ToolBarButton11, "ToolBarButton11")
        Me.ToolBarButton11.Name = "ToolBarButton11"
        '
        'ToolBarButton12
        '
        resources.ApplyResources(Me.ToolBarButton12, "ToolBarButton12")
        Me.ToolBarButton12.Name = "ToolBarButton12"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        '
        'PrintPreviewDialog1
        '
        resources.ApplyResources(Me.PrintPreviewDialog1, "PrintPreviewDialog1")
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        '
        'picHintergrund
        '
        Me.picHintergrund.BackColor = System.Drawing.Color.White
        Me.picHintergrund.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.picHintergrund, "picHintergrund")
        Me.picHintergrund.Name = "picHintergrund"
        Me.picHintergrund.TabStop = False
        '
        'Lineal_H
        '
        resources.ApplyResources(Me.Lineal_H, "Lineal_H")
        Me.Lineal_H.BackColor = System.Drawing.SystemColors.Control
        Me.Lineal_H.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lineal_H.Name = "Lineal_H"
        Me.Lineal_H.TabStop = False
        '
        'Lineal_V
        '
        resources.ApplyResources(Me.Lineal_V, "Lineal_V")
        Me.Lineal_V.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lineal_V.Name = "Lineal_V"
        Me.Lineal_V.TabStop = False
        '
        'groupBeschreibung
        '
        resources.ApplyResources(Me.groupBeschreibung, "groupBeschreibung")
        Me.groupBeschreibung.Controls.Add(Me.texStoredListen)
        Me.groupBeschreibung.Controls.Add(Me.lisStoredListen)
        Me.groupBeschreibung.Controls.Add(Me.btnNeu)
        Me.groupBeschreibung.Controls.Add(Me.btnListenbeschreibung)
        Me.groupBeschreibung.Controls.Add(Me.btnListLöschen)
        Me.groupBeschreibung.Controls.Add(Me.btnListSpeichern)
        Me.groupBeschreibung.ForeColor = System.Drawing.Color.Red
        Me.groupBeschreibung.Name = "groupBeschreibung"
        Me.groupBeschreibung.TabStop = False
        '
        'texStoredListen
        '
        resources.ApplyResources(Me.texStoredListen, "texStoredListen")
        Me.texStoredListen.Name = "texStoredListen"
        '
        'lisStoredListen
        '
        resources.ApplyResources(Me.lisStoredListen, "lisStoredListen")
        Me.lisStoredListen.Name = "lisStoredListen"
        Me.lisStoredListen.Sorted = True
        '
        'btnNeu
        '
        resources.ApplyResources(Me.btnNeu, "btnNeu")
        Me.btnNeu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNeu.Name = "btnNeu"
        '
        'btnListenbeschreibung
        '
        resources.ApplyResources(Me.btnListenbeschreibung, "btnListenbeschreibung")
        Me.btnListenbeschreibung.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnListenbeschreibung.Name = "btnListenbeschreibung"
        '
        'btnListLöschen
        '
        resources.ApplyResources(Me.btnListLöschen, "btnListLöschen")
        Me.btnListLöschen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnListLöschen.Name = "btnListLöschen"
        '
        'btnListSpeichern
        '
        resources.ApplyResources(Me.btnListSpeichern, "btnListSpeichern")
        Me.btnListSpeichern.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnListSpeichern.Name = "btnListSpeichern"
        '
        'groupAnzeige
        '
        resources.ApplyResources(Me.groupAnzeige, "groupAnzeige")
        Me.groupAnzeige.Controls.Add(Me.Label2)
        Me.groupAnzeige.Controls.Add(Me.Label1)
        Me.groupAnzeige.Controls.Add(Me.radBlatt)
        Me.groupAnzeige.Controls.Add(Me.radListe)
        Me.groupAnzeige.Name = "groupAnzeige"
        Me.groupAnzeige.TabStop = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'radBlatt
        '
        resources.ApplyResources(Me.radBlatt, "radBlatt")
        Me.radBlatt.Name = "radBlatt"
        '
        'radListe
        '
        resources.ApplyResources(Me.radListe, "radListe")
        Me.radListe.Checked = True
        Me.radListe.Name = "radListe"
        Me.radListe.TabStop = True
        '
        'groupDaten
        '
        resources.ApplyResources(Me.groupDaten, "groupDaten")
        Me.groupDaten.Controls.Add(Me.MyQSelection)
        Me.groupDaten.Controls.Add(Me.radGruppen)
        Me.groupDaten.Controls.Add(Me.radNotizen)
        Me.groupDaten.Controls.Add(Me.radZähler)
        Me.groupDaten.Controls.Add(Me.radKonten)
        Me.groupDaten.Controls.Add(Me.radHPlan)
        Me.groupDaten.Controls.Add(Me.radKassenbuch)
        Me.groupDaten.Controls.Add(Me.radMitglieder)
        Me.groupDaten.ForeColor = System.Drawing.Color.Red
        Me.groupDaten.Name = "groupDaten"
        Me.groupDaten.TabStop = False
        '
        'MyQSelection
        '
        resources.ApplyResources(Me.MyQSelection, "MyQSelection")
        Me.MyQSelection.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MyQSelection.MyRefValue = 1
        Me.MyQSelection.MyShape = "HU"
        Me.MyQSelection.MyTable = "Mitglieder"
        Me.MyQSelection.Name = "MyQSelection"
        '
        'radGruppen
        '
        resources.ApplyResources(Me.radGruppen, "radGruppen")
        Me.radGruppen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.radGruppen.Name = "radGruppen"
        Me.radGruppen.UseVisualStyleBackColor = True
        '
        'radNotizen
        '
        resources.ApplyResources(Me.radNotizen, "radNotizen")
        Me.radNotizen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.radNotizen.Name = "radNotizen"
        Me.radNotizen.UseVisualStyleBackColor = True
        '
        'radZähler
        '
        resources.ApplyResources(Me.radZähler, "radZähler")
        Me.radZähler.ForeColor = System.Drawing.SystemColors.WindowText
        Me.radZähler.Name = "radZähler"
        Me.radZähler.UseVisualStyleBackColor = True
        '
        'radKonten
        '
        resources.ApplyResources(Me.radKonten, "radKonten")
        Me.radKonten.ForeColor = System.Drawing.SystemColors.WindowText
        Me.radKonten.Name = "radKonten"
        Me.radKonten.UseVisualStyleBackColor = True
        '
        'radHPlan
        '
        resources.ApplyResources(Me.radHPlan, "radHPlan")
        Me.radHPlan.ForeColor = System.Drawing.SystemColors.WindowText
        Me.radHPlan.Name = "radHPlan"
        Me.radHPlan.UseVisualStyleBackColor = True
        '
        'radKassenbuch
        '
        resources.ApplyResources(Me.radKassenbuch, "radKassenbuch")
        Me.radKassenbuch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.radKassenbuch.Name = "radKassenbuch"
        Me.radKassenbuch.UseVisualStyleBackColor = True
        '
        'radMitglieder
        '
        resources.ApplyResources(Me.radMitglieder, "radMitglieder")
        Me.radMitglieder.Checked = True
        Me.radMitglieder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.radMitglieder.Name = "radMitglieder"
        Me.radMitglieder.TabStop = True
        Me.radMitglieder.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'updoSpalten
        '
        resources.ApplyResources(Me.updoSpalten, "updoSpalten")
        Me.updoSpalten.ForeColor = System.Drawing.Color.Red
        Me.updoSpalten.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.updoSpalten.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updoSpalten.Name = "updoSpalten"
        Me.updoSpalten.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'updoRahmen
        '
        resources.ApplyResources(Me.updoRahmen, "updoRahmen")
        Me.updoRahmen.ForeColor = System.Drawing.Color.Red
        Me.updoRahmen.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.updoRahmen.Name = "updoRahmen"
        Me.updoRahmen.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'updoTrenner
        '
        resources.ApplyResources(Me.updoTrenner, "updoTrenner")
        Me.updoTrenner.ForeColor = System.Drawing.Color.Red
        Me.updoTrenner.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.updoTrenner.Name = "updoTrenner"
        Me.updoTrenner.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'laTrenner
        '
        resources.ApplyResources(Me.laTrenner, "laTrenner")
        Me.laTrenner.Name = "laTrenner"
        '
        'texSQL
        '
        resources.ApplyResources(Me.texSQL, "texSQL")
        Me.texSQL.BackColor = System.Drawing.SystemColors.Window
        Me.texSQL.Name = "texSQL"
        '
        'FontDialog1
        '
        Me.FontDialog1.Color = System.Drawing.SystemColors.ControlText
        '
        'SaveFileDialog1
        '
        '
        'btnPreview
        '
        resources.ApplyResources(Me.btnPreview, "btnPreview")
        Me.btnPreview.Name = "btnPreview"
        '
        'btnPrint
        '
        resources.ApplyResources(Me.btnPrint, "btnPrint")
        Me.btnPrint.Name = "btnPrint"
        '
        'btnFont
        '
        resources.ApplyResources(Me.btnFont, "btnFont")
        Me.btnFont.Name = "btnFont"
        '
        'btnPageSetUp
        '
        resources.ApplyResources(Me.btnPageSetUp, "btnPageSetUp")
        Me.btnPageSetUp.Name = "btnPageSetUp"
        '
        'labTools
        '
        resources.ApplyResources(Me.labTools, "labTools")
        Me.labTools.Name = "labTools"
        '
        'labSQL
        '
        resources.ApplyResources(Me.labSQL, "labSQL")
        Me.labSQL.Name = "labSQL"
        '
        'btnTextFile
        '
        resources.ApplyResources(Me.btnTextFile, "btnTextFile")
        Me.btnTextFile.Name = "btnTextFile"
        '
        'panelRahmen
        '
        Me.panelRahmen.Controls.Add(Me.Label3)
        Me.panelRahmen.Controls.Add(Me.updoSpalten)
        Me.panelRahmen.Controls.Add(Me.updoRahmen)
        Me.panelRahmen.Controls.Add(Me.labTools)
        Me.panelRahmen.Controls.Add(Me.updoTrenner)
        Me.panelRahmen.Controls.Add(Me.Label5)
        Me.panelRahmen.Controls.Add(Me.laTrenner)
        Me.panelRahmen.Controls.Add(Me.Tools)
        resources.ApplyResources(Me.panelRahmen, "panelRahmen")
        Me.panelRahmen.Name = "panelRahmen"
        '
        'checkQuery
        '
        resources.ApplyResources(Me.checkQuery, "checkQuery")
        Me.checkQuery.Name = "checkQuery"
        Me.checkQuery.UseVisualStyleBackColor = True
        '
        'MyCL
        '
        resources.ApplyResources(Me.MyCL, "MyCL")
        Me.MyCL.Grafik = "CL"
        Me.MyCL.MyText = Nothing
        Me.MyCL.Name = "MyCL"
        '
        'picBlatt
        '
        resources.ApplyResources(Me.picBlatt, "picBlatt")
        Me.picBlatt.Name = "picBlatt"
        Me.picBlatt.Objekt = ""
        Me.picBlatt.ObjType = Nothing
        Me.picBlatt.Raster = 8
        '
        'picListe
        '
        resources.ApplyResources(Me.picListe, "picListe")
        Me.picListe.Name = "picListe"
        Me.picListe.Objekt = ""
        Me.picListe.ObjType = Nothing
        Me.picListe.Raster = 8
        '
        'panelButtons
        '
        resources.ApplyResources(Me.panelButtons, "panelButtons")
        Me.panelButtons.Controls.Add(Me.btnPageSetUp)
        Me.panelButtons.Controls.Add(Me.btnPrint)
        Me.panelButtons.Controls.Add(Me.btnPreview)
        Me.panelButtons.Controls.Add(Me.btnTextFile)
        Me.panelButtons.Controls.Add(Me.btnFont)
        Me.panelButtons.Controls.Add(Me.MyCL)
        Me.panelButtons.Name = "panelButtons"
        '
        'frmDruck
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.panelButtons)
        Me.Controls.Add(Me.checkQuery)
        Me.Controls.Add(Me.panelRahmen)
        Me.Controls.Add(Me.labSQL)
        Me.Controls.Add(Me.texSQL)
        Me.Controls.Add(Me.groupAnzeige)
        Me.Controls.Add(Me.groupDaten)
        Me.Controls.Add(Me.groupBeschreibung)
        Me.Controls.Add(Me.picBlatt)
        Me.Controls.Add(Me.Lineal_V)
        Me.Controls.Add(Me.Lineal_H)
        Me.Controls.Add(Me.picListe)
        Me.Controls.Add(Me.picHintergrund)
        Me.Controls.Add(Me.picRandUnten)
        Me.Controls.Add(Me.picRandMitte)
        Me.Controls.Add(Me.picRandOben)
        Me.Controls.Add(Me.VScroll1)
        Me.Controls.Add(Me.HScroll1)
        Me.Controls.Add(Me.picContainer)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmDruck"
        CType(Me.picContainer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRandOben, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRandMitte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRandUnten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picHintergrund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lineal_H, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lineal_V, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBeschreibung.ResumeLayout(False)
        Me.groupBeschreibung.PerformLayout()
        Me.groupAnzeige.ResumeLayout(False)
        Me.groupAnzeige.PerformLayout()
        Me.groupDaten.ResumeLayout(False)
        Me.groupDaten.PerformLayout()
        CType(Me.updoSpalten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updoRahmen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updoTrenner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelRahmen.ResumeLayout(False)
        Me.panelRahmen.PerformLayout()
        Me.panelButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
End Class
