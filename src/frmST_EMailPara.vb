''' <summary>
''' Edits and tests the outgoing e-mail settings. On load, the sender, server, port, user, password
''' and SSL fields are passed to EMail_Parameter, and the test recipient is preset. The test button
''' builds a clsEMail from the current field values and sends a message without storing anything. OK
''' writes the settings through OptionPut and closes, while cancel only closes. Clicking the body
''' records the caret position so that a later image tag is inserted there.
''' </summary>
Public Class frmST_EMailPara
    ''' <summary>
    ''' Caret offset in TextBody from its last click, restored by btnBild_Click so the image tag
    ''' lands where the user clicked rather than wherever the caret ends up after the file dialog.
    ''' </summary>
    Dim BodytextSelStart As Integer
    Private Sub frmST_EMailPara_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Escape closes the form without storing, the same as cancel; the escape character code 27
        ' equals Keys.Escape.
        If Asc(e.KeyChar) = Keys.Escape Then Close()
    End Sub

    Private Sub frmST_EMailPara_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetHelpTopic(Me, "MenuStamm_EMail")
        Dim hint As New ToolTip
        hint.SetToolTip(checkSSL, "Server unterstützt sichere SSL-Verbindung")
        Dim helpText As String = "Siehe Einstellung Ihres Standard E-Mail-Programms"
        hint.SetToolTip(texServer, helpText)
        hint.SetToolTip(texUser, helpText)
        hint.SetToolTip(texPasswort, helpText)
        hint.SetToolTip(texAdressTo, "Der vorgegebene Empfänger sendet ein Echo zurück." & vbCrLf &
                                   "Sie können auch eine eigene Adresse angeben.")
        EMail_Parameter(texAdressFrom.Text, texServer.Text, texPort.Text, texUser.Text, texPasswort.Text, checkSSL.Checked)
        ' Set after the other fields, so the preset echo address is always shown on open; the user
        ' may overwrite it.
        texAdressTo.Text = "echo@univie.ac.at"
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim mailer As New clsEMail
        With mailer
            .EMail_From = texAdressFrom.Text
            .EMail_To = texAdressTo.Text
            .EMail_Server = texServer.Text
            ' Val reads leading digits and gives 0 for non-numeric text, e.g. "587x" gives 587 and
            ' "abc" gives 0.
            .EMail_Port = Val(texPort.Text)
            .EMail_User = texUser.Text
            .EMail_Passwd = texPasswort.Text
            .EMail_Priority = 0
            .EMail_SSL = checkSSL.Checked
            .EMail_HTML = radHTML.Checked
            .EMail_Attachment = texAnlagen.Text
            .EMail_Body = TextBody.Text
            .EMail_Subject = "E-Mail-Test für CyviVan"
        End With
        ' An empty body is replaced so the test message always has content.
        If mailer.EMail_Body = "" Then
            mailer.EMail_Body = "Dies ist eine Nachricht zum Testen der E-Mail-Funktion in CyviVan."
        End If
        ' Or evaluates all three tests, and any single empty value blocks sending; user and port
        ' are not required here.
        If mailer.EMail_From = "" Or mailer.EMail_Server = "" Or mailer.EMail_Passwd = "" Then
            MessageBox.Show("Absender, Ausgangsserver oder Passwort fehlen", "Testnachricht an: " & mailer.EMail_To)
        ElseIf mailer.EMail_Send Then
            MessageBox.Show("E-Mail an " & mailer.EMail_To, "E-Mail gesendet.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            MessageBox.Show("E-Mail an " & mailer.EMail_To, "E-Mail nicht gesendet.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub btnAnlage_Click(sender As Object, e As EventArgs) Handles btnAnlage.Click
        With OpenFileDialog1
            .Title = "Anlage hinzufügen"
            .Filter = "Alle Dateien|*.*"
            .CheckFileExists = True
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' Attachments accumulate as one semicolon-separated string, e.g. picking "a.pdf"
                ' then "b.png" gives "a.pdf;b.png".
                If texAnlagen.Text <> "" Then
                    texAnlagen.Text += ";"
                End If
                texAnlagen.Text += .FileName
            End If
        End With
    End Sub

    Private Sub btnBild_Click(sender As Object, e As EventArgs) Handles btnBilddatei.Click
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK AndAlso OpenFileDialog1.FileName <> "" Then
            ' Restore the remembered caret before inserting, since TextInsertAtCursor works at the
            ' current selection.
            TextBody.SelectionStart = BodytextSelStart
            TextInsertAtCursor(TextBody, "<img src=" & Chr(34) & OpenFileDialog1.FileName & Chr(34) & ">")
        End If
    End Sub

    Private Sub texPort_TextChanged(sender As Object, e As EventArgs)
        If Microsoft.VisualBasic.Right(texAdressFrom.Text, 11) = "t-online.de" Then
            If texPort.Text <> 25 And texPort.Text <> 587 Then
                MessageBox.Show("Bekannte Portnummern sind:" & vbCrLf & "25" & vbCrLf & "587 (SSL)", "Unbekannte Portnummer", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    Private Sub texServer_TextChanged(sender As Object, e As EventArgs) Handles texServer.TextChanged
        Const securesmtp As String = "securesmtp.t-online.de"
        Const smtpmail As String = "smtpmail.t-online.de"
        ' Right compares only the last 11 characters of the sender address. Because this runs on
        ' every keystroke, the hint can pop up repeatedly while the server name is typed, until
        ' the text equals one of the two names.
        If Microsoft.VisualBasic.Right(texAdressFrom.Text, 11) = "t-online.de" Then
            If texServer.Text <> securesmtp And texServer.Text <> smtpmail Then
                MessageBox.Show("Bekannte Server sind z.B.:" & vbCrLf & securesmtp & vbCrLf & smtpmail,
                                "Unbekannter Server", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If
        End If
    End Sub

    Private Sub texAnlagen_TextChanged(sender As Object, e As EventArgs) Handles texAnlagen.TextChanged
        ' Assigning Text here raises this handler again, so the shortening and the length check
        ' are re-run on the new value.
        texAnlagen.Text = PathNameShort(texAnlagen.Text)
        If Len(texAnlagen.Text) > texAnlagen.MaxLength Then
            MessageBox.Show("Die maximale Länge beträgt" & Str(texAnlagen.MaxLength) & " Zeichen.",
                            "Der Text für Anlagen ist zu lang.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Cut to MaxLength, keeping the leftmost characters.
            texAnlagen.Text = Microsoft.VisualBasic.Left(texAnlagen.Text, texAnlagen.MaxLength)
        End If
    End Sub

    Private Sub myOK_MyClick() Handles myOK.MyClick
        ' Settings are persisted only here; the test button uses the field values without storing
        ' them.
        OptionPut("EMail_SSL", checkSSL.Checked)
        OptionPut("EMail_From", texAdressFrom.Text)        ' Bei Empfangsfehlern kann eine gültige Absenderadresse notwendig sein
        OptionPut("EMail_Server", texServer.Text)
        OptionPut("EMail_Port", texPort.Text)
        OptionPut("EMail_User", texUser.Text)       ' Eigene Zugangsdaten
        OptionPut("EMail_Passwd", texPasswort.Text)
        Close()
    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Close()
    End Sub

    Private Sub picView_Click(sender As Object, e As EventArgs) Handles picView.Click
        ' Toggles masking so the password can be checked while typing.
        texPasswort.UseSystemPasswordChar = Not texPasswort.UseSystemPasswordChar
    End Sub

    Private Sub TextBody_Click(sender As Object, e As EventArgs) Handles TextBody.Click
        ' Remember the caret for a later image insertion.
        BodytextSelStart = TextBody.SelectionStart
    End Sub
End Class
