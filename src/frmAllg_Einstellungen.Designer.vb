<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAllg_Einstellungen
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

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAllg_Einstellungen))
        Me.groupBildschirm = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.laMuster = New System.Windows.Forms.Label()
        Me.checkFull = New System.Windows.Forms.CheckBox()
        Me.btnPicture = New System.Windows.Forms.Button()
        Me.laScreenPic = New System.Windows.Forms.Label()
        Me.btnBackColor = New System.Windows.Forms.Button()
        Me.btnForeColor = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.picMuster = New System.Windows.Forms.PictureBox()
        Me.btnBildLöschen = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnBildEintragen = New System.Windows.Forms.Button()
        Me.groupDatensicherheit = New System.Windows.Forms.GroupBox()
        Me.checkSichProt = New System.Windows.Forms.CheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.texSicherKopien = New System.Windows.Forms.TextBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.groupFont = New System.Windows.Forms.GroupBox()
        Me.laFont = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.laFontS = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.laFontN = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnFont = New System.Windows.Forms.Button()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.groupAuto = New System.Windows.Forms.GroupBox()
        Me.checkAuto = New System.Windows.Forms.CheckBox()
        Me.groupCode = New System.Windows.Forms.GroupBox()
        Me.radASCII = New System.Windows.Forms.RadioButton()
        Me.radUTF8 = New System.Windows.Forms.RadioButton()
        Me.radANSI = New System.Windows.Forms.RadioButton()
        Me.radDOS = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.checkRed4 = New System.Windows.Forms.CheckBox()
        Me.checkRed3 = New System.Windows.Forms.CheckBox()
        Me.checkRed2 = New System.Windows.Forms.CheckBox()
        Me.checkRed1 = New System.Windows.Forms.CheckBox()
        Me.btnFktnLöschen = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnFktnEintragen = New System.Windows.Forms.Button()
        Me.teCSVChar = New System.Windows.Forms.TextBox()
        Me.laFieldSep = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.checkTAB = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.groupPWD = New System.Windows.Forms.GroupBox()
        Me.picView = New System.Windows.Forms.PictureBox()
        Me.labPWD_2 = New System.Windows.Forms.Label()
        Me.picOK = New System.Windows.Forms.PictureBox()
        Me.texPWD_2 = New System.Windows.Forms.TextBox()
        Me.texPWD_1 = New System.Windows.Forms.TextBox()
        Me.myCL = New CyviVan.MyCommand()
        Me.myOK = New CyviVan.MyCommand()
        Me.groupBildschirm.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picMuster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupDatensicherheit.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupFont.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupAuto.SuspendLayout()
        Me.groupCode.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.groupPWD.SuspendLayout()
        CType(Me.picView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOK, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'groupBildschirm
        '
        Me.groupBildschirm.BackColor = System.Drawing.SystemColors.Control
        Me.groupBildschirm.Controls.Add(Me.Label4)
        Me.groupBildschirm.Controls.Add(Me.Label2)
        Me.groupBildschirm.Controls.Add(Me.laMuster)
        Me.groupBildschirm.Controls.Add(Me.checkFull)
        Me.groupBildschirm.Controls.Add(Me.btnPicture)
        Me.groupBildschirm.Controls.Add(Me.laScreenPic)
        Me.groupBildschirm.Controls.Add(Me.btnBackColor)
        Me.groupBildschirm.Controls.Add(Me.btnForeColor)
        Me.groupBildschirm.Controls.Add(Me.PictureBox1)
        Me.groupBildschirm.Controls.Add(Me.picMuster)
        resources.ApplyResources(Me.groupBildschirm, "groupBildschirm")
        Me.groupBildschirm.Name = "groupBildschirm"
        Me.groupBildschirm.TabStop = False
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'laMuster
        '
        Me.laMuster.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.laMuster, "laMuster")
        Me.laMuster.Name = "laMuster"
        '
        'checkFull
        '
        resources.ApplyResources(Me.checkFull, "checkFull")
        Me.checkFull.Name = "checkFull"
        '
        'btnPicture
        '
        resources.ApplyResources(Me.btnPicture, "btnPicture")
        Me.btnPicture.Name = "btnPicture"
        '
        'laScreenPic
        '
        resources.ApplyResources(Me.laScreenPic, "laScreenPic")
        Me.laScreenPic.Name = "laScreenPic"
        '
        'btnBackColor
        '
        resources.ApplyResources(Me.btnBackColor, "btnBackColor")
        Me.btnBackColor.Name = "btnBackColor"
        '
        'btnForeColor
        '
        resources.ApplyResources(Me.btnForeColor, "btnForeColor")
        Me.btnForeColor.Name = "btnForeColor"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'picMuster
        '
        resources.ApplyResources(Me.picMuster, "picMuster")
        Me.picMuster.Name = "picMuster"
        Me.picMuster.TabStop = False
        '
        'btnBildLöschen
        '
        resources.ApplyResources(Me.btnBildLöschen, "btnBildLöschen")
        Me.btnBildLöschen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnBildLöschen.Name = "btnBildLöschen"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Name = "Label7"
        '
        'btnBildEintragen
        '
        resources.ApplyResources(Me.btnBildEintragen, "btnBildEintragen")
        Me.btnBildEintragen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnBildEintragen.Name = "btnBildEintragen"
        '
        'groupDatensicherheit
        '
        Me.groupDatensicherheit.Controls.Add(Me.checkSichProt)
        Me.groupDatensicherheit.Controls.Add(Me.Label9)
        Me.groupDatensicherheit.Controls.Add(Me.texSicherKopien)
        Me.groupDatensicherheit.Controls.Add(Me.PictureBox2)
        resources.ApplyResources(Me.groupDatensicherheit, "groupDatensicherheit")
        Me.groupDatensicherheit.Name = "groupDatensicherheit"
        Me.groupDatensicherheit.TabStop = False
        '
        'checkSichProt
        '
        resources.ApplyResources(Me.checkSichProt, "checkSichProt")
        Me.checkSichProt.Name = "checkSichProt"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label9.Name = "Label9"
        '
        'texSicherKopien
        '
        resources.ApplyResources(Me.texSicherKopien, "texSicherKopien")
        Me.texSicherKopien.ForeColor = System.Drawing.SystemColors.WindowText
        Me.texSicherKopien.Name = "texSicherKopien"
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'groupFont
        '
        Me.groupFont.Controls.Add(Me.laFont)
        Me.groupFont.Controls.Add(Me.PictureBox3)
        Me.groupFont.Controls.Add(Me.laFontS)
        Me.groupFont.Controls.Add(Me.Label3)
        Me.groupFont.Controls.Add(Me.laFontN)
        Me.groupFont.Controls.Add(Me.Label1)
        Me.groupFont.Controls.Add(Me.btnFont)
        resources.ApplyResources(Me.groupFont, "groupFont")
        Me.groupFont.Name = "groupFont"
        Me.groupFont.TabStop = False
        '
        'laFont
        '
        Me.laFont.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.laFont, "laFont")
        Me.laFont.Name = "laFont"
        '
        'PictureBox3
        '
        resources.ApplyResources(Me.PictureBox3, "PictureBox3")
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabStop = False
        '
        'laFontS
        '
        resources.ApplyResources(Me.laFontS, "laFontS")
        Me.laFontS.Name = "laFontS"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'laFontN
        '
        resources.ApplyResources(Me.laFontN, "laFontN")
        Me.laFontN.Name = "laFontN"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'btnFont
        '
        resources.ApplyResources(Me.btnFont, "btnFont")
        Me.btnFont.Name = "btnFont"
        '
        'FontDialog1
        '
        Me.FontDialog1.Color = System.Drawing.SystemColors.ControlText
        Me.FontDialog1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.FontDialog1.MaxSize = 15
        Me.FontDialog1.MinSize = 8
        Me.FontDialog1.ShowEffects = False
        '
        'btnReset
        '
        resources.ApplyResources(Me.btnReset, "btnReset")
        Me.btnReset.Name = "btnReset"
        '
        'groupAuto
        '
        Me.groupAuto.Controls.Add(Me.checkAuto)
        resources.ApplyResources(Me.groupAuto, "groupAuto")
        Me.groupAuto.Name = "groupAuto"
        Me.groupAuto.TabStop = False
        '
        'checkAuto
        '
        resources.ApplyResources(Me.checkAuto, "checkAuto")
        Me.checkAuto.Name = "checkAuto"
        Me.checkAuto.UseVisualStyleBackColor = True
        '
        'groupCode
        '
        Me.groupCode.Controls.Add(Me.radASCII)
        Me.groupCode.Controls.Add(Me.radUTF8)
        Me.groupCode.Controls.Add(Me.radANSI)
        Me.groupCode.Controls.Add(Me.radDOS)
        resources.ApplyResources(Me.groupCode, "groupCode")
        Me.groupCode.Name = "groupCode"
        Me.groupCode.TabStop = False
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
        Me.radANSI.Checked = True
        resources.ApplyResources(Me.radANSI, "radANSI")
        Me.radANSI.Name = "radANSI"
        Me.radANSI.TabStop = True
        '
        'radDOS
        '
        resources.ApplyResources(Me.radDOS, "radDOS")
        Me.radDOS.Name = "radDOS"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.checkRed4)
        Me.GroupBox1.Controls.Add(Me.checkRed3)
        Me.GroupBox1.Controls.Add(Me.checkRed2)
        Me.GroupBox1.Controls.Add(Me.checkRed1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'checkRed4
        '
        resources.ApplyResources(Me.checkRed4, "checkRed4")
        Me.checkRed4.Name = "checkRed4"
        Me.checkRed4.UseVisualStyleBackColor = True
        '
        'checkRed3
        '
        resources.ApplyResources(Me.checkRed3, "checkRed3")
        Me.checkRed3.Name = "checkRed3"
        Me.checkRed3.UseVisualStyleBackColor = True
        '
        'checkRed2
        '
        resources.ApplyResources(Me.checkRed2, "checkRed2")
        Me.checkRed2.Name = "checkRed2"
        Me.checkRed2.UseVisualStyleBackColor = True
        '
        'checkRed1
        '
        resources.ApplyResources(Me.checkRed1, "checkRed1")
        Me.checkRed1.Name = "checkRed1"
        Me.checkRed1.UseVisualStyleBackColor = True
        '
        'btnFktnLöschen
        '
        resources.ApplyResources(Me.btnFktnLöschen, "btnFktnLöschen")
        Me.btnFktnLöschen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnFktnLöschen.Name = "btnFktnLöschen"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Name = "Label6"
        '
        'btnFktnEintragen
        '
        resources.ApplyResources(Me.btnFktnEintragen, "btnFktnEintragen")
        Me.btnFktnEintragen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnFktnEintragen.Name = "btnFktnEintragen"
        '
        'teCSVChar
        '
        resources.ApplyResources(Me.teCSVChar, "teCSVChar")
        Me.teCSVChar.ForeColor = System.Drawing.SystemColors.WindowText
        Me.teCSVChar.Name = "teCSVChar"
        '
        'laFieldSep
        '
        resources.ApplyResources(Me.laFieldSep, "laFieldSep")
        Me.laFieldSep.ForeColor = System.Drawing.SystemColors.WindowText
        Me.laFieldSep.Name = "laFieldSep"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.checkTAB)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.laFieldSep)
        Me.GroupBox2.Controls.Add(Me.teCSVChar)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'checkTAB
        '
        resources.ApplyResources(Me.checkTAB, "checkTAB")
        Me.checkTAB.Name = "checkTAB"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label5.Name = "Label5"
        '
        'groupPWD
        '
        Me.groupPWD.Controls.Add(Me.btnBildLöschen)
        Me.groupPWD.Controls.Add(Me.btnFktnLöschen)
        Me.groupPWD.Controls.Add(Me.picView)
        Me.groupPWD.Controls.Add(Me.Label7)
        Me.groupPWD.Controls.Add(Me.Label6)
        Me.groupPWD.Controls.Add(Me.btnBildEintragen)
        Me.groupPWD.Controls.Add(Me.labPWD_2)
        Me.groupPWD.Controls.Add(Me.btnFktnEintragen)
        Me.groupPWD.Controls.Add(Me.picOK)
        Me.groupPWD.Controls.Add(Me.texPWD_2)
        Me.groupPWD.Controls.Add(Me.texPWD_1)
        resources.ApplyResources(Me.groupPWD, "groupPWD")
        Me.groupPWD.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.groupPWD.Name = "groupPWD"
        Me.groupPWD.TabStop = False
        '
        'picView
        '
        resources.ApplyResources(Me.picView, "picView")
        Me.picView.Name = "picView"
        Me.picView.TabStop = False
        '
        'labPWD_2
        '
        resources.ApplyResources(Me.labPWD_2, "labPWD_2")
        Me.labPWD_2.Name = "labPWD_2"
        '
        'picOK
        '
        resources.ApplyResources(Me.picOK, "picOK")
        Me.picOK.Name = "picOK"
        Me.picOK.TabStop = False
        '
        'texPWD_2
        '
        resources.ApplyResources(Me.texPWD_2, "texPWD_2")
        Me.texPWD_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.texPWD_2.Name = "texPWD_2"
        Me.texPWD_2.UseSystemPasswordChar = True
        '
        'texPWD_1
        '
        resources.ApplyResources(Me.texPWD_1, "texPWD_1")
        Me.texPWD_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.texPWD_1.Name = "texPWD_1"
        Me.texPWD_1.UseSystemPasswordChar = True
        '
        'myCL
        '
        Me.myCL.Grafik = "CL"
        resources.ApplyResources(Me.myCL, "myCL")
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        '
        'myOK
        '
        Me.myOK.Grafik = "OK"
        resources.ApplyResources(Me.myOK, "myOK")
        Me.myOK.MyText = Nothing
        Me.myOK.Name = "myOK"
        '
        'frmAllg_Einstellungen
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.groupPWD)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.groupCode)
        Me.Controls.Add(Me.groupAuto)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.groupFont)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.myOK)
        Me.Controls.Add(Me.groupDatensicherheit)
        Me.Controls.Add(Me.groupBildschirm)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAllg_Einstellungen"
        Me.groupBildschirm.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picMuster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupDatensicherheit.ResumeLayout(False)
        Me.groupDatensicherheit.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupFont.ResumeLayout(False)
        Me.groupFont.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupAuto.ResumeLayout(False)
        Me.groupAuto.PerformLayout()
        Me.groupCode.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.groupPWD.ResumeLayout(False)
        Me.groupPWD.PerformLayout()
        CType(Me.picView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents groupBildschirm As System.Windows.Forms.GroupBox
    Friend WithEvents groupDatensicherheit As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnForeColor As System.Windows.Forms.Button
    Friend WithEvents btnBackColor As System.Windows.Forms.Button
    Friend WithEvents laScreenPic As System.Windows.Forms.Label
    Friend WithEvents checkFull As System.Windows.Forms.CheckBox
    Friend WithEvents myOK As CyviVan.MyCommand
    Friend WithEvents myCL As CyviVan.MyCommand
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents btnPicture As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents groupFont As System.Windows.Forms.GroupBox
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents laFontN As System.Windows.Forms.Label
    Friend WithEvents laFontS As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents picMuster As System.Windows.Forms.PictureBox
    Friend WithEvents laMuster As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents groupAuto As System.Windows.Forms.GroupBox
    Friend WithEvents checkAuto As System.Windows.Forms.CheckBox
    Friend WithEvents groupCode As System.Windows.Forms.GroupBox
    Friend WithEvents radASCII As System.Windows.Forms.RadioButton
    Friend WithEvents radUTF8 As System.Windows.Forms.RadioButton
    Friend WithEvents radANSI As System.Windows.Forms.RadioButton
    Friend WithEvents radDOS As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents checkRed1 As System.Windows.Forms.CheckBox
    Friend WithEvents checkRed2 As System.Windows.Forms.CheckBox
    Friend WithEvents teCSVChar As System.Windows.Forms.TextBox
    Friend WithEvents laFieldSep As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents checkTAB As System.Windows.Forms.CheckBox
    Friend WithEvents checkRed3 As System.Windows.Forms.CheckBox
    Friend WithEvents groupPWD As System.Windows.Forms.GroupBox
    Friend WithEvents labPWD_2 As System.Windows.Forms.Label
    Friend WithEvents picOK As System.Windows.Forms.PictureBox
    Friend WithEvents texPWD_2 As System.Windows.Forms.TextBox
    Friend WithEvents texPWD_1 As System.Windows.Forms.TextBox
    Friend WithEvents picView As System.Windows.Forms.PictureBox
    Friend WithEvents btnBildLöschen As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnBildEintragen As System.Windows.Forms.Button
    Friend WithEvents btnFktnLöschen As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnFktnEintragen As System.Windows.Forms.Button
    Friend WithEvents checkRed4 As System.Windows.Forms.CheckBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents texSicherKopien As System.Windows.Forms.TextBox
    Friend WithEvents checkSichProt As System.Windows.Forms.CheckBox
    Friend WithEvents laFont As System.Windows.Forms.Label
End Class
