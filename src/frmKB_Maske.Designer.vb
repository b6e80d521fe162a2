<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKB_Maske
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKB_Maske))
        Me.texFolge = New System.Windows.Forms.TextBox()
        Me.dtpDatum = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.coxPosition = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.coxKonto = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LaBetrag = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.laGebucht = New System.Windows.Forms.Label()
        Me.laHPlan = New System.Windows.Forms.Label()
        Me.laKStand = New System.Windows.Forms.Label()
        Me.GroupBoxMitglieder = New System.Windows.Forms.GroupBox()
        Me.chGruppe = New System.Windows.Forms.CheckBox()
        Me.btnMitglied = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.checkMitglAll = New System.Windows.Forms.CheckBox()
        Me.coxKonten = New System.Windows.Forms.ComboBox()
        Me.chKonto = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.coxMitgl = New System.Windows.Forms.ComboBox()
        Me.chMitglied = New System.Windows.Forms.CheckBox()
        Me.btnCalc = New System.Windows.Forms.Button()
        Me.btnBuchen = New System.Windows.Forms.Button()
        Me.btnCopyDM = New System.Windows.Forms.Button()
        Me.btnCopyZweck = New System.Windows.Forms.Button()
        Me.coxAbschnitt = New System.Windows.Forms.ComboBox()
        Me.btnMT940 = New System.Windows.Forms.Button()
        Me.btnBeleg = New System.Windows.Forms.Button()
        Me.groupBelege = New System.Windows.Forms.GroupBox()
        Me.laBelegHinweis = New System.Windows.Forms.Label()
        Me.btnCSV = New System.Windows.Forms.Button()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.btnPlus1 = New System.Windows.Forms.Button()
        Me.MyTexZweck = New CyviVan.MyTextbox()
        Me.MyTexAuszug = New CyviVan.MyTextbox()
        Me.MyTexBetrag = New CyviVan.MyTextbox()
        Me.btnCancel = New CyviVan.MyCommand()
        Me.laSteuersatz = New System.Windows.Forms.Label()
        Me.MySteuersatz = New CyviVan.MyTextbox()
        Me.GroupBoxMitglieder.SuspendLayout()
        Me.groupBelege.SuspendLayout()
        Me.SuspendLayout()
        '
        'texFolge
        '
        resources.ApplyResources(Me.texFolge, "texFolge")
        Me.texFolge.Name = "texFolge"
        '
        'dtpDatum
        '
        resources.ApplyResources(Me.dtpDatum, "dtpDatum")
        Me.dtpDatum.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpDatum.Name = "dtpDatum"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Name = "Label2"
        '
        'coxPosition
        '
        Me.coxPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.coxPosition, "coxPosition")
        Me.coxPosition.Name = "coxPosition"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Name = "Label5"
        '
        'coxKonto
        '
        Me.coxKonto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.coxKonto, "coxKonto")
        Me.coxKonto.Name = "coxKonto"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Name = "Label6"
        '
        'LaBetrag
        '
        resources.ApplyResources(Me.LaBetrag, "LaBetrag")
        Me.LaBetrag.ForeColor = System.Drawing.Color.Blue
        Me.LaBetrag.Name = "LaBetrag"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Name = "Label8"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'laGebucht
        '
        resources.ApplyResources(Me.laGebucht, "laGebucht")
        Me.laGebucht.Name = "laGebucht"
        '
        'laHPlan
        '
        resources.ApplyResources(Me.laHPlan, "laHPlan")
        Me.laHPlan.Name = "laHPlan"
        '
        'laKStand
        '
        resources.ApplyResources(Me.laKStand, "laKStand")
        Me.laKStand.Name = "laKStand"
        '
        'GroupBoxMitglieder
        '
        Me.GroupBoxMitglieder.Controls.Add(Me.chGruppe)
        Me.GroupBoxMitglieder.Controls.Add(Me.btnMitglied)
        Me.GroupBoxMitglieder.Controls.Add(Me.checkMitglAll)
        Me.GroupBoxMitglieder.Controls.Add(Me.coxKonten)
        Me.GroupBoxMitglieder.Controls.Add(Me.chKonto)
        Me.GroupBoxMitglieder.Controls.Add(Me.Label13)
        Me.GroupBoxMitglieder.Controls.Add(Me.Label12)
        Me.GroupBoxMitglieder.Controls.Add(Me.coxMitgl)
        Me.GroupBoxMitglieder.Controls.Add(Me.chMitglied)
        resources.ApplyResources(Me.GroupBoxMitglieder, "GroupBoxMitglieder")
        Me.GroupBoxMitglieder.Name = "GroupBoxMitglieder"
        Me.GroupBoxMitglieder.TabStop = False
        '
        'chGruppe
        '
        resources.ApplyResources(Me.chGruppe, "chGruppe")
        Me.chGruppe.Name = "chGruppe"
        '
        'btnMitglied
        '
        resources.ApplyResources(Me.btnMitglied, "btnMitglied")
        Me.btnMitglied.ImageList = Me.ImageList1
        Me.btnMitglied.Name = "btnMitglied"
        Me.btnMitglied.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "Att_Up.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Att_Down.bmp")
        Me.ImageList1.Images.SetKeyName(2, "kalender.bmp")
        Me.ImageList1.Images.SetKeyName(3, "kalender-down.bmp")
        Me.ImageList1.Images.SetKeyName(4, "MitgMask.bmp")
        '
        'checkMitglAll
        '
        resources.ApplyResources(Me.checkMitglAll, "checkMitglAll")
        Me.checkMitglAll.ImageList = Me.ImageList1
        Me.checkMitglAll.Name = "checkMitglAll"
        Me.checkMitglAll.UseVisualStyleBackColor = True
        '
        'coxKonten
        '
        resources.ApplyResources(Me.coxKonten, "coxKonten")
        Me.coxKonten.Name = "coxKonten"
        '
        'chKonto
        '
        resources.ApplyResources(Me.chKonto, "chKonto")
        Me.chKonto.Name = "chKonto"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Name = "Label13"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'coxMitgl
        '
        Me.coxMitgl.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.coxMitgl.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        resources.ApplyResources(Me.coxMitgl, "coxMitgl")
        Me.coxMitgl.Name = "coxMitgl"
        '
        'chMitglied
        '
        resources.ApplyResources(Me.chMitglied, "chMitglied")
        Me.chMitglied.Name = "chMitglied"
        '
        'btnCalc
        '
        resources.ApplyResources(Me.btnCalc, "btnCalc")
        Me.btnCalc.Name = "btnCalc"
        '
        'btnBuchen
        '
        resources.ApplyResources(Me.btnBuchen, "btnBuchen")
        Me.btnBuchen.Name = "btnBuchen"
        '
        'btnCopyDM
        '
        resources.ApplyResources(Me.btnCopyDM, "btnCopyDM")
        Me.btnCopyDM.Name = "btnCopyDM"
        '
        'btnCopyZweck
        '
        resources.ApplyResources(Me.btnCopyZweck, "btnCopyZweck")
        Me.btnCopyZweck.Name = "btnCopyZweck"
        '
        'coxAbschnitt
        '
        Me.coxAbschnitt.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.coxAbschnitt.FormattingEnabled = True
        resources.ApplyResources(Me.coxAbschnitt, "coxAbschnitt")
        Me.coxAbschnitt.Name = "coxAbschnitt"
        Me.coxAbschnitt.TabStop = False
        '
        'btnMT940
        '
        resources.ApplyResources(Me.btnMT940, "btnMT940")
        Me.btnMT940.Name = "btnMT940"
        '
        'btnBeleg
        '
        resources.ApplyResources(Me.btnBeleg, "btnBeleg")
        Me.btnBeleg.ImageList = Me.ImageList1
        Me.btnBeleg.Name = "btnBeleg"
        '
        'groupBelege
        '
        Me.groupBelege.Controls.Add(Me.laBelegHinweis)
        Me.groupBelege.Controls.Add(Me.btnBeleg)
        resources.ApplyResources(Me.groupBelege, "groupBelege")
        Me.groupBelege.Name = "groupBelege"
        Me.groupBelege.TabStop = False
        '
        'laBelegHinweis
        '
        resources.ApplyResources(Me.laBelegHinweis, "laBelegHinweis")
        Me.laBelegHinweis.Name = "laBelegHinweis"
        '
        'btnCSV
        '
        resources.ApplyResources(Me.btnCSV, "btnCSV")
        Me.btnCSV.Name = "btnCSV"
        '
        'btnCopy
        '
        resources.ApplyResources(Me.btnCopy, "btnCopy")
        Me.btnCopy.Name = "btnCopy"
        '
        'btnPlus1
        '
        resources.ApplyResources(Me.btnPlus1, "btnPlus1")
        Me.btnPlus1.Name = "btnPlus1"
        '
        'MyTexZweck
        '
        resources.ApplyResources(Me.MyTexZweck, "MyTexZweck")
        Me.MyTexZweck.MyBackColor = System.Drawing.SystemColors.Window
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
        'MyTexAuszug
        '
        resources.ApplyResources(Me.MyTexAuszug, "MyTexAuszug")
        Me.MyTexAuszug.MyBackColor = System.Drawing.SystemColors.Window
        Me.MyTexAuszug.MyFontBold = True
        Me.MyTexAuszug.MyForeColor = System.Drawing.SystemColors.WindowText
        Me.MyTexAuszug.MyFormat = "Integer"
        Me.MyTexAuszug.MyGNrTag = False
        Me.MyTexAuszug.MyHide = False
        Me.MyTexAuszug.MyMaxLength = 12
        Me.MyTexAuszug.MyMNrTag = False
        Me.MyTexAuszug.MyReadOnly = False
        Me.MyTexAuszug.MyReadOnlyTag = False
        Me.MyTexAuszug.MyText = "0"
        Me.MyTexAuszug.MyToolTip = ""
        Me.MyTexAuszug.Name = "MyTexAuszug"
        '
        'MyTexBetrag
        '
        resources.ApplyResources(Me.MyTexBetrag, "MyTexBetrag")
        Me.MyTexBetrag.MyBackColor = System.Drawing.SystemColors.Window
        Me.MyTexBetrag.MyFontBold = True
        Me.MyTexBetrag.MyForeColor = System.Drawing.SystemColors.WindowText
        Me.MyTexBetrag.MyFormat = "Currency"
        Me.MyTexBetrag.MyGNrTag = False
        Me.MyTexBetrag.MyHide = False
        Me.MyTexBetrag.MyMaxLength = 12
        Me.MyTexBetrag.MyMNrTag = False
        Me.MyTexBetrag.MyReadOnly = False
        Me.MyTexBetrag.MyReadOnlyTag = False
        Me.MyTexBetrag.MyText = "1,00€"
        Me.MyTexBetrag.MyToolTip = ""
        Me.MyTexBetrag.Name = "MyTexBetrag"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Grafik = "CL"
        Me.btnCancel.MyText = Nothing
        Me.btnCancel.Name = "btnCancel"
        '
        'laSteuersatz
        '
        resources.ApplyResources(Me.laSteuersatz, "laSteuersatz")
        Me.laSteuersatz.ForeColor = System.Drawing.Color.Blue
        Me.laSteuersatz.Name = "laSteuersatz"
        '
        'MySteuersatz
        '
        resources.ApplyResources(Me.MySteuersatz, "MySteuersatz")
        Me.MySteuersatz.MyBackColor = System.Drawing.SystemColors.Window
        Me.MySteuersatz.MyFontBold = True
        Me.MySteuersatz.MyForeColor = System.Drawing.SystemColors.WindowText
        Me.MySteuersatz.MyFormat = "Integer"
        Me.MySteuersatz.MyGNrTag = False
        Me.MySteuersatz.MyHide = False
        Me.MySteuersatz.MyMaxLength = 12
        Me.MySteuersatz.MyMNrTag = False
        Me.MySteuersatz.MyReadOnly = False
        Me.MySteuersatz.MyReadOnlyTag = False
        Me.MySteuersatz.MyText = "0"
        Me.MySteuersatz.MyToolTip = ""
        Me.MySteuersatz.Name = "MySteuersatz"
        '
        'frmKB_Maske
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.MySteuersatz)
        Me.Controls.Add(Me.laSteuersatz)
        Me.Controls.Add(Me.btnPlus1)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.btnCSV)
        Me.Controls.Add(Me.groupBelege)
        Me.Controls.Add(Me.btnMT940)
        Me.Controls.Add(Me.coxAbschnitt)
        Me.Controls.Add(Me.MyTexZweck)
        Me.Controls.Add(Me.btnCopyZweck)
        Me.Controls.Add(Me.MyTexAuszug)
        Me.Controls.Add(Me.MyTexBetrag)
        Me.Controls.Add(Me.btnCopyDM)
        Me.Controls.Add(Me.btnBuchen)
        Me.Controls.Add(Me.btnCalc)
        Me.Controls.Add(Me.GroupBoxMitglieder)
        Me.Controls.Add(Me.laKStand)
        Me.Controls.Add(Me.laHPlan)
        Me.Controls.Add(Me.laGebucht)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.LaBetrag)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.texFolge)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.coxKonto)
        Me.Controls.Add(Me.coxPosition)
        Me.Controls.Add(Me.dtpDatum)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmKB_Maske"
        Me.TopMost = True
        Me.GroupBoxMitglieder.ResumeLayout(False)
        Me.GroupBoxMitglieder.PerformLayout()
        Me.groupBelege.ResumeLayout(False)
        Me.groupBelege.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCancel As CyviVan.MyCommand
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents texFolge As System.Windows.Forms.TextBox
    Friend WithEvents dtpDatum As System.Windows.Forms.DateTimePicker
    Friend WithEvents coxPosition As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents coxKonto As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LaBetrag As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents laGebucht As System.Windows.Forms.Label
    Friend WithEvents laHPlan As System.Windows.Forms.Label
    Friend WithEvents laKStand As System.Windows.Forms.Label
    Friend WithEvents GroupBoxMitglieder As System.Windows.Forms.GroupBox
    Friend WithEvents chMitglied As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chKonto As System.Windows.Forms.CheckBox
    Friend WithEvents btnCalc As System.Windows.Forms.Button
    Friend WithEvents btnBuchen As System.Windows.Forms.Button
    Friend WithEvents btnCopyDM As System.Windows.Forms.Button
    Friend WithEvents coxKonten As System.Windows.Forms.ComboBox
    Friend WithEvents coxMitgl As System.Windows.Forms.ComboBox
    Friend WithEvents MyTexBetrag As CyviVan.MyTextbox
    Friend WithEvents MyTexAuszug As CyviVan.MyTextbox
    Friend WithEvents btnCopyZweck As System.Windows.Forms.Button
    Friend WithEvents coxAbschnitt As System.Windows.Forms.ComboBox
    Friend WithEvents btnMT940 As System.Windows.Forms.Button
    Friend WithEvents btnBeleg As System.Windows.Forms.Button
    Friend WithEvents groupBelege As System.Windows.Forms.GroupBox
    Friend WithEvents laBelegHinweis As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents checkMitglAll As System.Windows.Forms.CheckBox
    Friend WithEvents btnMitglied As System.Windows.Forms.Button
    Friend WithEvents btnCSV As System.Windows.Forms.Button
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents chGruppe As System.Windows.Forms.CheckBox
    Friend WithEvents btnPlus1 As System.Windows.Forms.Button
    Friend WithEvents laSteuersatz As System.Windows.Forms.Label
    Friend WithEvents MySteuersatz As CyviVan.MyTextbox
    Friend WithEvents MyTexZweck As CyviVan.MyTextbox
End Class
