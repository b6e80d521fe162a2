<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmST_EMail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmST_EMail))
        Me.texStoredEMail = New System.Windows.Forms.TextBox
        Me.lisStoredEMails = New System.Windows.Forms.ListBox
        Me.btnEMailDelete = New System.Windows.Forms.Button
        Me.btnEMailSave = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnAnlage = New System.Windows.Forms.Button
        Me.texAnlagen = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.radHTML = New System.Windows.Forms.RadioButton
        Me.radText = New System.Windows.Forms.RadioButton
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.texHTML = New System.Windows.Forms.TextBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnBildDatei = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.btnTagBR = New System.Windows.Forms.Button
        Me.labTag = New System.Windows.Forms.Label
        Me.btnTagP = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.webHTML = New System.Windows.Forms.WebBrowser
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.coboxSize = New System.Windows.Forms.ComboBox
        Me.coboxFont = New System.Windows.Forms.ComboBox
        Me.btnColor = New System.Windows.Forms.Button
        Me.btnUnderline = New System.Windows.Forms.Button
        Me.btnItalic = New System.Windows.Forms.Button
        Me.btnBold = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.texBetreff = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnParameter = New System.Windows.Forms.Button
        Me.labEMailField = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.radInsAnlage = New System.Windows.Forms.RadioButton
        Me.liFNames = New System.Windows.Forms.ListBox
        Me.radEMailField = New System.Windows.Forms.RadioButton
        Me.radInsText = New System.Windows.Forms.RadioButton
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.myOK = New CyviVan.MyCommand
        Me.myCancel = New CyviVan.MyCommand
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'texStoredEMail
        '
        resources.ApplyResources(Me.texStoredEMail, "texStoredEMail")
        Me.texStoredEMail.Name = "texStoredEMail"
        '
        'lisStoredEMails
        '
        resources.ApplyResources(Me.lisStoredEMails, "lisStoredEMails")
        Me.lisStoredEMails.Name = "lisStoredEMails"
        Me.lisStoredEMails.Sorted = True
        '
        'btnEMailDelete
        '
        resources.ApplyResources(Me.btnEMailDelete, "btnEMailDelete")
        Me.btnEMailDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEMailDelete.Name = "btnEMailDelete"
        '
        'btnEMailSave
        '
        resources.ApplyResources(Me.btnEMailSave, "btnEMailSave")
        Me.btnEMailSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEMailSave.Name = "btnEMailSave"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Name = "Label2"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lisStoredEMails)
        Me.GroupBox1.Controls.Add(Me.btnEMailSave)
        Me.GroupBox1.Controls.Add(Me.btnEMailDelete)
        Me.GroupBox1.Controls.Add(Me.texStoredEMail)
        Me.GroupBox1.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.btnAnlage)
        Me.GroupBox2.Controls.Add(Me.texAnlagen)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.radHTML)
        Me.GroupBox2.Controls.Add(Me.radText)
        Me.GroupBox2.Controls.Add(Me.SplitContainer1)
        Me.GroupBox2.Controls.Add(Me.texBetreff)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'btnAnlage
        '
        resources.ApplyResources(Me.btnAnlage, "btnAnlage")
        Me.btnAnlage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAnlage.Name = "btnAnlage"
        '
        'texAnlagen
        '
        resources.ApplyResources(Me.texAnlagen, "texAnlagen")
        Me.texAnlagen.Name = "texAnlagen"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label11.Name = "Label11"
        '
        'radHTML
        '
        resources.ApplyResources(Me.radHTML, "radHTML")
        Me.radHTML.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radHTML.Name = "radHTML"
        Me.radHTML.UseVisualStyleBackColor = True
        '
        'radText
        '
        resources.ApplyResources(Me.radText, "radText")
        Me.radText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radText.Name = "radText"
        Me.radText.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.texHTML)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.webHTML)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        '
        'texHTML
        '
        resources.ApplyResources(Me.texHTML, "texHTML")
        Me.texHTML.Name = "texHTML"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnBildDatei)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.btnTagBR)
        Me.Panel1.Controls.Add(Me.labTag)
        Me.Panel1.Controls.Add(Me.btnTagP)
        Me.Panel1.Controls.Add(Me.Label5)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'btnBildDatei
        '
        resources.ApplyResources(Me.btnBildDatei, "btnBildDatei")
        Me.btnBildDatei.Name = "btnBildDatei"
        Me.btnBildDatei.UseVisualStyleBackColor = True
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label13.Name = "Label13"
        '
        'btnTagBR
        '
        resources.ApplyResources(Me.btnTagBR, "btnTagBR")
        Me.btnTagBR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnTagBR.Name = "btnTagBR"
        Me.btnTagBR.UseVisualStyleBackColor = True
        '
        'labTag
        '
        resources.ApplyResources(Me.labTag, "labTag")
        Me.labTag.ForeColor = System.Drawing.SystemColors.WindowText
        Me.labTag.Name = "labTag"
        '
        'btnTagP
        '
        resources.ApplyResources(Me.btnTagP, "btnTagP")
        Me.btnTagP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnTagP.Name = "btnTagP"
        Me.btnTagP.UseVisualStyleBackColor = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'webHTML
        '
        resources.ApplyResources(Me.webHTML, "webHTML")
        Me.webHTML.Name = "webHTML"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.coboxSize)
        Me.Panel2.Controls.Add(Me.coboxFont)
        Me.Panel2.Controls.Add(Me.btnColor)
        Me.Panel2.Controls.Add(Me.btnUnderline)
        Me.Panel2.Controls.Add(Me.btnItalic)
        Me.Panel2.Controls.Add(Me.btnBold)
        Me.Panel2.Controls.Add(Me.Label10)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Name = "Label4"
        '
        'coboxSize
        '
        resources.ApplyResources(Me.coboxSize, "coboxSize")
        Me.coboxSize.FormattingEnabled = True
        Me.coboxSize.Name = "coboxSize"
        '
        'coboxFont
        '
        resources.ApplyResources(Me.coboxFont, "coboxFont")
        Me.coboxFont.FormattingEnabled = True
        Me.coboxFont.Name = "coboxFont"
        Me.coboxFont.Sorted = True
        '
        'btnColor
        '
        resources.ApplyResources(Me.btnColor, "btnColor")
        Me.btnColor.ForeColor = System.Drawing.Color.Red
        Me.btnColor.Name = "btnColor"
        Me.btnColor.UseVisualStyleBackColor = True
        '
        'btnUnderline
        '
        resources.ApplyResources(Me.btnUnderline, "btnUnderline")
        Me.btnUnderline.Name = "btnUnderline"
        Me.btnUnderline.UseVisualStyleBackColor = True
        '
        'btnItalic
        '
        resources.ApplyResources(Me.btnItalic, "btnItalic")
        Me.btnItalic.Name = "btnItalic"
        Me.btnItalic.UseVisualStyleBackColor = True
        '
        'btnBold
        '
        resources.ApplyResources(Me.btnBold, "btnBold")
        Me.btnBold.Name = "btnBold"
        Me.btnBold.UseVisualStyleBackColor = True
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'texBetreff
        '
        resources.ApplyResources(Me.texBetreff, "texBetreff")
        Me.texBetreff.Name = "texBetreff"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Name = "Label1"
        '
        'btnParameter
        '
        Me.btnParameter.BackColor = System.Drawing.SystemColors.ControlLight
        resources.ApplyResources(Me.btnParameter, "btnParameter")
        Me.btnParameter.ForeColor = System.Drawing.Color.DarkBlue
        Me.btnParameter.Name = "btnParameter"
        Me.btnParameter.UseVisualStyleBackColor = False
        '
        'labEMailField
        '
        resources.ApplyResources(Me.labEMailField, "labEMailField")
        Me.labEMailField.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.labEMailField.ForeColor = System.Drawing.SystemColors.WindowText
        Me.labEMailField.Name = "labEMailField"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Name = "Label3"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.radInsAnlage)
        Me.GroupBox4.Controls.Add(Me.liFNames)
        Me.GroupBox4.Controls.Add(Me.radEMailField)
        Me.GroupBox4.Controls.Add(Me.radInsText)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'radInsAnlage
        '
        resources.ApplyResources(Me.radInsAnlage, "radInsAnlage")
        Me.radInsAnlage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radInsAnlage.Name = "radInsAnlage"
        Me.radInsAnlage.UseVisualStyleBackColor = True
        '
        'liFNames
        '
        resources.ApplyResources(Me.liFNames, "liFNames")
        Me.liFNames.Name = "liFNames"
        '
        'radEMailField
        '
        resources.ApplyResources(Me.radEMailField, "radEMailField")
        Me.radEMailField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radEMailField.Name = "radEMailField"
        Me.radEMailField.UseVisualStyleBackColor = True
        '
        'radInsText
        '
        resources.ApplyResources(Me.radInsText, "radInsText")
        Me.radInsText.Checked = True
        Me.radInsText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radInsText.Name = "radInsText"
        Me.radInsText.TabStop = True
        Me.radInsText.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.GroupBox4)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.GroupBox1)
        '
        'myOK
        '
        resources.ApplyResources(Me.myOK, "myOK")
        Me.myOK.Grafik = "OK"
        Me.myOK.MyText = Nothing
        Me.myOK.Name = "myOK"
        '
        'myCancel
        '
        resources.ApplyResources(Me.myCancel, "myCancel")
        Me.myCancel.Grafik = "CL"
        Me.myCancel.MyText = Nothing
        Me.myCancel.Name = "myCancel"
        '
        'frmST_EMail
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.labEMailField)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnParameter)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.myOK)
        Me.Controls.Add(Me.myCancel)
        Me.KeyPreview = True
        Me.Name = "frmST_EMail"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents myOK As CyviVan.MyCommand
    Friend WithEvents myCancel As CyviVan.MyCommand
    Friend WithEvents texStoredEMail As System.Windows.Forms.TextBox
    Friend WithEvents lisStoredEMails As System.Windows.Forms.ListBox
    Friend WithEvents btnEMailDelete As System.Windows.Forms.Button
    Friend WithEvents btnEMailSave As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents texBetreff As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents labEMailField As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents radInsText As System.Windows.Forms.RadioButton
    Friend WithEvents radEMailField As System.Windows.Forms.RadioButton
    Friend WithEvents liFNames As System.Windows.Forms.ListBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents texHTML As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents webHTML As System.Windows.Forms.WebBrowser
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents coboxSize As System.Windows.Forms.ComboBox
    Friend WithEvents coboxFont As System.Windows.Forms.ComboBox
    Friend WithEvents btnColor As System.Windows.Forms.Button
    Friend WithEvents btnUnderline As System.Windows.Forms.Button
    Friend WithEvents btnItalic As System.Windows.Forms.Button
    Friend WithEvents btnBold As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents radText As System.Windows.Forms.RadioButton
    Friend WithEvents radHTML As System.Windows.Forms.RadioButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnTagBR As System.Windows.Forms.Button
    Friend WithEvents labTag As System.Windows.Forms.Label
    Friend WithEvents btnTagP As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnAnlage As System.Windows.Forms.Button
    Friend WithEvents texAnlagen As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents radInsAnlage As System.Windows.Forms.RadioButton
    Friend WithEvents btnParameter As System.Windows.Forms.Button
    Friend WithEvents btnBildDatei As System.Windows.Forms.Button
End Class
