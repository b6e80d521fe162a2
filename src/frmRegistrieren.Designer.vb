<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistrieren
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistrieren))
        Me.imageSteps = New System.Windows.Forms.ImageList(Me.components)
        Me.tabRegi = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnDatenschutz = New System.Windows.Forms.Button()
        Me.checkAnmich = New System.Windows.Forms.CheckBox()
        Me.radFrau = New System.Windows.Forms.RadioButton()
        Me.radOhne = New System.Windows.Forms.RadioButton()
        Me.radHerr = New System.Windows.Forms.RadioButton()
        Me.laAnf0 = New System.Windows.Forms.Label()
        Me.btnEmail = New System.Windows.Forms.Button()
        Me.teBestellen6 = New System.Windows.Forms.TextBox()
        Me.laAnf5 = New System.Windows.Forms.Label()
        Me.teBestellen5 = New System.Windows.Forms.TextBox()
        Me.laAnf4 = New System.Windows.Forms.Label()
        Me.teBestellen4 = New System.Windows.Forms.TextBox()
        Me.laAnf6 = New System.Windows.Forms.Label()
        Me.teBestellen3 = New System.Windows.Forms.TextBox()
        Me.laAnf3 = New System.Windows.Forms.Label()
        Me.teBestellen2 = New System.Windows.Forms.TextBox()
        Me.laAnf2 = New System.Windows.Forms.Label()
        Me.teBestellen1 = New System.Windows.Forms.TextBox()
        Me.laAnf1 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.labÜberweisen = New System.Windows.Forms.Label()
        Me.labReferenz = New System.Windows.Forms.Label()
        Me.labIBAN = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnPayPal = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.checkView = New System.Windows.Forms.CheckBox()
        Me.labRegInfo = New System.Windows.Forms.Label()
        Me.btnRegi = New System.Windows.Forms.Button()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.labDanke = New System.Windows.Forms.Label()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.checkMySQL = New System.Windows.Forms.CheckBox()
        Me.myCL = New CyviVan.MyCommand()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.tabRegi.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imageSteps
        '
        Me.imageSteps.ImageStream = CType(resources.GetObject("imageSteps.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageSteps.TransparentColor = System.Drawing.Color.Transparent
        Me.imageSteps.Images.SetKeyName(0, "")
        Me.imageSteps.Images.SetKeyName(1, "")
        Me.imageSteps.Images.SetKeyName(2, "")
        '
        'tabRegi
        '
        resources.ApplyResources(Me.tabRegi, "tabRegi")
        Me.tabRegi.Controls.Add(Me.TabPage1)
        Me.tabRegi.Controls.Add(Me.TabPage2)
        Me.tabRegi.Controls.Add(Me.TabPage3)
        Me.tabRegi.ImageList = Me.imageSteps
        Me.tabRegi.Multiline = True
        Me.tabRegi.Name = "tabRegi"
        Me.tabRegi.SelectedIndex = 0
        Me.tabRegi.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        '
        'TabPage1
        '
        Me.TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage1.Controls.Add(Me.btnDatenschutz)
        Me.TabPage1.Controls.Add(Me.checkAnmich)
        Me.TabPage1.Controls.Add(Me.radFrau)
        Me.TabPage1.Controls.Add(Me.radOhne)
        Me.TabPage1.Controls.Add(Me.radHerr)
        Me.TabPage1.Controls.Add(Me.laAnf0)
        Me.TabPage1.Controls.Add(Me.btnEmail)
        Me.TabPage1.Controls.Add(Me.teBestellen6)
        Me.TabPage1.Controls.Add(Me.laAnf5)
        Me.TabPage1.Controls.Add(Me.teBestellen5)
        Me.TabPage1.Controls.Add(Me.laAnf4)
        Me.TabPage1.Controls.Add(Me.teBestellen4)
        Me.TabPage1.Controls.Add(Me.laAnf6)
        Me.TabPage1.Controls.Add(Me.teBestellen3)
        Me.TabPage1.Controls.Add(Me.laAnf3)
        Me.TabPage1.Controls.Add(Me.teBestellen2)
        Me.TabPage1.Controls.Add(Me.laAnf2)
        Me.TabPage1.Controls.Add(Me.teBestellen1)
        Me.TabPage1.Controls.Add(Me.laAnf1)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'btnDatenschutz
        '
        resources.ApplyResources(Me.btnDatenschutz, "btnDatenschutz")
        Me.btnDatenschutz.ImageList = Me.ImageList1
        Me.btnDatenschutz.Name = "btnDatenschutz"
        '
        'checkAnmich
        '
        resources.ApplyResources(Me.checkAnmich, "checkAnmich")
        Me.checkAnmich.Name = "checkAnmich"
        Me.checkAnmich.UseVisualStyleBackColor = True
        '
        'radFrau
        '
        resources.ApplyResources(Me.radFrau, "radFrau")
        Me.radFrau.Name = "radFrau"
        Me.radFrau.UseVisualStyleBackColor = True
        '
        'radOhne
        '
        resources.ApplyResources(Me.radOhne, "radOhne")
        Me.radOhne.Name = "radOhne"
        Me.radOhne.UseVisualStyleBackColor = True
        '
        'radHerr
        '
        resources.ApplyResources(Me.radHerr, "radHerr")
        Me.radHerr.Checked = True
        Me.radHerr.Name = "radHerr"
        Me.radHerr.TabStop = True
        Me.radHerr.UseVisualStyleBackColor = True
        '
        'laAnf0
        '
        resources.ApplyResources(Me.laAnf0, "laAnf0")
        Me.laAnf0.Name = "laAnf0"
        '
        'btnEmail
        '
        resources.ApplyResources(Me.btnEmail, "btnEmail")
        Me.btnEmail.Name = "btnEmail"
        '
        'teBestellen6
        '
        resources.ApplyResources(Me.teBestellen6, "teBestellen6")
        Me.teBestellen6.Name = "teBestellen6"
        '
        'laAnf5
        '
        resources.ApplyResources(Me.laAnf5, "laAnf5")
        Me.laAnf5.ForeColor = System.Drawing.Color.Red
        Me.laAnf5.Name = "laAnf5"
        '
        'teBestellen5
        '
        resources.ApplyResources(Me.teBestellen5, "teBestellen5")
        Me.teBestellen5.Name = "teBestellen5"
        '
        'laAnf4
        '
        resources.ApplyResources(Me.laAnf4, "laAnf4")
        Me.laAnf4.Name = "laAnf4"
        '
        'teBestellen4
        '
        resources.ApplyResources(Me.teBestellen4, "teBestellen4")
        Me.teBestellen4.Name = "teBestellen4"
        '
        'laAnf6
        '
        resources.ApplyResources(Me.laAnf6, "laAnf6")
        Me.laAnf6.Name = "laAnf6"
        '
        'teBestellen3
        '
        resources.ApplyResources(Me.teBestellen3, "teBestellen3")
        Me.teBestellen3.Name = "teBestellen3"
        '
        'laAnf3
        '
        resources.ApplyResources(Me.laAnf3, "laAnf3")
        Me.laAnf3.Name = "laAnf3"
        '
        'teBestellen2
        '
        resources.ApplyResources(Me.teBestellen2, "teBestellen2")
        Me.teBestellen2.Name = "teBestellen2"
        '
        'laAnf2
        '
        resources.ApplyResources(Me.laAnf2, "laAnf2")
        Me.laAnf2.Name = "laAnf2"
        '
        'teBestellen1
        '
        resources.ApplyResources(Me.teBestellen1, "teBestellen1")
        Me.teBestellen1.Name = "teBestellen1"
        '
        'laAnf1
        '
        resources.ApplyResources(Me.laAnf1, "laAnf1")
        Me.laAnf1.ForeColor = System.Drawing.Color.Red
        Me.laAnf1.Name = "laAnf1"
        '
        'TabPage2
        '
        Me.TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage2.Controls.Add(Me.Panel2)
        Me.TabPage2.Controls.Add(Me.Panel1)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label7)
        Me.Panel2.Controls.Add(Me.labÜberweisen)
        Me.Panel2.Controls.Add(Me.labReferenz)
        Me.Panel2.Controls.Add(Me.labIBAN)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Name = "Label7"
        '
        'labÜberweisen
        '
        resources.ApplyResources(Me.labÜberweisen, "labÜberweisen")
        Me.labÜberweisen.Name = "labÜberweisen"
        '
        'labReferenz
        '
        resources.ApplyResources(Me.labReferenz, "labReferenz")
        Me.labReferenz.ForeColor = System.Drawing.Color.Red
        Me.labReferenz.Name = "labReferenz"
        '
        'labIBAN
        '
        resources.ApplyResources(Me.labIBAN, "labIBAN")
        Me.labIBAN.Name = "labIBAN"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.btnPayPal)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.Name = "Label9"
        '
        'btnPayPal
        '
        resources.ApplyResources(Me.btnPayPal, "btnPayPal")
        Me.btnPayPal.Name = "btnPayPal"
        Me.btnPayPal.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TabPage3.Controls.Add(Me.Button1)
        Me.TabPage3.Controls.Add(Me.checkView)
        Me.TabPage3.Controls.Add(Me.labRegInfo)
        Me.TabPage3.Controls.Add(Me.btnRegi)
        Me.TabPage3.Controls.Add(Me.TextBox5)
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.Controls.Add(Me.TextBox4)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.TextBox3)
        Me.TabPage3.Controls.Add(Me.Label14)
        Me.TabPage3.Controls.Add(Me.TextBox2)
        Me.TabPage3.Controls.Add(Me.Label15)
        Me.TabPage3.Controls.Add(Me.TextBox1)
        Me.TabPage3.Controls.Add(Me.Label16)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'checkView
        '
        resources.ApplyResources(Me.checkView, "checkView")
        Me.checkView.Name = "checkView"
        Me.checkView.UseVisualStyleBackColor = True
        '
        'labRegInfo
        '
        resources.ApplyResources(Me.labRegInfo, "labRegInfo")
        Me.labRegInfo.Name = "labRegInfo"
        '
        'btnRegi
        '
        resources.ApplyResources(Me.btnRegi, "btnRegi")
        Me.btnRegi.Name = "btnRegi"
        '
        'TextBox5
        '
        resources.ApplyResources(Me.TextBox5, "TextBox5")
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.UseSystemPasswordChar = True
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'TextBox4
        '
        resources.ApplyResources(Me.TextBox4, "TextBox4")
        Me.TextBox4.Name = "TextBox4"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'TextBox3
        '
        resources.ApplyResources(Me.TextBox3, "TextBox3")
        Me.TextBox3.Name = "TextBox3"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'TextBox2
        '
        resources.ApplyResources(Me.TextBox2, "TextBox2")
        Me.TextBox2.Name = "TextBox2"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.Name = "TextBox1"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'labDanke
        '
        resources.ApplyResources(Me.labDanke, "labDanke")
        Me.labDanke.Name = "labDanke"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.ImageList = Me.ImageList1
        Me.btnHelp.Name = "btnHelp"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "Help.bmp")
        Me.ImageList1.Images.SetKeyName(1, "Datenschutz.bmp")
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.PictureBox3)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.PictureBox4)
        Me.Panel3.Controls.Add(Me.checkMySQL)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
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
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'PictureBox3
        '
        resources.ApplyResources(Me.PictureBox3, "PictureBox3")
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabStop = False
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'PictureBox4
        '
        resources.ApplyResources(Me.PictureBox4, "PictureBox4")
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.TabStop = False
        '
        'checkMySQL
        '
        resources.ApplyResources(Me.checkMySQL, "checkMySQL")
        Me.checkMySQL.ImageList = Me.ImageList1
        Me.checkMySQL.Name = "checkMySQL"
        Me.checkMySQL.UseVisualStyleBackColor = True
        '
        'myCL
        '
        Me.myCL.Grafik = "CL"
        resources.ApplyResources(Me.myCL, "myCL")
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.ImageList = Me.ImageList1
        Me.Button1.Name = "Button1"
        '
        'frmRegistrieren
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.labDanke)
        Me.Controls.Add(Me.tabRegi)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmRegistrieren"
        Me.tabRegi.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents imageSteps As System.Windows.Forms.ImageList
    Friend WithEvents tabRegi As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents btnEmail As System.Windows.Forms.Button
    Friend WithEvents teBestellen6 As System.Windows.Forms.TextBox
    Friend WithEvents laAnf5 As System.Windows.Forms.Label
    Friend WithEvents teBestellen5 As System.Windows.Forms.TextBox
    Friend WithEvents laAnf4 As System.Windows.Forms.Label
    Friend WithEvents teBestellen4 As System.Windows.Forms.TextBox
    Friend WithEvents laAnf6 As System.Windows.Forms.Label
    Friend WithEvents teBestellen3 As System.Windows.Forms.TextBox
    Friend WithEvents laAnf3 As System.Windows.Forms.Label
    Friend WithEvents teBestellen2 As System.Windows.Forms.TextBox
    Friend WithEvents laAnf2 As System.Windows.Forms.Label
    Friend WithEvents teBestellen1 As System.Windows.Forms.TextBox
    Friend WithEvents laAnf1 As System.Windows.Forms.Label
    Friend WithEvents laAnf0 As System.Windows.Forms.Label
    Friend WithEvents radFrau As System.Windows.Forms.RadioButton
    Friend WithEvents radOhne As System.Windows.Forms.RadioButton
    Friend WithEvents radHerr As System.Windows.Forms.RadioButton
    Friend WithEvents btnRegi As System.Windows.Forms.Button
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents labDanke As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents myCL As CyviVan.MyCommand
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents labÜberweisen As System.Windows.Forms.Label
    Friend WithEvents labReferenz As System.Windows.Forms.Label
    Friend WithEvents labIBAN As System.Windows.Forms.Label
    Friend WithEvents btnPayPal As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents labRegInfo As System.Windows.Forms.Label
    Friend WithEvents checkAnmich As System.Windows.Forms.CheckBox
    Friend WithEvents checkView As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents checkMySQL As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnDatenschutz As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
