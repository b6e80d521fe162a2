<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDatei_TextImport
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatei_TextImport))
        Me.imageSteps = New System.Windows.Forms.ImageList(Me.components)
        Me.imageSigns = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnParaSave = New System.Windows.Forms.Button()
        Me.btnParaShow = New System.Windows.Forms.Button()
        Me.btnParaDel = New System.Windows.Forms.Button()
        Me.btnParaRead = New System.Windows.Forms.Button()
        Me.comboListen = New System.Windows.Forms.ComboBox()
        Me.laPicHinweis = New System.Windows.Forms.Label()
        Me.tabSteps = New System.Windows.Forms.TabControl()
        Me.Step1 = New System.Windows.Forms.TabPage()
        Me.texMaxDS = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.radASCII = New System.Windows.Forms.RadioButton()
        Me.radUTF8 = New System.Windows.Forms.RadioButton()
        Me.radANSI = New System.Windows.Forms.RadioButton()
        Me.radDOS = New System.Windows.Forms.RadioButton()
        Me.Step2 = New System.Windows.Forms.TabPage()
        Me.laHinweis3 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.laFldSep = New System.Windows.Forms.Label()
        Me.laFldSepChr = New System.Windows.Forms.Label()
        Me.radFiVari = New System.Windows.Forms.RadioButton()
        Me.radFiFix = New System.Windows.Forms.RadioButton()
        Me.Step3 = New System.Windows.Forms.TabPage()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.scrollRecords = New System.Windows.Forms.HScrollBar()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Step4 = New System.Windows.Forms.TabPage()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.picAmpel = New System.Windows.Forms.PictureBox()
        Me.btnStopGetRecords = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.chFirstRecord = New System.Windows.Forms.CheckBox()
        Me.coboxDatForm = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.panFirstRec = New System.Windows.Forms.Panel()
        Me.labFieldMark = New System.Windows.Forms.Label()
        Me.labRecord = New System.Windows.Forms.Label()
        Me.laFootAkt = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.laFootFld = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.laFootRec = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgridSource = New System.Windows.Forms.DataGridView()
        Me.dgridLeft = New System.Windows.Forms.DataGridView()
        Me.dgridRight = New System.Windows.Forms.DataGridView()
        Me.myCL = New CyviVan.MyCommand()
        Me.GroupBox4.SuspendLayout()
        Me.tabSteps.SuspendLayout()
        Me.Step1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Step2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Step3.SuspendLayout()
        Me.Step4.SuspendLayout()
        CType(Me.picAmpel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panFirstRec.SuspendLayout()
        CType(Me.dgridSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgridLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgridRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imageSteps
        '
        Me.imageSteps.ImageStream = CType(resources.GetObject("imageSteps.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageSteps.TransparentColor = System.Drawing.Color.Transparent
        Me.imageSteps.Images.SetKeyName(0, "")
        Me.imageSteps.Images.SetKeyName(1, "")
        Me.imageSteps.Images.SetKeyName(2, "")
        Me.imageSteps.Images.SetKeyName(3, "")
        Me.imageSteps.Images.SetKeyName(4, "")
        Me.imageSteps.Images.SetKeyName(5, "")
        '
        'imageSigns
        '
        Me.imageSigns.ImageStream = CType(resources.GetObject("imageSigns.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageSigns.TransparentColor = System.Drawing.Color.White
        Me.imageSigns.Images.SetKeyName(0, "")
        Me.imageSigns.Images.SetKeyName(1, "")
        Me.imageSigns.Images.SetKeyName(2, "")
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnParaSave)
        Me.GroupBox4.Controls.Add(Me.btnParaShow)
        Me.GroupBox4.Controls.Add(Me.btnParaDel)
        Me.GroupBox4.Controls.Add(Me.btnParaRead)
        Me.GroupBox4.Controls.Add(Me.comboListen)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'btnParaSave
        '
        resources.ApplyResources(Me.btnParaSave, "btnParaSave")
        Me.btnParaSave.Name = "btnParaSave"
        '
        'btnParaShow
        '
        resources.ApplyResources(Me.btnParaShow, "btnParaShow")
        Me.btnParaShow.Name = "btnParaShow"
        '
        'btnParaDel
        '
        resources.ApplyResources(Me.btnParaDel, "btnParaDel")
        Me.btnParaDel.Name = "btnParaDel"
        '
        'btnParaRead
        '
        resources.ApplyResources(Me.btnParaRead, "btnParaRead")
        Me.btnParaRead.Name = "btnParaRead"
        '
        'comboListen
        '
        resources.ApplyResources(Me.comboListen, "comboListen")
        Me.comboListen.Name = "comboListen"
        '
        'laPicHinweis
        '
        resources.ApplyResources(Me.laPicHinweis, "laPicHinweis")
        Me.laPicHinweis.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.laPicHinweis.Name = "laPicHinweis"
        '
        'tabSteps
        '
        resources.ApplyResources(Me.tabSteps, "tabSteps")
        Me.tabSteps.Controls.Add(Me.Step1)
        Me.tabSteps.Controls.Add(Me.Step2)
        Me.tabSteps.Controls.Add(Me.Step3)
        Me.tabSteps.Controls.Add(Me.Step4)
        Me.tabSteps.ImageList = Me.imageSteps
        Me.tabSteps.Name = "tabSteps"
        Me.tabSteps.SelectedIndex = 0
        Me.tabSteps.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        '
        'Step1
        '
        Me.Step1.Controls.Add(Me.texMaxDS)
        Me.Step1.Controls.Add(Me.Label1)
        Me.Step1.Controls.Add(Me.GroupBox1)
        resources.ApplyResources(Me.Step1, "Step1")
        Me.Step1.Name = "Step1"
        Me.Step1.UseVisualStyleBackColor = True
        '
        'texMaxDS
        '
        resources.ApplyResources(Me.texMaxDS, "texMaxDS")
        Me.texMaxDS.Name = "texMaxDS"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radASCII)
        Me.GroupBox1.Controls.Add(Me.radUTF8)
        Me.GroupBox1.Controls.Add(Me.radANSI)
        Me.GroupBox1.Controls.Add(Me.radDOS)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'radASCII
        '
        resources.ApplyResources(Me.radASCII, "radASCII")
        Me.radASCII.Name = "radASCII"
        '
        'radUTF8
        '
        resources.ApplyResources(Me.radUTF8, "radUTF8")
        Me.radUTF8.Name = "radUTF8"
        '
        'radANSI
        '
        resources.ApplyResources(Me.radANSI, "radANSI")
        Me.radANSI.Checked = True
        Me.radANSI.Name = "radANSI"
        Me.radANSI.TabStop = True
        '
        'radDOS
        '
        resources.ApplyResources(Me.radDOS, "radDOS")
        Me.radDOS.Name = "radDOS"
        '
        'Step2
        '
        Me.Step2.Controls.Add(Me.laHinweis3)
        Me.Step2.Controls.Add(Me.GroupBox3)
        resources.ApplyResources(Me.Step2, "Step2")
        Me.Step2.Name = "Step2"
        Me.Step2.UseVisualStyleBackColor = True
        '
        'laHinweis3
        '
        Me.laHinweis3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        resources.ApplyResources(Me.laHinweis3, "laHinweis3")
        Me.laHinweis3.Name = "laHinweis3"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.laFldSep)
        Me.GroupBox3.Controls.Add(Me.laFldSepChr)
        Me.GroupBox3.Controls.Add(Me.radFiVari)
        Me.GroupBox3.Controls.Add(Me.radFiFix)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'laFldSep
        '
        Me.laFldSep.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.laFldSep, "laFldSep")
        Me.laFldSep.Name = "laFldSep"
        '
        'laFldSepChr
        '
        Me.laFldSepChr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.laFldSepChr, "laFldSepChr")
        Me.laFldSepChr.Name = "laFldSepChr"
        '
        'radFiVari
        '
        resources.ApplyResources(Me.radFiVari, "radFiVari")
        Me.radFiVari.Checked = True
        Me.radFiVari.Name = "radFiVari"
        Me.radFiVari.TabStop = True
        '
        'radFiFix
        '
        resources.ApplyResources(Me.radFiFix, "radFiFix")
        Me.radFiFix.Name = "radFiFix"
        '
        'Step3
        '
        Me.Step3.Controls.Add(Me.Label4)
        Me.Step3.Controls.Add(Me.scrollRecords)
        Me.Step3.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.Step3, "Step3")
        Me.Step3.Name = "Step3"
        Me.Step3.UseVisualStyleBackColor = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'scrollRecords
        '
        Me.scrollRecords.LargeChange = 5
        resources.ApplyResources(Me.scrollRecords, "scrollRecords")
        Me.scrollRecords.Name = "scrollRecords"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Window
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Step4
        '
        Me.Step4.Controls.Add(Me.ProgressBar1)
        Me.Step4.Controls.Add(Me.picAmpel)
        Me.Step4.Controls.Add(Me.btnStopGetRecords)
        Me.Step4.Controls.Add(Me.btnStart)
        Me.Step4.Controls.Add(Me.btnTest)
        Me.Step4.Controls.Add(Me.chFirstRecord)
        Me.Step4.Controls.Add(Me.coboxDatForm)
        Me.Step4.Controls.Add(Me.Label8)
        resources.ApplyResources(Me.Step4, "Step4")
        Me.Step4.Name = "Step4"
        Me.Step4.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'picAmpel
        '
        resources.ApplyResources(Me.picAmpel, "picAmpel")
        Me.picAmpel.Name = "picAmpel"
        Me.picAmpel.TabStop = False
        '
        'btnStopGetRecords
        '
        resources.ApplyResources(Me.btnStopGetRecords, "btnStopGetRecords")
        Me.btnStopGetRecords.Name = "btnStopGetRecords"
        '
        'btnStart
        '
        resources.ApplyResources(Me.btnStart, "btnStart")
        Me.btnStart.Name = "btnStart"
        '
        'btnTest
        '
        resources.ApplyResources(Me.btnTest, "btnTest")
        Me.btnTest.Name = "btnTest"
        '
        'chFirstRecord
        '
        resources.ApplyResources(Me.chFirstRecord, "chFirstRecord")
        Me.chFirstRecord.Checked = True
        Me.chFirstRecord.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chFirstRecord.Name = "chFirstRecord"
        '
        'coboxDatForm
        '
        resources.ApplyResources(Me.coboxDatForm, "coboxDatForm")
        Me.coboxDatForm.Name = "coboxDatForm"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'panFirstRec
        '
        resources.ApplyResources(Me.panFirstRec, "panFirstRec")
        Me.panFirstRec.Controls.Add(Me.labFieldMark)
        Me.panFirstRec.Controls.Add(Me.labRecord)
        Me.panFirstRec.Name = "panFirstRec"
        '
        'labFieldMark
        '
        resources.ApplyResources(Me.labFieldMark, "labFieldMark")
        Me.labFieldMark.BackColor = System.Drawing.SystemColors.Window
        Me.labFieldMark.ForeColor = System.Drawing.Color.Red
        Me.labFieldMark.Name = "labFieldMark"
        Me.labFieldMark.Tag = ""
        '
        'labRecord
        '
        resources.ApplyResources(Me.labRecord, "labRecord")
        Me.labRecord.BackColor = System.Drawing.SystemColors.Window
        Me.labRecord.Name = "labRecord"
        '
        'laFootAkt
        '
        resources.ApplyResources(Me.laFootAkt, "laFootAkt")
        Me.laFootAkt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.laFootAkt.Name = "laFootAkt"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'laFootFld
        '
        resources.ApplyResources(Me.laFootFld, "laFootFld")
        Me.laFootFld.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.laFootFld.Name = "laFootFld"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'laFootRec
        '
        resources.ApplyResources(Me.laFootRec, "laFootRec")
        Me.laFootRec.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.laFootRec.Name = "laFootRec"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'dgridSource
        '
        Me.dgridSource.AllowUserToAddRows = False
        Me.dgridSource.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgridSource, "dgridSource")
        Me.dgridSource.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.dgridSource.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgridSource.MultiSelect = False
        Me.dgridSource.Name = "dgridSource"
        Me.dgridSource.ReadOnly = True
        Me.dgridSource.RowTemplate.Height = 24
        '
        'dgridLeft
        '
        Me.dgridLeft.AllowUserToAddRows = False
        Me.dgridLeft.AllowUserToDeleteRows = False
        Me.dgridLeft.AllowUserToResizeRows = False
        resources.ApplyResources(Me.dgridLeft, "dgridLeft")
        Me.dgridLeft.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgridLeft.MultiSelect = False
        Me.dgridLeft.Name = "dgridLeft"
        Me.dgridLeft.ReadOnly = True
        Me.dgridLeft.RowTemplate.Height = 20
        '
        'dgridRight
        '
        Me.dgridRight.AllowUserToAddRows = False
        Me.dgridRight.AllowUserToDeleteRows = False
        Me.dgridRight.AllowUserToResizeRows = False
        resources.ApplyResources(Me.dgridRight, "dgridRight")
        Me.dgridRight.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgridRight.MultiSelect = False
        Me.dgridRight.Name = "dgridRight"
        Me.dgridRight.ReadOnly = True
        Me.dgridRight.RowTemplate.Height = 20
        '
        'myCL
        '
        resources.ApplyResources(Me.myCL, "myCL")
        Me.myCL.Grafik = "CL"
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        '
        'frmDatei_TextImport
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgridRight)
        Me.Controls.Add(Me.dgridLeft)
        Me.Controls.Add(Me.dgridSource)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.laFootAkt)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.laFootFld)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.laFootRec)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.panFirstRec)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.laPicHinweis)
        Me.Controls.Add(Me.tabSteps)
        Me.Name = "frmDatei_TextImport"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.GroupBox4.ResumeLayout(False)
        Me.tabSteps.ResumeLayout(False)
        Me.Step1.ResumeLayout(False)
        Me.Step1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Step2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Step3.ResumeLayout(False)
        Me.Step3.PerformLayout()
        Me.Step4.ResumeLayout(False)
        Me.Step4.PerformLayout()
        CType(Me.picAmpel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panFirstRec.ResumeLayout(False)
        Me.panFirstRec.PerformLayout()
        CType(Me.dgridSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgridLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgridRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents imageSteps As ImageList
    Friend WithEvents imageSigns As ImageList
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents btnParaSave As Button
    Friend WithEvents btnParaShow As Button
    Friend WithEvents btnParaDel As Button
    Friend WithEvents btnParaRead As Button
    Friend WithEvents comboListen As ComboBox
    Friend WithEvents laPicHinweis As Label
    Friend WithEvents tabSteps As TabControl
    Friend WithEvents Step1 As TabPage
    Friend WithEvents texMaxDS As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents radASCII As RadioButton
    Friend WithEvents radUTF8 As RadioButton
    Friend WithEvents radANSI As RadioButton
    Friend WithEvents radDOS As RadioButton
    Friend WithEvents Step2 As TabPage
    Friend WithEvents laHinweis3 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents laFldSep As Label
    Friend WithEvents laFldSepChr As Label
    Friend WithEvents radFiVari As RadioButton
    Friend WithEvents radFiFix As RadioButton
    Friend WithEvents Step3 As TabPage
    Friend WithEvents Label4 As Label
    Friend WithEvents scrollRecords As HScrollBar
    Friend WithEvents Label3 As Label
    Friend WithEvents Step4 As TabPage
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents picAmpel As PictureBox
    Friend WithEvents btnStopGetRecords As Button
    Friend WithEvents btnStart As Button
    Friend WithEvents btnTest As Button
    Friend WithEvents chFirstRecord As CheckBox
    Friend WithEvents coboxDatForm As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents panFirstRec As Panel
    Friend WithEvents labFieldMark As Label
    Friend WithEvents labRecord As Label
    Friend WithEvents myCL As MyCommand
    Friend WithEvents laFootAkt As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents laFootFld As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents laFootRec As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents dgridSource As DataGridView
    Friend WithEvents dgridLeft As DataGridView
    Friend WithEvents dgridRight As DataGridView
End Class
