' Edits the stored e-mail templates of the EMails table through one shared ADODB recordset. Load
' first reads the Mitglieder column names into the field list, then reopens the same recordset on
' EMails; the list, delete and save routines and FormClosing all work on that open recordset.
' Selecting a template loads its subject, attachments and body through EMail_Read. The body is
' edited as text in texHTML and previewed in webHTML, whose formatting commands write the
' resulting HTML back into texHTML. OK stores the chosen address field and template name as
' options before closing.
Imports ADODB

Public Class frmST_EMail

    ''' <summary>
    ''' Opened twice in Load: first on Mitglieder only to read column names, then on EMails, where
    ''' it stays open until FormClosing closes it. Every template routine relies on it being
    ''' positioned on that table.
    ''' </summary>
    Dim adoRSet As New Recordset ' für Vorlagen und Felder

    Private Sub frmST_EMail_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        OptionPutLocation(Me, "")
        adoRSet.Close()

    End Sub

    Private Sub frmST_EMail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' Key code 27 is Escape; closing here runs FormClosing, which saves the window position
        ' and closes the recordset.
        If Asc(e.KeyChar) = 27 Then
            Me.Close()
        End If

    End Sub

    Private Sub frmST_EMail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        SetHelpTopic(Me, "MenuStamm_EMail")

        Dim ToolTip1 As New ToolTip
        ToolTip1.SetToolTip(btnBildDatei, "Link zur Bilddatei einfügen.")
        ToolTip1.SetToolTip(btnTagBR, "Tag für Zeilenvorschub einfügen.")
        ToolTip1.SetToolTip(btnTagP, "Tag-Paar für Absatz einfügen.")
        ToolTip1.SetToolTip(radInsText, "Datenfeld an der Curserposition einfügen.")
        ToolTip1.SetToolTip(radEMailField, "Die Adressaten der E-Mails.")
        ToolTip1.SetToolTip(radInsAnlage, "Datenfeld in die Anlage einfügen.")
        ToolTip1.SetToolTip(liFNames, "Bitte Datemfeld anklicken")

        OptionGetLocation(Me, "")
        labEMailField.Text = OptionGet("EMail_Field")
        ' With no address field stored yet, the address-field option is preselected, so the first
        ' click in the field list sets it instead of inserting text.
        If labEMailField.Text = "" Then
            radEMailField.Checked = True
        End If

        DBOpenADODBRecordSet(False, GloADOConn, adoRSet, "SELECT * FROM Mitglieder", False)

        ' Liste aktuallisieren
        Dim i As Int16

        liFNames.Items.Clear()
        ' Counting starts at 1, so the first Mitglieder column is left out; for columns Nr, Name,
        ' Ort only Name and Ort are listed.
        For i = 1 To adoRSet.Fields.Count - 1
            liFNames.Items.Add(adoRSet.Fields.Item(i).Name)
        Next i
        adoRSet.Close()

        ' ListeFill must run on the EMails recordset before the MaxLength values are read, so the
        ' text boxes cannot exceed the column widths.
        DBOpenADODBRecordSet(False, GloADOConn, adoRSet, "SELECT * FROM [EMails]", False)
        Call ListeFill()
        texStoredEMail.MaxLength = adoRSet.Fields.Item("Name").DefinedSize
        texBetreff.MaxLength = adoRSet.Fields.Item("Betreff").DefinedSize
        texAnlagen.MaxLength = adoRSet.Fields.Item("Anlagen").DefinedSize

        Dim oneF As FontFamily
        For Each oneF In FontFamily.Families
            coboxFont.Items.Add(oneF.Name)
        Next oneF
        ' Str gives " 1" to " 7" with a leading space, which Integer.TryParse in
        ' coboxSize_TextChanged accepts as leading white space.
        For i = 1 To 7
            coboxSize.Items.Add(Str(i))
        Next i

    End Sub

    Private Sub lisStoredListen_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lisStoredEMails.SelectedIndexChanged

        ListeLesen(lisStoredEMails.Text)

    End Sub

    Private Sub btnListLöschen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEMailDelete.Click

        ' Linear search on column 0, the template name. The loop stops at the first match whether
        ' or not the deletion is confirmed. Subject and body are cleared afterwards, but the name
        ' and attachment boxes keep their old values.
        adoRSet.MoveFirst()
        Do
            If "" & adoRSet.Fields.Item(0).Value = "" & lisStoredEMails.SelectedItem Then
                If MessageBox.Show("Wollen Sie die Vorlage " & lisStoredEMails.SelectedItem & " wirklich löschen ?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    adoRSet.Delete(AffectEnum.adAffectCurrent)
                End If
                Exit Do
            End If
            adoRSet.MoveNext()
        Loop While Not adoRSet.EOF

        Call ListeFill()
        Me.texBetreff.Text = ""
        Me.texHTML.Text = ""

    End Sub

    ''' <summary>
    ''' Ensures the sample templates exist, then rebuilds the list from the recordset and reselects
    ''' the template used last.
    ''' </summary>
    Private Sub ListeFill()

        Dim i As Int16
        Dim InsertIcon As Boolean

        lisStoredEMails.Items.Clear()

        ' Muster-Seiten anlegen wenn noch nicht vorhanden
        If adoRSet.BOF Then
            InsertIcon = False
        Else
            adoRSet.MoveFirst() ' wichtig damit OEF wahr wird bei der Abfrage
            Do
                If Strings.Left(adoRSet.Fields.Item(0).Value, 6) = "Muster" Then
                    InsertIcon = True
                End If
                adoRSet.MoveNext()
            Loop While Not adoRSet.EOF
        End If
        If Not InsertIcon Then
            ' neu einfügen
            adoRSet.AddNew()
            ' Fields are written by position 0 to 3. Position 0 is the name, which the list and
            ' the delete loop also read by index.
            adoRSet.Fields.Item(0).Value = "Muster-Text"
            adoRSet.Fields.Item(1).Value = ""
            adoRSet.Fields.Item(2).Value = ""
            Dim sCharacters As String, sCharacters2 As String
            sCharacters = "Liebes Mitglied!"
            sCharacters2 = "Dies ist ein "
            Dim sCharacters3 As String = "Musterbrief"
            Dim sCharacters4 As String = ", der einige Funktionen demonstriert."
            Dim sCharacters5 As String = "Das ist ein Datenfeld: "
            ' Uses the same brace placeholder syntax that liFNames_Click inserts, with the field
            ' name taken from KEYFIELDNAMES at KF_ORT.
            Dim sCharacters6 As String = "Sie wohnen im schönen {" & KEYFIELDNAMES(KF_ORT) & "}."
            Dim sCharacters7 As String = "Mit freundlichen Grüßen,"
            Dim sCharacters8 As String = "K. Beispiel"
            Dim sContent As String = sCharacters & vbCrLf & vbCrLf _
                            & sCharacters2 & sCharacters3 & sCharacters4 & vbCrLf & vbCrLf _
                               & sCharacters5 & sCharacters6 & vbCrLf & vbCrLf _
                                & sCharacters7 & vbCrLf & sCharacters8

            adoRSet.Fields.Item(3).Value = sContent
            adoRSet.Update()

            adoRSet.AddNew()
            adoRSet.Fields.Item(0).Value = "Muster-HTML"
            adoRSet.Fields.Item(1).Value = ""
            adoRSet.Fields.Item(2).Value = ""
            ' The HTML sample reuses the same sentences inside tags. Because it starts with "<",
            ' ListeLesen opens it in HTML mode.
            sContent = "<FONT color='blue' face='Bookman Old Style'>" & vbCrLf
            sContent += "<P>" & sCharacters & "</P><P>" & vbCrLf
            sContent += sCharacters2 & "<b>" & sCharacters3 & "</b>" & sCharacters4 & "</P>" & vbCrLf
            sContent += "<P>" & sCharacters5 & "<FONT color='red'>" & sCharacters6 & "</FONT></P>" & vbCrLf
            sContent += "<P>" & sCharacters7 & "<BR>" & sCharacters8 & "</P></FONT>"
            adoRSet.Fields.Item(3).Value = sContent
            adoRSet.Update()

            adoRSet.AddNew()
            ' Only name and content are set for this sample. One line is built per field-list
            ' entry from index 4 on, each a label followed by a "{[name]}" placeholder; ten
            ' entries give six lines.
            adoRSet.Fields.Item(0).Value = "Muster-Info"
            sContent = "<P>" & sCharacters & "<BR><BR>Die nachfolgenden Daten sind gespeichert.</P>"
            sContent += "<P><FONT color='blue' face='Courier New'>"
            For i = 4 To liFNames.Items.Count - 1
                sCharacters8 = liFNames.Items(i).ToString
                sContent += "<BR>" & sCharacters8 & ": {[" & sCharacters8 & "]}"
            Next i
            sContent += "</P></FONT>"
            adoRSet.Fields.Item(3).Value = sContent
            adoRSet.Update()
        End If

        ' Requery reloads the rows so the samples just added appear. The loop below always finds
        ' at least one row, because an empty table has just received the samples.
        adoRSet.Requery()
        adoRSet.MoveFirst() ' wichtig damit OEF wahr wird bei der Abfrage
        Do
            lisStoredEMails.Items.Add(adoRSet.Fields.Item(0).Value)
            adoRSet.MoveNext()
        Loop While Not adoRSet.EOF

        ' zuletzt geöffne Vorlage anklicken
        Dim Vorlage As String = OptionGet("EMail_Vorlage")
        For i = 0 To lisStoredEMails.Items.Count - 1
            If lisStoredEMails.Items(i) = Vorlage Then
                lisStoredEMails.SetSelected(i, True)
            End If
        Next i

    End Sub

    Private Sub ListeLesen(ByVal LName As String)

        EMail_Read(LName, False, "", texBetreff.Text, texAnlagen.Text, texHTML.Text, Nothing, False)
        texStoredEMail.Text = LName
        ' The mode depends only on the first character. "<p>Hallo" opens in HTML mode with the
        ' preview shown, while "Hallo" opens in text mode with the preview collapsed.
        Dim bHTML As Boolean = (Strings.Left(texHTML.Text, 1) = "<")
        radHTML.Checked = bHTML
        radText.Checked = Not bHTML
        SetWindow(bHTML)

    End Sub

    Private Sub btnEMailSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEMailSave.Click

        ' The default subject is set before the name check, so an empty name exits with that
        ' subject already in the box.
        If texBetreff.Text = "" Then
            texBetreff.Text = Application.ProductName & " Test-EMail"
        End If
        ' The subject is cut to the column width here. Attachments are limited by MaxLength and
        ' texAnlagen_TextChanged instead.
        Dim sBetreff As String = Strings.Left(texBetreff.Text, adoRSet.Fields.Item("Betreff").DefinedSize)
        Dim sName As String = texStoredEMail.Text
        If sName = "" Then Exit Sub
        Dim bSaved As Boolean
        ' A count below 1 goes straight to adding a new record without searching.
        If adoRSet.RecordCount < 1 Then
            bSaved = False
        Else
            adoRSet.MoveFirst()
            ' On a name match the row is updated in place and the loop stops without moving.
            ' ListeFill runs only for new names, since an update does not change the list.
            Do
                If "" & adoRSet.Fields.Item("Name").Value = sName Then
                    adoRSet.Fields.Item("Betreff").Value = sBetreff
                    adoRSet.Fields.Item("Anlagen").Value = texAnlagen.Text
                    adoRSet.Fields.Item("Inhalt").Value = texHTML.Text
                    adoRSet.Update()
                    bSaved = True
                End If
                If Not bSaved Then adoRSet.MoveNext()
            Loop Until adoRSet.EOF Or bSaved
        End If
        If Not bSaved Then
            ' Neuanlage
            adoRSet.AddNew()
            adoRSet.Fields.Item("Name").Value = sName
            adoRSet.Fields.Item("Betreff").Value = sBetreff
            adoRSet.Fields.Item("Anlagen").Value = texAnlagen.Text
            adoRSet.Fields.Item("Inhalt").Value = texHTML.Text
            adoRSet.Update()
            Call ListeFill()
        End If

        MessageBox.Show("Vorlage gespeichert unter: " & sName, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub liFNames_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles liFNames.Click

        If liFNames.SelectedIndex >= 0 Then
            ' Clicking "Ort" inserts "{Ort}" at the body or attachment caret, depending on the
            ' option chosen. In address-field mode the name goes into the label instead, and the
            ' option switches back to body insertion.
            Dim sString As String = liFNames.Items.Item(liFNames.SelectedIndex)
            If radInsText.Checked Then
                TextInsertAtCursor(Me.texHTML, "{" & sString & "}")
            End If
            If radInsAnlage.Checked Then
                TextInsertAtCursor(Me.texAnlagen, "{" & sString & "}")
            End If
            If radEMailField.Checked Then
                labEMailField.Text = sString
                radInsText.Checked = True
            End If
        End If

    End Sub

    Private Sub texHTML_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles texHTML.TextChanged

        ' Clearing the body leaves the last preview on screen.
        If texHTML.Text <> "" Then
            webHTML.DocumentText = texHTML.Text
        End If

    End Sub

    Private Sub btnBold_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBold.Click

        HTMLCommand("Bold")

    End Sub

    ''' <summary>
    ''' Applies an editing command to the preview document, then round-trips it through the
    ''' clipboard. The whole document is selected and copied, the HTML clipboard format is read, and
    ''' the selection and clipboard are cleared. The extracted fragment replaces texHTML, whose
    ''' TextChanged reloads the preview.
    ''' </summary>
    Private Sub HTMLCommand(ByVal Command As String, Optional ByVal Value As Object = Nothing)
        ' als Basis diente: http://www.codeproject.com/KB/string/html_editor.aspx
        Dim data As String
        If webHTML.Document Is Nothing Then Exit Sub
        Select Case Command
            Case "ForeColor"
                webHTML.Document.ExecCommand(Command, False, Value)
            Case "FontName"
                webHTML.Document.ExecCommand("FontName", False, Value)
            Case "FontSize"
                webHTML.Document.ExecCommand("FontSize", False, Value)
            Case Else
                webHTML.Document.ExecCommand(Command, False, webHTML.Document.Body)
        End Select
        webHTML.Document.ExecCommand("SelectAll", False, webHTML.Document.Body)
        webHTML.Document.ExecCommand("copy", False, webHTML.Document.Body)
        data = Clipboard.GetData(DataFormats.Html)
        webHTML.Document.ExecCommand("UnSelect", False, webHTML.Document.Body)
        Clipboard.Clear()
        ' InStr is 1-based and returns 0 when the marker is missing, and 20 is the marker's
        ' length. A missing start marker therefore gives exactly 20 and aborts. A start marker at
        ' 101 gives 121, and an end marker at 151 then yields 30 characters.
        Dim indexStart As Integer = InStr(data, "<!--StartFragment-->", CompareMethod.Binary) + 20
        Dim indexEnd As Integer = InStr(data, "<!--EndFragment-->", CompareMethod.Binary)
        If indexStart = 20 OrElse indexEnd < indexStart Then Exit Sub
        data = BodyFormat(Mid(data, indexStart, indexEnd - indexStart))
        texHTML.Text = data

    End Sub

    ''' <summary>
    ''' Replaces seven specific two-character sequences in the copied fragment with the German
    ''' umlauts and ß.
    ''' </summary>
    Private Function BodyFormat(ByVal BodyText As String) As String
        ' als Basis diente: http://www.codeproject.com/KB/string/html_editor.aspx

        Return BodyText.Replace("Ã¼", "ü").Replace("Ã¶", "ö").Replace("Ã¤", "ä").Replace("Ãœ", "Ü").Replace("Ã–", "Ö").Replace("Ã„", "Ä").Replace("ÃŸ", "ß")

    End Function

    Private Sub btnItalic_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnItalic.Click

        HTMLCommand("Italic")

    End Sub

    Private Sub btnUnderline_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUnderline.Click

        HTMLCommand("Underline")

    End Sub

    Private Sub btnColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnColor.Click

        Dim test As Color
        ' Cancelling the colour dialog still applies black.
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            test = ColorDialog1.Color
        Else
            test = Color.Black
        End If
        HTMLCommand("ForeColor", ColorTranslator.ToHtml(test))

    End Sub

    Private Sub coboxFont_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles coboxFont.TextChanged

        ' Fires on each text change, so typing a font name sends one command per keystroke.
        HTMLCommand("FontName", coboxFont.Text)

    End Sub

    Private Sub coboxSize_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles coboxSize.TextChanged

        Dim iSize As Integer
        If Integer.TryParse(coboxSize.Text, iSize) Then HTMLCommand("FontSize", iSize)

    End Sub

    ''' <summary>
    ''' Opening paragraph tags become line breaks first. Then everything from "&lt;" through "&gt;"
    ''' is dropped character by character, so "&lt;P&gt;Hi&lt;b&gt;x&lt;/b&gt;" becomes a line break
    ''' followed by "Hix". Entities stay as written.
    ''' </summary>
    Private Sub radText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles radText.Click

        Dim i As Int16 = 1
        Dim sChar As String
        Dim sText As String = ""
        texHTML.Text = texHTML.Text.Replace("<P>", vbCrLf)
        texHTML.Text = texHTML.Text.Replace("<p>", vbCrLf)
        Do
            sChar = Mid$(texHTML.Text, i, 1)
            If sChar = "<" Then
                Do
                    sChar = Mid$(texHTML.Text, i, 1)
                    If sChar = ">" Then Exit Do
                    i += 1
                Loop While i <= Len(texHTML.Text)
            Else
                sText += sChar
            End If
            i += 1
        Loop While i <= Len(texHTML.Text)
        texHTML.Text = sText
        SetWindow(False)

    End Sub

    Private Sub radHTML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles radHTML.Click

        Dim i As Int16 = 1
        Dim sChar As String
        Dim sText As String = "<p>"
        ' Runs only while the preview is collapsed (text mode), so clicking in HTML mode does not
        ' wrap the text twice.
        If Not SplitContainer1.Panel2Collapsed Then Exit Sub
        Do
            sChar = Mid$(texHTML.Text, i, 1)
            ' Each CR becomes "<br>" plus a line break, and the extra increment skips the
            ' character after it. "A", CRLF, "B" becomes "<p>A<br>", CRLF, "B</p>".
            If sChar = vbCr Then
                sText += "<br>" & vbCrLf
                i += 1
            Else
                sText += sChar
            End If
            i += 1
        Loop While i <= Len(texHTML.Text)
        sText += "</p>"
        texHTML.Text = sText
        SetWindow(True)

    End Sub

    Private Sub SetWindow(ByVal HTML As Boolean)

        ' HTML mode shows the preview panel and enables the tag buttons; text mode hides and
        ' disables them.
        SplitContainer1.Panel2Collapsed = Not HTML
        labTag.Enabled = HTML
        btnTagP.Enabled = labTag.Enabled
        btnTagBR.Enabled = labTag.Enabled

    End Sub

    Private Sub btnTagP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTagP.Click

        ' SelectionStart is 0-based while Mid is 1-based, hence the +1. For "abcdef" with start 2
        ' and length 2 the result is "ab<p>cd</p>ef".
        Dim sText As String = Strings.Left(texHTML.Text, texHTML.SelectionStart) & "<p>"
        sText = sText & Mid(texHTML.Text, texHTML.SelectionStart + 1, texHTML.SelectionLength) & "</p>"
        sText = sText & Mid(texHTML.Text, texHTML.SelectionStart + 1 + texHTML.SelectionLength)
        texHTML.Text = sText

    End Sub

    Private Sub btnTagBR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTagBR.Click

        ' Inserts "<br>" at the selection start; any selected text stays in place after it.
        Dim sText As String = Strings.Left(texHTML.Text, texHTML.SelectionStart) & "<br>" & Mid(texHTML.Text, texHTML.SelectionStart + 1)
        texHTML.Text = sText

    End Sub

    Private Sub myOK_MyClick() Handles myOK.MyClick

        ' Only OK stores these options. Cancel and Escape close without them, so the next Load
        ' reselects the previously stored template.
        OptionPut("EMail_Field", labEMailField.Text)
        OptionPut("EMail_Vorlage", texStoredEMail.Text)
        Me.Close()

    End Sub

    Private Sub myCancel_MyClick() Handles myCancel.MyClick

        Me.Close()

    End Sub

    Private Sub btnAnlage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAnlage.Click

        OpenFileDialog1.Title = "Anlage hinzufügen"
        OpenFileDialog1.Filter = "Alle Dateien|*.*"
        OpenFileDialog1.CheckFileExists = True
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Paths are joined with semicolons; the TextChanged handler then shortens them and
            ' enforces the length.
            If texAnlagen.Text <> "" Then
                texAnlagen.Text &= ";"
            End If
            texAnlagen.Text &= OpenFileDialog1.FileName
        End If

    End Sub

    Private Sub texAnlagen_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles texAnlagen.TextChanged

        ' Assigning Text inside its own TextChanged raises the event again whenever the value
        ' changes. It settles once shortening and cutting leave the text unchanged.
        texAnlagen.Text = PathNameShort(texAnlagen.Text)
        If Len(texAnlagen.Text) > texAnlagen.MaxLength Then
            MessageBox.Show("Die maximale Länge beträgt" & Str(texAnlagen.MaxLength) & " Zeichen.", _
                            "Der Text für Anlagen ist zu lang.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            texAnlagen.Text = Strings.Left(texAnlagen.Text, texAnlagen.MaxLength)
        End If

    End Sub

    Private Sub btnParameter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnParameter.Click

        Dim frm As New frmST_EMailPara
        frm.Show()

    End Sub

    Private Sub btnBild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBildDatei.Click
        ' OpenFileDialog1 is shared with btnAnlage_Click, so after adding an attachment this
        ' dialog keeps that title and filter. The chosen path is inserted as a quoted img source
        ' at the caret.
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TextInsertAtCursor(Me.texHTML, "<img src=" & """" & OpenFileDialog1.FileName & """" & ">")
        End If
    End Sub
End Class
