' Previews and sends templated e-mails to a selected set of member records. On load it lists the
' stored views and procedures and the saved templates. Choosing a template sets EMailVorlage and
' HTMLFormat, and choosing a query opens adoRSetMitgl through OpenRecordset, which sizes the
' scrollbar and renders the current record. Sending walks the records from the first, builds each
' message with EMail_Read, sends it through the clsEMail instance and appends a row to EMailsLog.
' Testing walks the same records and only counts missing or invalid addresses. Both loops stop on
' the shared SendWasCanceled flag.
Imports System.Net.Mail
Imports System.Threading

Public Class frmDatei_EMail

    ''' <summary>
    ''' Current member recordset: replaced in OpenRecordset, read by the preview, test and send
    ''' loops, and closed when the form closes.
    ''' </summary>
    Dim adoRSetMitgl As ADODB.Recordset
    ''' <summary>
    ''' Bound to GloADOConn in Load, so it must be set before lisStoredQueries_Click looks up views
    ''' and procedures by name.
    ''' </summary>
    Dim adoxCatalog As New ADOX.Catalog
    Dim EMailVorlage As String
    Dim HTMLFormat As Boolean
    ''' <summary>
    ''' Shared stop flag, set by the Mail cancel event or the Stopp button and checked inside the
    ''' send and test loops.
    ''' </summary>
    Dim SendWasCanceled As Boolean = False
    ''' <summary>
    ''' Pause in milliseconds after each test record, taken from scrollSleep.
    ''' </summary>
    Dim SleepInterval As Short = 500

    ''' <summary>
    ''' Declared WithEvents so Mail_MyEMailSend_Canceled receives the cancel event raised while
    ''' sending.
    ''' </summary>
    WithEvents Mail As New clsEMail

    Private Sub frmDatei_EMail_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        OptionPutLocation(Me, "")
        ' Errors are ignored so closing still succeeds if the recordset was never opened or is
        ' already closed.
        On Error Resume Next
        adoRSetMitgl.Close()
    End Sub

    Private Sub frmDatei_EMail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' KeyPress delivers a character, so its code is compared with Keys.Escape (27).
        If Asc(e.KeyChar) = Keys.Escape Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Sub frmDatei_EMail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetHelpTopic(Me, "MenuDatei_EMail")

        Dim myTip As New ToolTip

        myTip.SetToolTip(btnVorlagen, "Oder über Hauptmenü: Stammdaten")
        myTip.SetToolTip(btnMitglAuswahl, "Oder über Hauptmenü Mitglieder")
        myTip.SetToolTip(checkActQuery, "Oder alle aktuellen Mitglieder")
        myTip.SetToolTip(btnTest, "..der gewählten Vorlage mit den ausgewählten Mitgliedern")
        myTip.SetToolTip(scrollSleep, "- Pause zwischen den E-Mails +")

        ' Restores the saved window position, which FormClosing writes back with
        ' OptionPutLocation.
        OptionGetLocation(Me, "")
        SetControlFont(Me)
        
        ' ADOX-Obj öffnen
        adoxCatalog.ActiveConnection = GloADOConn

        ' -----------------------------------
        ' Abfragen
        ' -----------------------------------
        lisStoredQueries_Fill()

        ' Filling the template list can preselect the saved favourite, which fires
        ' SelectedIndexChanged and loads that template before any records are opened.
        ListeStoredEMails_Fill()

        ' Kein Auswahl -> Recordset leer
        OpenRecordset("")

    End Sub

    Private Sub lisStoredQueries_Fill()
        ' -----------------------------------
        ' Abfragen
        ' -----------------------------------
        Dim myObjekt As String = ""
        Dim myQBName As String
        Dim mystrListe(,) As String
        Dim I As Short

        ' The result is a two-dimensional array whose first row holds the object names, indexed
        ' along the second dimension.
        mystrListe = ViewsAndQueries(myObjekt)

        On Error Resume Next

        lisStoredQueries.Items.Clear()

        For I = 0 To UBound(mystrListe, 2)
            myQBName = mystrListe(0, I)
            If Not (myObjekt) Like "Spenden*" Or myQBName Like "Spende*" Then
                lisStoredQueries.Items.Add(myQBName)
            End If
        Next I
        ' An empty list is disabled so the Click handler never runs without a selection.
        lisStoredQueries.Enabled = lisStoredQueries.Items.Count > 0

    End Sub

    Private Sub ListeStoredEMails_Fill()
        ' ------------------------------------
        ' E-Mail
        ' ------------------------------------
        lisStoredEMails.Items.Clear()

        Dim I As Short
        Dim myFav As String
        Dim adoRSet As New ADODB.Recordset

        DBOpenADODBRecordSet(True, GloADOConn, adoRSet, "SELECT * FROM [EMails]", False)
        ' RecordCount is tested as a truth value; the Do..Loop Until form reads a row before
        ' checking EOF, so it needs this guard against an empty table.
        If adoRSet.RecordCount Then
            Do
                lisStoredEMails.Items.Add(adoRSet.Fields("Name").Value)
                adoRSet.MoveNext()
            Loop Until adoRSet.EOF

            ' The saved template name is selected if it is in the list, which loads it into the
            ' preview.
            myFav = OptionGet("EMail_Vorlage")

            For I = 0 To lisStoredEMails.Items.Count - 1
                If lisStoredEMails.Items(I) = myFav Then
                    lisStoredEMails.SetSelected(I, True)
                End If
            Next

        End If
        adoRSet.Close()

    End Sub

    Private Sub ListeStoredEMails_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lisStoredEMails.SelectedIndexChanged
        EMailVorlage = lisStoredEMails.Text
        'Rückgabefelder = Felder, die über die Abfrage nicht erfasst werden (BCC, CC, etc)
        EMail_Read(EMailVorlage, HTMLFormat, "", laBetreff.Text, laAnlagen.Text, texInhalt.Text, Nothing, False)
        ' HTML templates hide the text panel and show the browser; plain ones hide the browser
        ' panel.
        If HTMLFormat Then
            webHTML.DocumentText = texInhalt.Text
            SplitContainer1.Panel1Collapsed = True
        Else
            SplitContainer1.Panel2Collapsed = True
        End If

    End Sub

    Private Sub lisStoredQueries_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lisStoredQueries.Click
        '------------------------------------
        ' Mitglieder
        '------------------------------------
        Dim mySQLText As String
        Dim myACmd As ADODB.Command

        On Error Resume Next
        ' Tries the view first and then the procedure. If the name is also a procedure, that
        ' command wins. If the name is neither, myACmd stays Nothing and nothing is opened.
        myACmd = adoxCatalog.Views(lisStoredQueries.SelectedItem).Command
        myACmd = adoxCatalog.Procedures(lisStoredQueries.SelectedItem).Command
        On Error GoTo 0
        ' Neither a view nor a procedure with this name was found.
        If myACmd Is Nothing Then Exit Sub

        mySQLText = myACmd.CommandText
        OpenRecordset(mySQLText)

    End Sub

    Private Sub OpenRecordset(ByVal SQL As String)
        Dim myKeyF As String

        ' The preview is cleared first, so it stays empty if the key-field check below rejects the
        ' query.
        laMailNr.Text = "0"
        laBetreff.Text = ""
        texInhalt.Text = ""

        ' An empty string means the default member selection; any other SQL has its reference-date
        ' placeholders replaced.
        If SQL = "" Then
            SQL = GetMGSelectedQuery(1, False, "Mitglieder")
        Else
            SQL = QueryReplaceRefdate(SQL)
        End If

        myKeyF = OptionGet("EMail_Field")
        ' The configured address field must appear in the SQL unless the query selects all
        ' columns. In "SELECT * FROM x" the first "*" is at position 8, so the check is skipped;
        ' in "SELECT Name FROM x" there is no "*" and the field name must appear in the text.
        If myKeyF <> "" And (InStr(SQL, "*") > 9 Or InStr(SQL, "*") = 0) And
                InStr(SQL, myKeyF) = 0 Then
            MessageBox.Show("Datenfeld " & myKeyF & " fehlt in der Abfrage", Me.Text,
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        laMailCount.Text = "0"
        ' The previous recordset is closed before it is replaced.
        If adoRSetMitgl IsNot Nothing AndAlso adoRSetMitgl.State = ADODB.ObjectStateEnum.adStateOpen Then adoRSetMitgl.Close()
        adoRSetMitgl = New ADODB.Recordset
        ' If the SQL fails, the error is shown and the buttons that need records are disabled.
        Try
            DBOpenADODBRecordSet(True, GloADOConn, adoRSetMitgl, SQL, True)
        Catch ex As Exception
            MessageBox.Show(SQL & vbNewLine & ex.Message, "Fehlerhafte Abfrage")
            btnTest.Enabled = False
            btnSendMail.Enabled = False
            scrollRecordSet.Enabled = False
            Exit Sub
        End Try

        laMailCount.Text = adoRSetMitgl.RecordCount

        SetScroll()
        ShowOneMail()

        If myKeyF = "" Then
            laMailTo.Text = "Datenfeld?"
        Else
            laMailTo.Text = myKeyF
        End If

        ' The buttons and scrollbar are enabled only when the count label is not "0".
        btnTest.Enabled = laMailCount.Text <> "0"
        btnSendMail.Enabled = btnTest.Enabled
        scrollRecordSet.Enabled = btnTest.Enabled

    End Sub

    Private Sub ShowOneMail()

        If adoRSetMitgl.RecordCount Then

            ' The scrollbar value is used directly as the 1-based record position.
            adoRSetMitgl.AbsolutePosition = scrollRecordSet.Value
            laMailNr.Text = scrollRecordSet.Value

            ' Clamps the cursor to the last or first row if the position lands outside the
            ' recordset.
            If adoRSetMitgl.EOF Then
                adoRSetMitgl.MoveLast()
            End If

            If adoRSetMitgl.BOF Then
                adoRSetMitgl.MoveFirst()
            End If

            ' Renders the chosen template against the current record into the subject, attachments
            ' and body controls.
            EMail_Read(EMailVorlage, HTMLFormat, laMailTo.Text, laBetreff.Text, laAnlagen.Text, texInhalt.Text, adoRSetMitgl, False)

            If HTMLFormat Then webHTML.DocumentText = texInhalt.Text

        End If

    End Sub

    Private Sub scrollRecordSet_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles scrollRecordSet.ValueChanged

        ' Mono raises ValueChanged already when the designer sets Minimum, before any recordset is open.
        If adoRSetMitgl Is Nothing Then Exit Sub
        ShowOneMail()

    End Sub

    Private Sub SetScroll()
        If adoRSetMitgl.RecordCount > 0 Then
            ' LargeChange grows with the record count: 1 up to 10 records, 5 up to 50, and 10
            ' beyond that.
            Select Case adoRSetMitgl.RecordCount
                Case Is <= 10
                    scrollRecordSet.LargeChange = 1
                Case Is <= 50
                    scrollRecordSet.LargeChange = 5
                Case Else
                    scrollRecordSet.LargeChange = 10
            End Select
            scrollRecordSet.SmallChange = 1
            ' A scrollbar can only reach Maximum − LargeChange + 1 by user input, so LargeChange −
            ' 1 is added. With 30 records, LargeChange is 5 and Maximum is 34, so the highest
            ' reachable value is 30.
            scrollRecordSet.Maximum = adoRSetMitgl.RecordCount + (scrollRecordSet.LargeChange) - 1
            scrollRecordSet.Value = adoRSetMitgl.AbsolutePosition
        End If
    End Sub

    Private Sub myCancel_MyClick() Handles myCancel.MyClick
        Me.Close()
    End Sub

    Private Sub checkActQuery_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkActQuery.CheckedChanged
        Dim mySQL As String

        ' The checkbox switches between selection 4 (current members) and the default selection 1,
        ' and disables the query list while it is checked.
        lisStoredQueries.Enabled = Not checkActQuery.Checked
        If checkActQuery.Checked Then
            mySQL = GetMGSelectedQuery(4, True, "Mitglieder")
        Else
            mySQL = GetMGSelectedQuery(1, True, "Mitglieder")
        End If
        OpenRecordset(mySQL)

    End Sub

    Private Sub btnSendMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendMail.Click

        btnSendMail_Real()

    End Sub

    Private Sub btnSendMail_Real()

        Dim newMessage As New MailMessage()

        Dim eMailFrom As String = ""
        Dim eMailTo As String = ""
        Dim eMailServer As String = ""
        Dim eMailPort As Integer = 0
        Dim eMailUser As String = ""
        Dim eMailPasswd As String = ""
        Dim mySSL As Boolean

        Dim EMailField As String = ""
        Dim EMailText As String = ""
        Dim myCheck As String
        Dim myEMailEmpty, myEMailError As Integer
        Dim rsetEMailsLog As ADODB.Recordset
        Dim I As Short
        Dim EMailCount As Short

        ' Absender
        ' "Ich sende E-Mails von dieser Adresse: eMailFrom"
        EMail_Parameter(eMailFrom, eMailServer, eMailPort, eMailUser, eMailPasswd, mySSL)
        ' Nothing is sent without a sender address from the master-data settings.
        If eMailFrom = "" Then
            MessageBox.Show("Bitte unter 'Stammdaten' die Parameter definieren", "E-Mails nicht zustellbar",
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        EMailTo = ""

        ' Eigenschaften
        Mail.EMail_From = eMailFrom
        Mail.EMail_Priority = 0
        Mail.EMail_Server = eMailServer
        Mail.EMail_SSL = mySSL
        Mail.EMail_Port = eMailPort
        Mail.EMail_HTML = HTMLFormat
        Mail.EMail_User = eMailUser
        Mail.EMail_Passwd = eMailPasswd

        rsetEMailsLog = New ADODB.Recordset
        DBOpenADODBRecordSet(False, GloADOConn, rsetEMailsLog, "SELECT * FROM EMailsLog", False)

        ' Sending always starts at the first record, whatever record the preview shows.
        adoRSetMitgl.MoveFirst()

        SendWasCanceled = False
        EMailCount = adoRSetMitgl.RecordCount
        myfrmProgress = New frm_Progress
        myfrmProgress.Show()
        myfrmProgress.MyText = "=E-Mail gesendet an: "
        myfrmProgress.MyProgSteps = EMailCount
        For I = 1 To EMailCount

            ' newMessage only holds the subject; the recipient, attachment and body for this
            ' record come back in EMailTo, EMailField and EMailText.
            EMail_Read(EMailVorlage, False, EMailTo, newMessage.Subject, EMailField, EMailText, adoRSetMitgl, False)

            ' "?" means the record has no address and is counted as empty; any address not
            ' classified as a mail address (code 2) is counted as an error. Both are skipped.
            If EMailTo = "?" Then
                EMailTo = ""
                myEMailEmpty += 1
            ElseIf (IsUrlOrMailOrFile(EMailTo) <> 2) Then
                EMailTo = ""
                myEMailError += 1
            End If

            If EMailTo <> "" Then

                texInhalt.Text = EMailText
                If HTMLFormat Then webHTML.DocumentText = EMailText

                ' Lets the preview repaint and lets the cancel event reach the form during the
                ' loop.
                System.Windows.Forms.Application.DoEvents()

                Mail.EMail_To = EMailTo
                Mail.EMail_Subject = newMessage.Subject
                Mail.EMail_Attachment = EMailField
                Mail.EMail_Body = EMailText

                ' Reading EMail_Send performs the send and returns whether it succeeded.
                Dim EMailSent As Boolean = Mail.EMail_Send

                ' E-Mail-Log
                rsetEMailsLog.AddNew()
                rsetEMailsLog.Fields(1).Value = Date.Now
                ' Text is cut to the column's DefinedSize so the log update does not overflow the
                ' field.
                myCheck = Strings.Left(EMailTo, rsetEMailsLog.Fields(2).DefinedSize)
                rsetEMailsLog.Fields(2).Value = myCheck
                ' Name und Vorname
                myCheck = Strings.Left(adoRSetMitgl.Fields(GloKeyF(KF_NAC)).Value & ", " & adoRSetMitgl.Fields(GloKeyF(KF_VOR)).Value, rsetEMailsLog.Fields(3).DefinedSize)
                rsetEMailsLog.Fields(3).Value = myCheck
                ' The log records the template name on success, or "nicht gesendet" on failure.
                If EMailSent Then
                    rsetEMailsLog.Fields(4).Value = EMailVorlage
                Else
                    rsetEMailsLog.Fields(4).Value = "nicht gesendet"
                End If
                rsetEMailsLog.Update()
                If EMailSent Then
                    myfrmProgress.MyText = EMailTo
                End If
                ' The progress bar advances only for records that had a valid address.
                myfrmProgress.MyProgAdd()

            End If

            System.Windows.Forms.Application.DoEvents()

            ' Cancellation is checked after each record, so the current one is fully sent and
            ' logged before the loop stops.
            If SendWasCanceled Then Exit For

            adoRSetMitgl.MoveNext()

        Next

        ' Marks the progress window as finished; the empty and error totals are then shown on this
        ' form.
        myfrmProgress.MyFertig = True

        laEmpty.Text = CStr(myEMailEmpty)
        laError.Text = CStr(myEMailError)

        rsetEMailsLog.Close()

        ' Blocks the UI for one second after the log is closed.
        Thread.Sleep(1000)

    End Sub

    Private Sub Mail_MyEMailSend_Canceled() Handles Mail.MyEMailSend_Canceled
        SendWasCanceled = True
    End Sub

    Private Sub btnFreeSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFreeSelect.Click
        Dim myfrmNameWahl As New frm_NamenWahl

        ' The dialog receives the configured address field; its query still passes OpenRecordset's
        ' key-field check.
        myfrmNameWahl.EMailField = OptionGet("EMail_Field")
        If myfrmNameWahl.ShowDialog() = Windows.Forms.DialogResult.OK Then
            OpenRecordset(myfrmNameWahl.MyQuery)
        End If

    End Sub

    Private Sub btnVorlagen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVorlagen.Click
        Dim myfrmSTfrmEMails As New frmST_EMail

        myfrmSTfrmEMails.ShowDialog(Me)

    End Sub

    Private Sub btnMitglAuswahl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMitglAuswahl.Click
        Dim myfrmMG_Query As frmMG_Query

        myfrmMG_Query = New frmMG_Query
        myfrmMG_Query.Start("Mitglieder")

    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Dim I As Short
        Dim myEMailTo As String = ""
        Dim myError As Integer
        Dim myFree As Integer

        ' The same button starts and stops the test. The DoEvents call inside the loop lets a
        ' second click set SendWasCanceled, which is checked at the top of the next pass.
        If btnTest.Text = "Stopp" Then
            btnTest.Text = "Test"
            SendWasCanceled = True
        Else
            btnTest.Text = "Stopp"
            SendWasCanceled = False
        End If

        adoRSetMitgl.MoveFirst()

        For I = 1 To adoRSetMitgl.RecordCount

            If SendWasCanceled Then Exit For

            ' Renders each record into the visible preview, so the test steps through every member
            ' mail on screen.
            EMail_Read(EMailVorlage, False, myEMailTo, laBetreff.Text, laAnlagen.Text, texInhalt.Text, adoRSetMitgl, False)
            If HTMLFormat Then webHTML.DocumentText = texInhalt.Text

            ' E-Mail
            System.Windows.Forms.Application.DoEvents()

            If myEMailTo = "?" Then
                myEMailTo = ""
                myFree += 1
            ElseIf (IsUrlOrMailOrFile(myEMailTo) <> 2) Then
                myEMailTo = ""
                myError += 1
            End If
            ' Counters update on every record, so the labels show running totals during the test.
            laEmpty.Text = CStr(myFree)
            laError.Text = CStr(myError)

            ' The test pauses for the scrollSleep value after each record.
            Thread.Sleep(SleepInterval)

            ' This stays in effect for the rest of the method, so a MoveNext past the end does not
            ' raise.
            On Error Resume Next
            adoRSetMitgl.MoveNext()

        Next I

        ' Resets the record-number label and the button text after the test ends or is stopped.
        laMailNr.Text = "0"
        btnTest.Text = "Test"

    End Sub

    Private Sub btnEMailLog_Click(sender As Object, e As EventArgs) Handles btnEMailLog.Click

        Dim MyGrid As New frm_RecordsGrid

        ' Opens a grid on the log table that the send loop writes to.
        MyGrid.MyGridRecord.MyTableName = "EMailsLog"
        MyGrid.Show()

    End Sub

    Private Sub scrollSleep_Scroll_1(sender As Object, e As ScrollEventArgs) Handles scrollSleep.Scroll
        ' The scrollbar value becomes the pause in milliseconds used by the test loop.
        SleepInterval = scrollSleep.Value
    End Sub

End Class
