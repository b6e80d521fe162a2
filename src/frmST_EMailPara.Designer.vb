<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmST_EMailPara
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmST_EMailPara))
        Me.Label10 = New System.Windows.Forms.Label()
        Me.radText = New System.Windows.Forms.RadioButton()
        Me.radHTML = New System.Windows.Forms.RadioButton()
        Me.btnBilddatei = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnAnlage = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBody = New System.Windows.Forms.TextBox()
        Me.checkSSL = New System.Windows.Forms.CheckBox()
        Me.texPort = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.texPasswort = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.texUser = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.texServer = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.texAnlagen = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.texAdressTo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.texAdressFrom = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.picView = New System.Windows.Forms.PictureBox()
        Me.myCL = New CyviVan.MyCommand()
        Me.myOK = New CyviVan.MyCommand()
        Me.Panel3.SuspendLayout()
        CType(Me.picView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.DarkRed
        Me.Label10.Location = New System.Drawing.Point(336, 422)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(106, 18)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "E-Mail Format:"
        '
        'radText
        '
        Me.radText.AutoSize = True
        Me.radText.Checked = True
        Me.radText.ForeColor = System.Drawing.Color.DarkRed
        Me.radText.Location = New System.Drawing.Point(458, 420)
        Me.radText.Name = "radText"
        Me.radText.Size = New System.Drawing.Size(82, 22)
        Me.radText.TabIndex = 24
        Me.radText.TabStop = True
        Me.radText.Text = "Nur Text"
        Me.radText.UseVisualStyleBackColor = True
        '
        'radHTML
        '
        Me.radHTML.AutoSize = True
        Me.radHTML.ForeColor = System.Drawing.Color.DarkRed
        Me.radHTML.Location = New System.Drawing.Point(546, 420)
        Me.radHTML.Name = "radHTML"
        Me.radHTML.Size = New System.Drawing.Size(67, 22)
        Me.radHTML.TabIndex = 23
        Me.radHTML.TabStop = True
        Me.radHTML.Text = "HTML"
        Me.radHTML.UseVisualStyleBackColor = True
        '
        'btnBilddatei
        '
        Me.btnBilddatei.Image = CType(resources.GetObject("btnBilddatei.Image"), System.Drawing.Image)
        Me.btnBilddatei.Location = New System.Drawing.Point(243, 416)
        Me.btnBilddatei.Name = "btnBilddatei"
        Me.btnBilddatei.Size = New System.Drawing.Size(31, 30)
        Me.btnBilddatei.TabIndex = 57
        Me.btnBilddatei.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.DarkRed
        Me.Label12.Location = New System.Drawing.Point(14, 422)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(222, 18)
        Me.Label12.TabIndex = 56
        Me.Label12.Text = "Bildatei in den Bodytext einfügen:"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnAnlage
        '
        Me.btnAnlage.Image = CType(resources.GetObject("btnAnlage.Image"), System.Drawing.Image)
        Me.btnAnlage.Location = New System.Drawing.Point(571, 454)
        Me.btnAnlage.Name = "btnAnlage"
        Me.btnAnlage.Size = New System.Drawing.Size(30, 30)
        Me.btnAnlage.TabIndex = 55
        Me.btnAnlage.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.DarkRed
        Me.Label11.Location = New System.Drawing.Point(19, 291)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(134, 18)
        Me.Label11.TabIndex = 54
        Me.Label11.Text = "E-Mail Body (Text):"
        '
        'TextBody
        '
        Me.TextBody.Location = New System.Drawing.Point(17, 323)
        Me.TextBody.Multiline = True
        Me.TextBody.Name = "TextBody"
        Me.TextBody.Size = New System.Drawing.Size(594, 80)
        Me.TextBody.TabIndex = 53
        Me.TextBody.Text = "Dies ist eine Test-E-Mail."
        '
        'checkSSL
        '
        Me.checkSSL.AutoSize = True
        Me.checkSSL.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.checkSSL.Location = New System.Drawing.Point(471, 128)
        Me.checkSSL.Name = "checkSSL"
        Me.checkSSL.Size = New System.Drawing.Size(55, 22)
        Me.checkSSL.TabIndex = 52
        Me.checkSSL.Text = "SSL"
        Me.checkSSL.UseVisualStyleBackColor = True
        '
        'texPort
        '
        Me.texPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.texPort.ForeColor = System.Drawing.Color.DarkBlue
        Me.texPort.Location = New System.Drawing.Point(239, 126)
        Me.texPort.Margin = New System.Windows.Forms.Padding(4)
        Me.texPort.Name = "texPort"
        Me.texPort.Size = New System.Drawing.Size(58, 24)
        Me.texPort.TabIndex = 51
        Me.texPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label9.Location = New System.Drawing.Point(7, 132)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(95, 18)
        Me.Label9.TabIndex = 50
        Me.Label9.Text = "Portnummer:"
        '
        'texPasswort
        '
        Me.texPasswort.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.texPasswort.ForeColor = System.Drawing.Color.DarkBlue
        Me.texPasswort.Location = New System.Drawing.Point(240, 94)
        Me.texPasswort.Margin = New System.Windows.Forms.Padding(4)
        Me.texPasswort.Name = "texPasswort"
        Me.texPasswort.Size = New System.Drawing.Size(183, 24)
        Me.texPasswort.TabIndex = 47
        Me.texPasswort.UseSystemPasswordChar = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label6.Location = New System.Drawing.Point(7, 101)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 18)
        Me.Label6.TabIndex = 46
        Me.Label6.Text = "Passwort:"
        '
        'texUser
        '
        Me.texUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.texUser.ForeColor = System.Drawing.Color.DarkBlue
        Me.texUser.Location = New System.Drawing.Point(240, 62)
        Me.texUser.Margin = New System.Windows.Forms.Padding(4)
        Me.texUser.Name = "texUser"
        Me.texUser.Size = New System.Drawing.Size(359, 24)
        Me.texUser.TabIndex = 45
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label5.Location = New System.Drawing.Point(7, 63)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(108, 18)
        Me.Label5.TabIndex = 44
        Me.Label5.Text = "Benutzername:"
        '
        'texServer
        '
        Me.texServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.texServer.ForeColor = System.Drawing.Color.DarkBlue
        Me.texServer.Location = New System.Drawing.Point(238, 30)
        Me.texServer.Margin = New System.Windows.Forms.Padding(4)
        Me.texServer.Name = "texServer"
        Me.texServer.Size = New System.Drawing.Size(359, 24)
        Me.texServer.TabIndex = 43
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label4.Location = New System.Drawing.Point(7, 34)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 18)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "E-Mail Server:"
        '
        'texAnlagen
        '
        Me.texAnlagen.ForeColor = System.Drawing.Color.DarkRed
        Me.texAnlagen.Location = New System.Drawing.Point(194, 457)
        Me.texAnlagen.Margin = New System.Windows.Forms.Padding(4)
        Me.texAnlagen.Name = "texAnlagen"
        Me.texAnlagen.Size = New System.Drawing.Size(370, 24)
        Me.texAnlagen.TabIndex = 41
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.DarkRed
        Me.Label3.Location = New System.Drawing.Point(14, 460)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(172, 18)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Dateinamen der Anlagen:"
        '
        'texAdressTo
        '
        Me.texAdressTo.Location = New System.Drawing.Point(252, 234)
        Me.texAdressTo.Margin = New System.Windows.Forms.Padding(4)
        Me.texAdressTo.Name = "texAdressTo"
        Me.texAdressTo.Size = New System.Drawing.Size(361, 24)
        Me.texAdressTo.TabIndex = 39
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 238)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(224, 18)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "E-Mail Adresse des Empfängers:"
        '
        'texAdressFrom
        '
        Me.texAdressFrom.Location = New System.Drawing.Point(254, 202)
        Me.texAdressFrom.Margin = New System.Windows.Forms.Padding(4)
        Me.texAdressFrom.Name = "texAdressFrom"
        Me.texAdressFrom.Size = New System.Drawing.Size(359, 24)
        Me.texAdressFrom.TabIndex = 37
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 206)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(214, 18)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "E-Mail Adresse des Absenders:"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(17, 504)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(226, 40)
        Me.Button1.TabIndex = 35
        Me.Button1.Text = "Obige E-Mail absenden"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.picView)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.texServer)
        Me.Panel3.Controls.Add(Me.checkSSL)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.texPort)
        Me.Panel3.Controls.Add(Me.texPasswort)
        Me.Panel3.Controls.Add(Me.texUser)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Location = New System.Drawing.Point(12, 12)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(614, 165)
        Me.Panel3.TabIndex = 63
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.White
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label13.Location = New System.Drawing.Point(0, 0)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(610, 18)
        Me.Label13.TabIndex = 53
        Me.Label13.Text = "E - M a i l   P a r a m e t e r"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'picView
        '
        Me.picView.Image = CType(resources.GetObject("picView.Image"), System.Drawing.Image)
        Me.picView.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picView.Location = New System.Drawing.Point(430, 96)
        Me.picView.Name = "picView"
        Me.picView.Size = New System.Drawing.Size(20, 20)
        Me.picView.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picView.TabIndex = 54
        Me.picView.TabStop = False
        '
        'myCL
        '
        Me.myCL.Grafik = "CL"
        Me.myCL.Location = New System.Drawing.Point(528, 504)
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        Me.myCL.Size = New System.Drawing.Size(98, 40)
        Me.myCL.TabIndex = 62
        '
        'myOK
        '
        Me.myOK.BackColor = System.Drawing.SystemColors.ControlLight
        Me.myOK.ForeColor = System.Drawing.Color.DarkBlue
        Me.myOK.Grafik = "OK"
        Me.myOK.Location = New System.Drawing.Point(289, 504)
        Me.myOK.MyText = "Parameter          speichern"
        Me.myOK.Name = "myOK"
        Me.myOK.Size = New System.Drawing.Size(214, 40)
        Me.myOK.TabIndex = 61
        '
        'frmST_EMailPara
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(638, 554)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.radText)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.radHTML)
        Me.Controls.Add(Me.myOK)
        Me.Controls.Add(Me.btnBilddatei)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.btnAnlage)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TextBody)
        Me.Controls.Add(Me.texAnlagen)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.texAdressTo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.texAdressFrom)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmST_EMailPara"
        Me.Text = "Test E-Mail versenden"
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.picView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label10 As Label
    Friend WithEvents radText As RadioButton
    Friend WithEvents radHTML As RadioButton
    Friend WithEvents btnBilddatei As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents btnAnlage As Button
    Friend WithEvents Label11 As Label
    Friend WithEvents TextBody As TextBox
    Friend WithEvents checkSSL As CheckBox
    Friend WithEvents texPort As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents texPasswort As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents texUser As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents texServer As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents texAnlagen As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents texAdressTo As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents texAdressFrom As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents myCL As MyCommand
    Friend WithEvents myOK As MyCommand
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label13 As Label
    Friend WithEvents picView As PictureBox
End Class
