''' <summary>
''' The Kassenbuch menu's jobs run as a user runs them, through the main window's routines, on a
''' new local database file and, for booking and closing, on a MariaDB database. The sample
''' database holds section 2026 with one booking "Übertrag vom Vorjahr" (1000 on Girokonto).
''' </summary>
Public Class KassenbuchJobsTests
    ''' <summary>A new database opened as the program starts with it: the cash-book queries of
    ''' an earlier test (the program keeps them across opening another database) are cleared.</summary>
    Private Shared Sub Start(server As Boolean)
        ' Clearing both queries matters because some tests read GloKBQuery afterwards.
        ' TestQueryWithoutHitKeepsDefault expects it to still be "" after a query with no hit,
        ' which only holds if it started empty.
        GloKBQueryOpen = ""
        GloKBQuery = ""
        ' Both branches are expected to hold the same sample content. That is why each shared job
        ' below is run once through each branch with the same expected results.
        If server Then NewServerDatabase() Else NewFileDatabase()
    End Sub

    ''' <summary>The rows of a query through GloADOConn, "a|b;c|d".</summary>
    Private Shared Function Rows(sql As String) As String
        ' The recordset is opened inside Dialogs, so a message box raised while opening is
        ' answered and collected instead of blocking the test. Any collected message is turned
        ' into an exception.
        Dim rs As New ADODB.Recordset
        ' Queries here are written once. When GloServerSelected is set, the text is first passed
        ' through QueryConvert, so the same SQL string serves both the file and the server
        ' database.
        Dim errors = Dialogs(Sub() DBOpenADODBRecordSet(True, GloADOConn, rs, If(GloServerSelected, QueryConvert(sql, True), sql), False))
        If errors.Count > 0 Then Throw New Exception(String.Join(vbLf, errors))
        Dim lines As New List(Of String)
        Do While Not rs.EOF
            ' Each field is prefixed with "" so the row becomes plain text. A row holding "x" and
            ' 5 gives "x|5", and two such rows give "x|5;y|6". A query with no rows gives "",
            ' which TestUmbuchenMovesBookingsOnServer relies on.
            lines.Add(String.Join("|", Enumerable.Range(0, rs.Fields.Count).Select(Function(i) "" & rs.Fields(i).Value)))
            rs.MoveNext()
        Loop
        ' The recordset is closed before the joined text is returned, so nothing is left open
        ' between the many Rows calls of one test.
        rs.Close()
        Return String.Join(";", lines)
    End Function

    ''' <summary>
    ''' Runs body answering its dialogs: message boxes OK/Yes (or Cancel/No), the input box with
    ''' input, Mono's file dialogs with file, other dialogs with their accept button or closed.
    ''' Returns "caption|text" of each message box.
    ''' </summary>
    Private Shared Function Dialogs(body As Action, Optional input As String = "", Optional file As String = "", Optional accept As Boolean = True, Optional ready As Func(Of Boolean) = Nothing) As List(Of String)
        ' Only message boxes are recorded in this list. Input boxes, file dialogs and other
        ' dialogs are answered but leave no trace in the result.
        Dim shown As New List(Of String)
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        ' The lambda is handed to Ticking together with body, and each call looks at the forms
        ' open at that moment. A dialog opened while body runs is therefore found on a later call
        ' and answered there.
        Ticking(Sub()
                ' The filter skips the main window, non-modal and hidden forms, and forms that
                ' already carry a DialogResult, so a form answered on an earlier pass is not
                ' answered again. ToList takes a snapshot because answering a form can close it
                ' and change OpenForms during the loop.
                For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot myfrmMain_Start AndAlso x.Modal AndAlso x.Visible AndAlso x.DialogResult = DialogResult.None).ToList()
                    ' A form that has a private msgbox_text field is treated as a message box. Its
                    ' caption and text are read through reflection because the form exposes them
                    ' no other way.
                    Dim textField = f.GetType().GetField("msgbox_text", flags)
                    ' The owner field is looked up on the form's own type first and then on its
                    ' base type. A non-Nothing result together with a FileDialog value marks
                    ' Mono's file dialog form.
                    Dim owner = If(f.GetType().GetField("owner", flags), f.GetType().BaseType.GetField("owner", flags))
                    If textField IsNot Nothing Then
                        shown.Add(f.Text & "|" & CStr(textField.GetValue(f)))
                        Dim buttons = CType(f.GetType().GetField("msgbox_buttons", flags).GetValue(f), MessageBoxButtons)
                        ' Both Yes/No button sets count as a question. A plain OK or OK/Cancel box
                        ' is answered through the other branch of the If below.
                        Dim yesNo = buttons = MessageBoxButtons.YesNo OrElse buttons = MessageBoxButtons.YesNoCancel
                        ' With accept set to False, a Yes/No question gets No and any other box
                        ' gets Cancel. TestBuchenOnMemberAccountAsksBeforeBoth uses this to refuse
                        ' the "Betrag alt:" question once before confirming it.
                        f.DialogResult = If(accept, If(yesNo, DialogResult.Yes, DialogResult.OK), If(yesNo, DialogResult.No, DialogResult.Cancel))
                    ElseIf TypeOf f Is frm_Inputbox Then
                        ' The input box gets the text passed as input, and then its OK button is
                        ' clicked. With no input given, an empty string is confirmed.
                        CType(f, frm_Inputbox).teInput.Text = input
                        CType(f, frm_Inputbox).myOK.Button1.PerformClick()
                    ElseIf owner IsNot Nothing AndAlso TypeOf owner.GetValue(f) Is FileDialog Then
                        ' Mono's own file dialog: the name typed in, then its Open/Save button.
                        Dim fd = owner.GetValue(f)
                        ' When no file argument is passed, the empty default is typed in. Tests
                        ' that expect a file dialog always pass a path.
                        CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(fd), ComboBox).Text = file
                        CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(fd), Button).PerformClick()
                    ElseIf ready IsNot Nothing AndAlso Not ready() Then
                        ' (a print preview stays open until its pages are made)
                    ElseIf accept AndAlso f.AcceptButton IsNot Nothing Then
                        ' A dialog with an accept button is confirmed through that button, so the
                        ' form's own click handler runs just as it does for a user.
                        f.AcceptButton.PerformClick()
                    Else
                        ' This branch also covers accept = False. Any dialog that is not a message
                        ' box, input box or file dialog is then closed with Cancel.
                        f.DialogResult = DialogResult.Cancel
                    End If
                Next
                End Sub, body)
        Return shown
    End Function

    ''' <summary>
    ''' Opens a form through a menu routine and fails the test if that routine showed any message
    ''' box.
    ''' </summary>
    Private Shared Function Open(Of T As Form)(menu As Action) As T
        Dim shown = Dialogs(menu)
        Check.AreEqual("", String.Join(vbLf, shown), "messages on opening " & GetType(T).Name)
        ' The last open form of type T is taken as the one just opened. In
        ' TestKontenAndPositionenShowSums the second frmKB_KontPos has to be found this way while
        ' the first is still open.
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    ''' <summary>Kontoauszug MT940 from the cash-book mask of a new file database, with the file read.</summary>
    Private Shared Function ReadMT940(file As String) As frmKB_MT940
        ' Every statement test begins on a fresh file database, so no account, booking or saved
        ' setting from an earlier test affects how the file is read.
        Start(False)
        ' The cash-book mask is opened first because the MT940 button lives on it. The tests later
        ' press btnBuchen on myfrmKB_Maske after picking a statement line.
        Dialogs(Sub() myfrmMain_Start.KBMaske())
        myfrmKB_Maske.btnMT940.PerformClick()
        ' Single throws if there is no MT940 form or more than one. This is why tests that reuse
        ' ReadMT940 close the form at their end.
        Dim f = Application.OpenForms.OfType(Of frmKB_MT940)().Single()
        ' The read button opens a file dialog, which Dialogs answers by typing this path and
        ' pressing Open.
        Dialogs(Sub() f.btnDatRead.PerformClick(), file:=file)
        Return f
    End Function

    ''' <summary>Kontoauszug CSV from the cash-book mask of a new file database, with the file read.</summary>
    Private Shared Function ReadCSV(file As String) As frmKB_CSV
        ' Same sequence as ReadMT940, using the CSV button and form.
        Start(False)
        Dialogs(Sub() myfrmMain_Start.KBMaske())
        myfrmKB_Maske.btnCSV.PerformClick()
        Dim f = Application.OpenForms.OfType(Of frmKB_CSV)().Single()
        Dialogs(Sub() f.btnRead.PerformClick(), file:=file)
        Return f
    End Function

    ''' <summary>Kassenbuch > buchen: fills the mask and presses Buchen; returns the messages shown.</summary>
    Private Shared Function Book(position As String, zweck As String, betrag As String, Optional mitglied As Integer = 0) As List(Of String)
        ' Messages shown while the mask opens go into the returned list together with those from
        ' Buchen. Callers compare the whole list with "", so any message fails them.
        Dim shown = Dialogs(Sub() myfrmMain_Start.KBMaske())
        With myfrmKB_Maske
            .coxPosition.Text = position
            ' A member number above zero switches the booking to that member. The default 0 leaves
            ' the mask's member settings as they are.
            If mitglied > 0 Then
                .chMitglied.Checked = True
                ' FindString matches by prefix and returns -1 when no entry starts with the text.
                ' In that case SelectedIndex becomes -1 and no member is selected.
                .coxMitgl.SelectedIndex = .coxMitgl.FindString(MitgliedPlusID(mitglied, False))
                ' Here the account option is cleared. With it checked, as in
                ' TestBuchenOnMemberAccountAsksBeforeBoth, Buchen first asks a question about the
                ' member's account.
                .chKonto.Checked = False
            End If
            ' Purpose and amount are typed key by key so that the boxes' key handlers see every
            ' character, as with real input such as "25,50".
            Type(.MyTexZweck, zweck)
            Type(.MyTexBetrag, betrag)
            shown.AddRange(Dialogs(Sub() .btnBuchen.PerformClick()))
        End With
        Return shown
    End Function

    ''' <summary>Types text into the box key by key, through its key handler.</summary>
    Private Shared Sub Type(box As MyTextbox, text As String)
        ' The box is emptied first, so the typed text replaces whatever the mask held before.
        box.MyText = ""
        For Each c In text
            Dim e As New KeyPressEventArgs(c)
            ' OnKeyPress is protected, so it is reached by reflection on the inner TextBox1. This
            ' runs the box's own key handler for each character.
            GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box.TextBox1, {e})
            ' A character is appended only when the handler leaves Handled false. A key the
            ' handler rejects is dropped, just as it would be for a user.
            If Not e.Handled Then box.TextBox1.AppendText(c)
        Next
    End Sub

    Private Shared Function FirstMember() As Integer
        ' MIN(MNr) picks a member that exists in the sample database. CInt throws if the table is
        ' empty, because Rows then returns "".
        Return CInt(Rows("SELECT MIN(MNr) FROM Mitglieder"))
    End Function

    ''' <summary>
    ''' Returns the chosen columns of every data row as displayed text, as "a|b;c|d". The grid's
    ''' new-row placeholder is excluded.
    ''' </summary>
    Private Shared Function Shown(g As DataGridView, ParamArray cols() As Integer) As String
        ' FormattedValue gives the text the grid shows, for example "1.000,00 €" for an amount,
        ' rather than the stored value.
        Return String.Join(";", g.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
            Select(Function(r) String.Join("|", cols.Select(Function(c) CStr(r.Cells(c).FormattedValue)))))
    End Function

    ' ---- 15 Kassenbuch > buchen --------------------------------------------------------------

    Private Shared Sub BookAndReadBack()
        ' The row count is taken first so that the check below can require exactly one new
        ' booking.
        Dim before = CInt(Rows("SELECT COUNT(*) FROM Kassenbuch"))
        Check.AreEqual("", String.Join(vbLf, Book("Spenden", "Spende Müller", "25,50")), "messages")
        Check.AreEqual(before + 1, CInt(Rows("SELECT COUNT(*) FROM Kassenbuch")), "rows")
        ' The booking is read back with its position and account joined in, so the check compares
        ' names rather than IDs.
        Dim row = Rows("SELECT Kassenbuch.Verwendungszweck, Kassenbuch.Betrag, [Position].NameI, Konto.NameI, Kassenbuch.Datum, Kassenbuch.Folge FROM (Kassenbuch INNER JOIN [Position] ON Kassenbuch.[Position] = [Position].ID) INNER JOIN Konto ON Kassenbuch.Konto = Konto.ID WHERE Verwendungszweck = 'Spende Müller'").Split("|"c)
        ' Folge 2 is expected because the sample section already holds one booking. Girokonto is
        ' expected although Book sets no account, so the account preselected in the mask is what
        ' gets booked. The amount goes through Format "0.00" so a stored 25.5 compares as "25,50"
        ' on either database.
        Check.AreEqual("Spende Müller|25,50|Spenden|Girokonto|" & Today.ToShortDateString() & "|2",
                       row(0) & "|" & Format(CDec(row(1)), "0.00") & "|" & row(2) & "|" & row(3) & "|" & CDate(row(4)).ToShortDateString() & "|" & row(5), "booked")
    End Sub

    Public Sub TestBuchenBooksEntryOnFile()
        InMain(Sub()
                   Start(False)
                   BookAndReadBack()
               End Sub)
    End Sub

    Public Sub TestBuchenBooksEntryOnServer()
        InMain(Sub()
                   Start(True)
                   BookAndReadBack()
               End Sub)
    End Sub

    Public Sub TestBuchenOnMemberAccountAsksBeforeBoth()
        InMain(Sub()
                   Start(False)
                   Dim m = FirstMember()
                   ' The same query text is used three times: before the booking, after the
                   ' refused question and after the confirmed one.
                   Dim account = "SELECT BeitragKTO FROM Mitglieder WHERE MNr = " & m
                   ' Val returns 0 for an empty field, so an unset account still gives a base that
                   ' 40 can be added to.
                   Dim before = Val(Rows(account)), count = Rows("SELECT COUNT(*) FROM Kassenbuch")
                   Dialogs(Sub() myfrmMain_Start.KBMaske())
                   With myfrmKB_Maske
                       .coxPosition.Text = "Beitrag KTO"
                       .chMitglied.Checked = True
                       .coxMitgl.SelectedIndex = .coxMitgl.FindString(MitgliedPlusID(m, False))
                       .chKonto.Checked = True
                       .coxKonten.Text = "BeitragKTO"
                       Type(.MyTexZweck, "Beitrag")
                       Type(.MyTexBetrag, "40")
                       ' Cancelled: neither the member's account nor the cash book changes.
                       Dim shown = Dialogs(Sub() .btnBuchen.PerformClick(), accept:=False)
                       ' Exactly one message is expected. Single throws if the refused Buchen
                       ' showed none or more than one.
                       Check.IsTrue(shown.Single().Contains("Betrag alt:"), String.Join(vbLf, shown))
                       Check.AreEqual(count, Rows("SELECT COUNT(*) FROM Kassenbuch"), "no booking")
                       Check.AreEqual(before, Val(Rows(account)), "account kept")
                       ' Confirmed: the account first, then the booking linked to the member.
                       Dialogs(Sub() .btnBuchen.PerformClick())
                   End With
                   ' After confirming, the member's account field has grown by the booked 40.
                   Check.AreEqual(before + 40, Val(Rows(account)), "account")
                   ' The booking is linked to the member through MNr. Only one row is expected,
                   ' since the text must equal "40" exactly.
                   Check.AreEqual("40", Rows("SELECT Betrag FROM Kassenbuch WHERE MNr = " & m), "booking")
               End Sub)
    End Sub

    ' ---- 14 Kassenbuch > anzeigen ------------------------------------------------------------

    Private Shared Sub TabelleJob()
        ' With the carry-over of 1000 and this -300, the running balance is 1000 and then 700.
        Book("Miete", "Miete Januar", "-300")
        Dim f = Open(Of frmKB_DataGrid)(Sub() myfrmMain_Start.KBTabelle())
        ' The booking rows with the running balance, then the sum row.
        Check.AreEqual("Übertrag vom Vorjahr|1.000,00 €|1.000,00 €;Miete Januar|-300,00 €|700,00 €;2 Buchungen|700,00 €|700,00 €",
                       Shown(f.dgridKBuch, 5, 12, 15), "grid")
        f.dgridKBuch.ClearSelection()
        ' Row index 1 is the -300 booking, so that one is deleted and the carry-over is kept.
        f.dgridKBuch.Rows(1).Selected = True
        ' Delete asks exactly this one question, and Dialogs answers it with Yes.
        Check.AreEqual("Datensatz löschen|Wollen Sie wirklich die ausgewählte Buchung löschen?", String.Join(vbLf, Dialogs(Sub() f.btnDelete.PerformClick())), "question")
        ' Rows returns a single value only if exactly one booking is left.
        Check.AreEqual("Übertrag vom Vorjahr", Rows("SELECT Verwendungszweck FROM Kassenbuch"), "left in the database")
        ' The grid is refreshed after deleting: one booking row plus the sum row "1 Buchungen".
        Check.AreEqual("Übertrag vom Vorjahr|1.000,00 €;1 Buchungen|1.000,00 €", Shown(f.dgridKBuch, 5, 12), "grid after delete")
    End Sub

    Public Sub TestTabelleShowsBookingsWithBalanceAndDeletesOnFile()
        InMain(Sub()
                   Start(False)
                   TabelleJob()
               End Sub)
    End Sub

    Public Sub TestTabelleShowsBookingsWithBalanceAndDeletesOnServer()
        InMain(Sub()
                   Start(True)
                   TabelleJob()
               End Sub)
    End Sub

    ' ---- 16 Buchungen auswählen --------------------------------------------------------------

    Private Shared Sub QueryJob()
        ' Both purposes begin with "Spende M", so the first test count covers both bookings.
        Book("Spenden", "Spende Müller", "20")
        Book("Spenden", "Spende Meier", "30")
        ' The grid is opened before the query, so the check below shows that it picks up the new
        ' selection when its reference button is clicked.
        Dim grid = Open(Of frmKB_DataGrid)(Sub() myfrmMain_Start.KBTabelle())
        Dim f = Open(Of frmKB_Query)(Sub() myfrmMain_Start.KBQuery())
        f.rad2Zweck.Checked = True
        f.MyTexZweck.MyText = "Spende M"
        ' The test button only writes the count into the form's title. The form stays open so the
        ' condition can be changed afterwards.
        f.btnQueryTest.PerformClick()
        Check.AreEqual("Anzahl der ausgewählten Buchungen: 2", f.Text, "test count")
        ' Narrowing the text to "Müller" leaves one booking. The stored condition is expected to
        ' match it anywhere in the purpose.
        f.MyTexZweck.MyText = "Müller"
        Check.AreEqual("", String.Join(vbLf, Dialogs(Sub() f.MyOK.Button1.PerformClick())), "messages")
        Check.IsTrue(GloKBQuery.Contains("LIKE '%Müller%'"), GloKBQuery)
        ' The grid shows the selection (reference 4).
        grid.MyQSelection.ra4.PerformClick()
        ' Expected are the one matching booking and the sum row.
        Check.AreEqual("Spende Müller;1 Buchungen", Shown(grid.dgridKBuch, 5), "selected")
    End Sub

    Public Sub TestQuerySelectsBookingsByPurposeOnFile()
        InMain(Sub()
                   Start(False)
                   QueryJob()
               End Sub)
    End Sub

    Public Sub TestQuerySelectsBookingsByPurposeOnServer()
        InMain(Sub()
                   Start(True)
                   QueryJob()
               End Sub)
    End Sub

    ''' <summary>The headline of a query names section and account, each followed by the rest of
    ''' the condition.</summary>
    Public Sub TestQueryHeadlineNamesSectionAndAccount()
        InMain(Sub()
                   Start(False)
                   ' The account's ID is looked up so the condition can be written with IDs, the
                   ' way the query form stores it.
                   Dim konto = Rows("SELECT ID FROM Konto WHERE NameI = 'Girokonto'")
                   Dim shown = GetQueryKB_Analyse("SELECT * FROM Kassenbuch WHERE Abschnitt=" & GloKBAbschnitt & " AND Konto=" & konto & " ORDER BY Datum")
                   ' The headline is expected to show names in place of both IDs. The trailing
                   ' space shows that the ORDER BY part follows the account.
                   Check.IsTrue(shown.Contains("Abschnitt=" & GloKBAbschnittName() & " AND Konto=Girokonto "), shown)
               End Sub)
    End Sub

    Public Sub TestQueryWithoutHitKeepsDefault()
        InMain(Sub()
                   Start(False)
                   Dim f = Open(Of frmKB_Query)(Sub() myfrmMain_Start.KBQuery())
                   f.rad2Zweck.Checked = True
                   f.MyTexZweck.MyText = "nirgends"
                   ' A query with no hit reports "Keine Buchung gefunden." when OK is clicked.
                   Check.AreEqual("Buchungen auswählen|Keine Buchung gefunden.", String.Join(vbLf, Dialogs(Sub() f.MyOK.Button1.PerformClick())), "message")
                   ' No stored query is set after a failed query; GloKBQuery keeps the empty value
                   ' that Start set.
                   Check.AreEqual("", GloKBQuery, "query")
               End Sub)
    End Sub

    ' ---- 17 Kontostände / Haushaltspositionen ------------------------------------------------

    Public Sub TestKontenAndPositionenShowSums()
        InMain(Sub()
                   Start(False)
                   Book("Spenden", "Spende", "50")
                   Book("Porto", "Briefmarken", "-12,40")
                   Dim konten = Open(Of frmKB_KontPos)(Sub() myfrmMain_Start.KontenShow())
                   ' Girokonto carries three bookings: 1000 + 50 - 12,40 = 1037,60. StartsWith is
                   ' used because the grid has further rows after it.
                   Check.IsTrue(Shown(konten.datgridKoPo, 1, 2, 3).StartsWith("Girokonto|3|1.037,60"), Shown(konten.datgridKoPo, 1, 2, 3))
                   Dim pos = Open(Of frmKB_KontPos)(Sub() myfrmMain_Start.PositionenShow())
                   Dim rowsShown = Shown(pos.datgridKoPo, 1, 2, 3).Split(";"c)
                   ' Each position gets its own row with a count of 1 and its sum. Contains is
                   ' used because the row order is not what this test checks.
                   Check.IsTrue(rowsShown.Contains("Spenden|1|50,00 €"), String.Join(";", rowsShown))
                   Check.IsTrue(rowsShown.Contains("Porto|1|-12,40 €"), String.Join(";", rowsShown))
                   Dim g = pos.datgridKoPo
                   Dim first = CStr(g.Item(1, 0).Value)
                   g.ClearSelection()
                   g.Rows(1).Selected = True
                   ' Moving the second row up is expected to leave row 0 in place.
                   pos.btnUp.PerformClick()
                   Check.AreEqual(first, CStr(g.Item(1, 0).Value), "the first position stays first")
                   pos.btnDown.PerformClick()
                   ' Entering and leaving a cell without a change must not lose the pending move.
                   ' The check below expects the save button to stay enabled.
                   g.CurrentCell = g.Item(1, 2)
                   g.BeginEdit(False)
                   g.EndEdit()
                   Check.IsTrue(pos.btnGridToRSet.Enabled, "the move can still be saved after an unchanged name")
               End Sub)
    End Sub

    ''' <summary>The plan header of the next section: a number that gets one digit longer keeps
    ''' the name and adds the difference.</summary>
    Public Sub TestPlanHeaderAfterSectionNine()
        ' 9 + 1 = 10 has one more digit than 9, so the name is expected to stay and gain "+1"
        ' rather than become a two-digit name.
        Check.AreEqual("Jahr 9+1", NextAbschnitt(1, "Jahr 9"), "next section")
    End Sub

    ' ---- 18 Jahresübersicht ------------------------------------------------------------------

    Public Sub TestJahresuebersichtSumsByMonthAndDrawsChart()
        InMain(Sub()
                   Start(False)
                   Book("Spenden", "Spende", "120")
                   Dim f = Open(Of frmKB_Jahresübersicht)(Sub() myfrmMain_Start.MonateShow())
                   ' The row of the Spenden position is looked up by the text in column 0, so the
                   ' row order does not matter.
                   Dim row = f.dgridInfo.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "Spenden")
                   ' Month m sits in column m + 1. A booking made in March is therefore expected
                   ' in column 4.
                   Check.AreEqual(120D, CDec(row.Cells(Today.Month + 1).Value), "month of the booking")
                   f.dgridInfo.ClearSelection()
                   row.Selected = True
                   ' The chart is drawn for the selected row, which is why exactly that row is
                   ' selected first.
                   f.btnGraf.PerformClick()
                   Check.IsTrue(myfrmGrafik.Visible, "chart shown")
               End Sub)
    End Sub

    ' ---- 20 Kassenabschluss, 19 Kassenbuch auswählen -----------------------------------------

    Private Shared Sub CloseAndSwitchBack()
        Book("Spenden", "Spende", "50")
        ' The current section is kept so the test can compare the plan and switch back to it
        ' later.
        Dim old = GloKBAbschnitt
        ' The new section's name is given as the answer to the input box that the closing asks
        ' for.
        Dim shown = Dialogs(Sub() myfrmMain_Start.KBAbschluss(), "2027")
        Check.AreEqual("", String.Join(vbLf, shown), "messages")
        Check.IsTrue(GloKBAbschnitt <> old, "new section is current")
        ' The new section starts with the balance of each account of the plan.
        Check.AreEqual(1050D, CDec(Rows("SELECT Betrag FROM Kassenbuch WHERE Abschnitt = " & GloKBAbschnitt)), "opening balance")
        ' The opening booking gets sequence 1, the Anfangskassenstand position and a purpose
        ' naming the closed section.
        Check.AreEqual("1|Anfangskassenstand|Girokonto|Abschluß von 2026",
                       Rows("SELECT Kassenbuch.Folge, [Position].NameI, Konto.NameI, Kassenbuch.Verwendungszweck FROM (Kassenbuch INNER JOIN [Position] ON Kassenbuch.[Position] = [Position].ID) INNER JOIN Konto ON Kassenbuch.Konto = Konto.ID WHERE Abschnitt = " & GloKBAbschnitt), "opening booking")
        ' The plan moves one year on: next year's amounts become this year's.
        Check.AreEqual(Rows("SELECT [Position], Folge, HPlan1 FROM Haushaltsplan WHERE Abschnitt = " & old & " ORDER BY Folge"),
                       Rows("SELECT [Position], Folge, HPlan0 FROM Haushaltsplan WHERE Abschnitt = " & GloKBAbschnitt & " ORDER BY Folge"), "plan copied")
        ' Kassenbuch > auswählen back to 2026.
        Dim f = Open(Of frmKB_Select)(Sub() myfrmMain_Start.KBSelect())
        ' The list is expected to show the new section first, then the old one.
        Check.AreEqual("2027,2026", String.Join(",", f.coxBücher.Items.Cast(Of String)()), "sections")
        f.coxBücher.Text = "2026"
        f.mybtnOK.Button1.PerformClick()
        Check.AreEqual(old, GloKBAbschnitt, "section chosen")
        ' The status bar item StatusKB shows the name of the chosen section.
        Check.AreEqual("2026", myfrmMain_Start.StatusZeile.Items("StatusKB").Text, "status bar")
    End Sub

    Public Sub TestAbschlussOpensNextSectionOnFile()
        InMain(Sub()
                   Start(False)
                   CloseAndSwitchBack()
               End Sub)
    End Sub

    Public Sub TestAbschlussOpensNextSectionOnServer()
        InMain(Sub()
                   Start(True)
                   CloseAndSwitchBack()
               End Sub)
    End Sub

    Public Sub TestAbschlussRejectsExistingNameAndSelectRenames()
        InMain(Sub()
                   Start(False)
                   ' Closing into a name that already exists shows exactly this one message.
                   Dim shown = Dialogs(Sub() myfrmMain_Start.KBAbschluss(), "2026")
                   Check.IsTrue(shown.Single().StartsWith("Kassenabschluss|Das Kassenbuch für 2026 existiert bereits!"), String.Join(vbLf, shown))
                   ' The section table still holds only the sample section after the rejected
                   ' name.
                   Check.AreEqual("1", Rows("SELECT COUNT(*) FROM Abschnitt"), "no new section")
                   Dim f = Open(Of frmKB_Select)(Sub() myfrmMain_Start.KBSelect())
                   ' Rename asks for the new name through the input box that Dialogs fills in.
                   Dialogs(Sub() f.btnRename.PerformClick(), "Jahr2026")
                   Check.AreEqual("Jahr2026", Rows("SELECT NameI FROM Abschnitt"), "renamed")
               End Sub)
    End Sub

    ' ---- 11 Datei > Drucken (Kassenbuch) -----------------------------------------------------

    Public Sub TestDruckKassenbuchIntoFile()
        InMain(Sub()
                   Start(False)
                   Book("Spenden", "Spende Müller", "25")
                   Dim f = Open(Of frmKB_Print)(Sub() myfrmMain_Start.DruckKassenbuch())
                   ' The print output goes to a file in the temporary folder, where the test can
                   ' read it back.
                   Dim file = Path.Combine(TempDir(), "kassenbuch.txt")
                   f.radKBuch.Checked = True
                   ' checkDatei sends the preview into a file, so the preview button asks for a
                   ' file name that Dialogs supplies.
                   f.checkDatei.Checked = True
                   Dim printed = False
                   ' EndPrint marks the pages as made. The ready function passes this flag to
                   ' Dialogs, which leaves the preview open until then.
                   AddHandler f.PrintDocument1.EndPrint, Sub() printed = True
                   Dim shown = Dialogs(Sub() f.btnPreview.PerformClick(), file:=file, ready:=Function() printed)
                   Check.AreEqual("Druck in Datei|Fertig!", String.Join(vbLf, shown), "messages")
                   ' The file is read with GloEncoding so that "Ü", "ü" and "€" compare correctly.
                   Dim text = IO.File.ReadAllText(file, GloEncoding)
                   For Each part In {"Kassenbuch", "Übertrag vom Vorjahr", "Spende Müller", "1.000,00 €", "25,00 €"}
                       Check.IsTrue(text.Contains(part), part & " in " & text)
                   Next
               End Sub)
    End Sub

    ''' <summary>Datei > Drucken (Kassenbuch) of a cash book without bookings: the form opens and
    ''' the print into a file runs.</summary>
    Public Sub TestDruckKassenbuchWithoutBookings()
        InMain(Sub()
                   Start(False)
                   ' All bookings are deleted, including the carry-over, so the print runs on a
                   ' cash book with no rows.
                   GloADOConn.Execute("DELETE FROM Kassenbuch")
                   Dim f = Open(Of frmKB_Print)(Sub() myfrmMain_Start.DruckKassenbuch())
                   f.radKBuch.Checked = True
                   f.checkDatei.Checked = True
                   Dim printed = False
                   AddHandler f.PrintDocument1.EndPrint, Sub() printed = True
                   Dim shown = Dialogs(Sub() f.btnPreview.PerformClick(), file:=Path.Combine(TempDir(), "leer.txt"), ready:=Function() printed)
                   Check.AreEqual("Druck in Datei|Fertig!", String.Join(vbLf, shown), "messages")
                   ' The form is closed at the end of the test.
                   f.Close()
               End Sub)
    End Sub

    ' ---- 21 Zuwendungsbestätigungen ----------------------------------------------------------

    Private Shared Sub ZuwendungenJob()
        Dim m = FirstMember()
        ' The donation is booked on the member, so it can be collected by that member's number.
        Check.AreEqual("", String.Join(vbLf, Book("Spenden", "Spende", "75,50", m)), "booking")
        ' The form is opened through CallMain with the routine's name and False, not through the
        ' menu item used in TestDetailRechnungenListsMembersWithoutPayments.
        Dim f = Open(Of frmKB_Spenden)(Sub() CallMain("DetailRechnungen", False))
        ' The second tab selects donations by position.
        f.tabctrSpenden.SelectedIndex = 1
        f.listPos.SelectedItem = "Spenden"
        f.btnTest.PerformClick()
        ' The test button counts the matching bookings: the single 75,50 booking.
        Check.AreEqual("1", f.laCountSingle.Text.Trim(), "found")
        f.btnAdd.PerformClick()
        ' The collected row stores the member number as ID together with the amount.
        Dim z = Rows("SELECT ID, Betrag FROM Zuwendungen").Split("|"c)
        Check.AreEqual(m & "|75,50", z(0) & "|" & Format(CDec(z(1)), "0.00"), "collected")
        Dim shown = Dialogs(Sub() f.btnEditor.PerformClick())
        ' The confirmation text ends with the label text of labMaxZahlung and the count 1.
        Check.IsTrue(shown.Contains("Serienbriefdatei|Es wurden Daten für 1 Briefe ausgegeben." & vbCrLf & vbCrLf & f.labMaxZahlung.Text & " 1"), String.Join(vbLf, shown))
        ' One line per member with a donation: the member's fields, the sum in stars and words.
        Dim lines = IO.File.ReadAllLines(PathNameLong(f.texFName.Text), GloEncoding)
        Dim name = Rows("SELECT Nachname FROM Mitglieder WHERE MNr = " & m)
        ' The file has a header line plus one line for the member. It holds the member's surname,
        ' the sum padded with a star, the sum in words ("undsiebzig" for 75) and today's date.
        Check.IsTrue(lines.Length = 2 AndAlso lines(1).Contains(name) AndAlso lines(1).Contains("*75,50 €") AndAlso lines(1).Contains("undsiebzig") AndAlso lines(1).Contains(Today.ToShortDateString()), String.Join(vbLf, lines))
    End Sub

    ''' <summary>The sum in words: a thousands part ending in one after hundreds says "ein".</summary>
    Public Sub TestSumInWordsOfHundredAndOneThousand()
        ' 101500 splits into 101 thousands and 500. The thousands part must end in "ein", not
        ' "eins", before "tausend".
        Check.AreEqual("Einhunderteintausendfünfhundert", NumToText(101500), "101500")
    End Sub

    Public Sub TestZuwendungenFromPositionIntoFileOnFile()
        InMain(Sub()
                   Start(False)
                   ZuwendungenJob()
               End Sub)
    End Sub

    Public Sub TestZuwendungenFromPositionIntoFileOnServer()
        InMain(Sub()
                   Start(True)
                   ZuwendungenJob()
               End Sub)
    End Sub

    Public Sub TestDetailRechnungenListsMembersWithoutPayments()
        InMain(Sub()
                   Start(False)
                   ' The form is opened here through the menu item, which sets up the invoice mode
                   ' checked below.
                   Dim f = Open(Of frmKB_Spenden)(Sub() myfrmMain_Start.DetailRechnungenMenu.PerformClick())
                   Check.AreEqual("Detaillierte Rechnung mit Zahlungseingängen", f.Text, "title")
                   Check.IsTrue(f.checkOhneZahlungen.Checked AndAlso Not f.checkStern.Checked, "invoice options")
                   Dialogs(Sub() f.btnEditor.PerformClick())
                   Check.IsTrue(f.texFName.Text.EndsWith("Rechnung Details.txt"), f.texFName.Text)
                   ' Nothing collected: every selected member gets a line without payments.
                   Dim lines = IO.File.ReadAllLines(PathNameLong(f.texFName.Text), GloEncoding)
                   ' The file has one line per counted member plus one header line.
                   Check.AreEqual(CInt(f.laCountMitgl.Text) + 1, lines.Length, String.Join(vbLf, lines))
               End Sub)
    End Sub

    ' ---- 22 Anlagen verwalten ----------------------------------------------------------------

    Public Sub TestAnlagenShowsReceiptsOfBookings()
        InMain(Sub()
                   Start(False)
                   ' The receipt is attached to the lowest booking ID, which in the sample is the
                   ' carry-over booking.
                   Dim id = Rows("SELECT MIN(ID) FROM Kassenbuch")
                   GloADOConn.Execute("INSERT INTO AnlKassenbuch (RelaID, Anlage) VALUES (" & id & ", 'Beleg1.pdf')")
                   Dim f = Open(Of frm_RecordsGrid)(Sub() CallMain("KBAnlagen"))
                   Dim g = f.MyGridRecord.DataGrid
                   ' Column 2 shows the booking's purpose and column 4 the receipt's file name.
                   Check.AreEqual("Übertrag vom Vorjahr|Beleg1.pdf", Shown(g, 2, 4), "receipts")
               End Sub)
    End Sub

    ' ---- 58 Kontoauszüge: MT940, CSV, Übertragen ---------------------------------------------

    Public Sub TestMT940StatementLineBookedWithNewAccount()
        InMain(Sub()
                   Dim file = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "kontoauszug.sta")
                   Dim f = ReadMT940(file)
                   ' Each statement line shows bank code, account number, name, date, amount,
                   ' transaction code and purpose. The " €" is removed so that amounts compare as
                   ' plain numbers.
                   Check.AreEqual("12030000|1234567890|UNBEKANNT|15.03.2026|-12,50|20|00UEBERWEISUNG 20Porto Briefmarken;12030000|1234567890|UNBEKANNT|16.03.2026|150,00|51|00GUTSCHRIFT 20Spende Max Muster",
                                  Shown(f.dgridMT940, 0, 1, 2, 3, 4, 5, 6).Replace(" €", ""), "statement lines")
                   f.dgridMT940.ClearSelection()
                   ' The second line, the credit of 150,00, is chosen for booking.
                   f.dgridMT940.Rows(1).Selected = True
                   ' Buchen asks for an account name through the input box. The answer becomes a
                   ' new account carrying the statement's bank code and account number.
                   Dialogs(Sub() f.btnBuchen.PerformClick(), "Vereinskonto")
                   Check.AreEqual("Vereinskonto|12030000|1234567890", Rows("SELECT NameI, Bankleitzahl, Kontonummer FROM Konto WHERE NameI = 'Vereinskonto'"), "new account")
                   ' The mask already holds the line's date, purpose and amount, so only the
                   ' position still has to be set before booking.
                   myfrmKB_Maske.coxPosition.Text = "Spenden"
                   Check.AreEqual("", String.Join(vbLf, Dialogs(Sub() myfrmKB_Maske.btnBuchen.PerformClick())), "booking")
                   Dim row = Rows("SELECT Kassenbuch.Betrag, Kassenbuch.Datum, Konto.NameI FROM Kassenbuch INNER JOIN Konto ON Kassenbuch.Konto = Konto.ID WHERE Verwendungszweck = '00GUTSCHRIFT 20Spende Max Muster'").Split("|"c)
                   ' The booking takes the statement's amount and date and the account created
                   ' from the statement.
                   Check.AreEqual("150,00|16.03.2026|Vereinskonto", Format(CDec(row(0)), "0.00") & "|" & CDate(row(1)).ToShortDateString() & "|" & row(2), "booked")
               End Sub)
    End Sub

    ''' <summary>A booking line with no ":86:" line after it is still read, gets no transaction
    ''' code, and the booking line that follows it is read too.</summary>
    Public Sub TestMT940BookingWithoutDetailsLine()
        InMain(Sub()
                   Dim file = Path.Combine(TempDir(), "ohne86.sta")
                   ' The middle ":61:" line has no ":86:" line after it. The D/C marks give debit
                   ' and credit, which the check below expects as -12,50, -7,00 and 150,00.
                   IO.File.WriteAllLines(file, {":20:STARTUMSE", ":25:12030000/1234567890", ":60F:C260314EUR1000,00",
                                                ":61:2603150315D12,50NTRFNONREF", ":86:020?00UEBERWEISUNG?20Porto",
                                                ":61:2603160316D7,00NTRFNONREF",
                                                ":61:2603170317C150,00NTRFNONREF", ":86:051?00GUTSCHRIFT?20Spende",
                                                ":62F:C260317EUR1131,00", "-"})
                   Dim f = ReadMT940(file)
                   ' The line without details is expected with transaction code 0. The line after
                   ' it is still read with its own code 51.
                   Check.AreEqual("15.03.2026|-12,50|20;16.03.2026|-7,00|0;17.03.2026|150,00|51",
                                  Shown(f.dgridMT940, 3, 4, 5).Replace(" €", ""), "statement lines")
                   f.Close()
               End Sub)
    End Sub

    Public Sub TestCSVLineFillsMaskAndIsBooked()
        InMain(Sub()
                   Dim file = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "kontoauszug.csv")
                   Dim f = ReadCSV(file)
                   ' Three data rows are expected, counting the file's header line.
                   Check.AreEqual(3, f.dgridMT940.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow), "lines read")
                   ' The user drags the columns into the order date, purpose, amount.
                   f.dgridMT940.Columns(1).DisplayIndex = 0
                   ' After both assignments, column 0 is displayed first and column 1 second.
                   f.dgridMT940.Columns(0).DisplayIndex = 0
                   ' Picking a line copies date, purpose and amount into the mask (the header is
                   ' not copied).
                   f.dgridMT940.Rows(2).Selected = True
                   ' Row 2 is a data line, and its purpose reaches the mask.
                   Check.AreEqual("Mitgliedsbeitrag Muster", myfrmKB_Maske.MyTexZweck.MyText, "purpose")
                   myfrmKB_Maske.coxPosition.Text = "Beitrag KTO"
                   Check.AreEqual("", String.Join(vbLf, Dialogs(Sub() myfrmKB_Maske.btnBuchen.PerformClick())), "booking")
                   Dim row = Rows("SELECT Betrag, Datum FROM Kassenbuch WHERE Verwendungszweck = 'Mitgliedsbeitrag Muster'").Split("|"c)
                   ' The booking takes the line's amount of 60,00 and its date.
                   Check.AreEqual("60,00|02.03.2026", Format(CDec(row(0)), "0.00") & "|" & CDate(row(1)).ToShortDateString(), "booked")
               End Sub)
    End Sub

    Private Shared Sub UebertragenJob()
        Dim m = FirstMember()
        Book("Beitrag KTO", "Beitrag", "40", m)
        Dim before = Val(Rows("SELECT [BeitragKTO] FROM Mitglieder WHERE MNr = " & m))
        ' The form is created and shown directly instead of through a menu routine.
        Dim f = New frmKB_Übertragen()
        f.Show()
        f.coxPosition.Text = "Beitrag KTO"
        f.coxFields.Text = "BeitragKTO"
        ' radAdd adds the booked sums to the member field instead of replacing its value.
        f.radAdd.Checked = True
        Dim shown = Dialogs(Sub() f.btnStart.PerformClick())
        ' Exactly one question is expected, and its text includes the double space before the
        ' count.
        Check.AreEqual("Buchungen zuweisen|Wollen Sie die gefundenen  1 Buchungen" & vbCrLf & "dem Mitglieder-Datenfeld zuweisen.", String.Join(vbLf, shown), "question")
        ' Both sides go through CDec, so the value produced by Val and the stored field compare as
        ' decimals: before + 40.
        Check.AreEqual(CDec(before + 40), CDec(Rows("SELECT [BeitragKTO] FROM Mitglieder WHERE MNr = " & m)), "member field")
    End Sub

    Public Sub TestUebertragenAddsBookingsToMemberFieldOnFile()
        InMain(Sub()
                   Start(False)
                   UebertragenJob()
               End Sub)
    End Sub

    Public Sub TestUebertragenAddsBookingsToMemberFieldOnServer()
        InMain(Sub()
                   Start(True)
                   UebertragenJob()
               End Sub)
    End Sub

    ''' <summary>CSV import without a saved column order: a line's date, purpose and amount go to the
    ''' mask in the file's own order.</summary>
    Public Sub TestCSVLineInFileOrderWithoutSavedOrder()
        InMain(Sub()
                   ' ReadCSV starts a fresh database, so no column order has been saved for this
                   ' import.
                   Dim f = ReadCSV(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "kontoauszug.csv"))
                   f.dgridMT940.Rows(2).Selected = True
                   ' With no saved order, date, purpose and amount reach the mask in the file's
                   ' own column order.
                   Check.AreEqual("02.03.2026|Mitgliedsbeitrag Muster|60,00 €", myfrmKB_Maske.dtpDatum.Value.ToShortDateString() & "|" & myfrmKB_Maske.MyTexZweck.MyText & "|" & myfrmKB_Maske.MyTexBetrag.MyText, "mask")
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>CSV import: a line whose amount is below one is copied to the mask.</summary>
    Public Sub TestCSVLineWithAmountBelowOne()
        InMain(Sub()
                   Dim file = Path.Combine(TempDir(), "zinsen.csv")
                   ' The file has a header line and one data line with an amount of 0,50. Row 1 is
                   ' therefore the data line.
                   IO.File.WriteAllLines(file, {"Buchungstag;Verwendungszweck;Betrag", "03.03.2026;""Zinsen Maerz"";0,50"})
                   Dim f = ReadCSV(file)
                   f.dgridMT940.Rows(1).Selected = True
                   Check.AreEqual("Zinsen Maerz|0,50 €", myfrmKB_Maske.MyTexZweck.MyText & "|" & myfrmKB_Maske.MyTexBetrag.MyText, "mask")
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>Haushaltspositionen, Umbuchen on the server: the bookings of the second selected
    ''' position go to the first.</summary>
    Public Sub TestUmbuchenMovesBookingsOnServer()
        InMain(Sub()
                   Start(True)
                   Book("Spenden", "Spende", "50")
                   Dim pos = Open(Of frmKB_KontPos)(Sub() myfrmMain_Start.PositionenShow())
                   Dim g = pos.datgridKoPo
                   g.ClearSelection()
                   For Each r As DataGridViewRow In g.Rows
                       ' Both positions are selected, and only Spenden carries a booking.
                       If {"Spenden", "Porto"}.Contains(CStr(r.Cells(1).Value)) Then r.Selected = True
                   Next
                   ' The second selected row is taken as the source and the first as the
                   ' destination, matching the order the move uses.
                   Dim source = CStr(g.SelectedRows(1).Cells(1).Value), destin = CStr(g.SelectedRows(0).Cells(1).Value)
                   Dim shown = Dialogs(Sub() pos.btnUmbuchen.PerformClick())
                   ' Every message shown is expected to carry the caption "Umbuchen". Captions
                   ' reduces the list to its captions.
                   Check.AreEqual("Umbuchen", Captions(shown), String.Join(vbLf, shown))
                   Dim booked = "SELECT Verwendungszweck FROM Kassenbuch INNER JOIN [Position] ON Kassenbuch.[Position] = [Position].ID WHERE [Position].NameI = '"
                   ' The source position is left with no bookings, so Rows returns "".
                   Check.AreEqual("", Rows(booked & source & "'"), "source emptied")
                   Check.AreEqual("Spende", Rows(booked & destin & "'"), "moved")
               End Sub)
    End Sub

    ''' <summary>Datei > Drucken (Kassenbuch) prints on the printer after a preview, and a preview
    ''' after printing shows the pages.</summary>
    Public Sub TestDruckKassenbuchPrintAfterAndBeforePreview()
        InMain(Sub()
                   Start(False)
                   ' The factory makes a fresh print form for each of the two orders. Each order
                   ' is expected to report "1|1".
                   Check.AreEqual("1|1;1|1", PrintsInBothOrders(Function()
                                                                    Dim f = Open(Of frmKB_Print)(Sub() myfrmMain_Start.DruckKassenbuch())
                                                                    f.radKBuch.Checked = True
                                                                    Return f
                                                                End Function), "Vorschau, Drucken; Drucken, Vorschau")
               End Sub)
    End Sub
End Class
