''' <summary>
''' The members' and groups' jobs of the main window's Mitglieder, Gruppen and Allgemein menus, run
''' as a user runs them: the menu item, the form, its fields and buttons, the database read back.
''' </summary>
Public Class MGJobsTests
    ''' <summary>A mask's text box of field number i (named "Te" & Str(i)).</summary>
    Private Shared Function Box(f As Form, i As Integer) As MyTextbox
        ' Str puts a leading space before a non-negative number, so Str(3) gives " 3" and the box
        ' searched for is named "Te 3". Single throws if no box, or more than one box, has that
        ' name.
        Return AllControls(f).OfType(Of MyTextbox)().Single(Function(t) t.Name = "Te" & Str(i))
    End Function

    ''' <summary>Types text into a mask's box as a user does and leaves it.</summary>
    Private Shared Sub TypeInto(b As MyTextbox, text As String)
        ' The text is set through MyText first. The events raised next only run the handlers, so
        ' the typed value is already in the box when they see it.
        b.MyText = text
        ' A key press raised on the inner TextBox1 before the leave imitates a user who has typed.
        ' The character 'x' is only handed to the handlers. MaskeAddEditSave relies on this pair
        ' of events to get a value stored in the database.
        Raise(b.TextBox1, "OnKeyPress", New KeyPressEventArgs("x"c))
        Raise(b, "OnLeave", EventArgs.Empty)
    End Sub

    ''' <summary>Adds a member with the given fields (name, value, ...) and returns its MNr.</summary>
    Private Shared Function AddMember(nachname As String, vorname As String, ParamArray more() As Object) As Integer
        ' The number is fetched before the row is added, so it is the MNr the new row receives.
        ' Called twice on a new database, it gives 2 and then 3, because the sample member holds
        ' 1.
        Dim mnr = GetNextGMNr(GloADOConn)
        ' The four fixed pairs come first and the caller's pairs are appended, so more() must
        ' alternate field name and value. An odd count would leave a name without a value.
        AddRow("Mitglieder", New Object() {"MNr", mnr, "Eintritt", New Date(2020, 1, 1), "Nachname", nachname, "Vorname", vorname}.Concat(more).ToArray())
        Return mnr
    End Function

    ''' <summary>Runs body; hands each modal window of type T to onDialog (which must close it) and
    ''' answers message boxes with OK/Yes. Returns the captions of the message boxes.</summary>
    Private Shared Function WithDialog(Of T As Form)(body As Action, onDialog As Action(Of T)) As List(Of String)
        ' shown collects the captions of answered message boxes in the order they were closed.
        Dim shown As New List(Of String)
        Dim failure As Exception = Nothing
        ' The ticker sees an open dialog again on each pass. Only the first Add returns True, so
        ' onDialog runs once per window.
        Dim handed As New HashSet(Of Form)
        Ticking(Sub()
                    ' The ticker's scan skips the main window, non-modal and hidden forms, and
                    ' forms whose DialogResult is already set. A form whose DialogResult is set is
                    ' already closing and is not answered twice.
                    For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot myfrmMain_Start AndAlso x.Modal AndAlso x.Visible AndAlso x.DialogResult = DialogResult.None).ToList()
                        If TypeOf f Is T Then
                            If Not handed.Add(f) Then Continue For
                            Try
                                ' If onDialog is Nothing, a modal form of type T makes this call
                                ' throw. That exception is caught and rethrown after body returns,
                                ' the same way as a failing handler.
                                onDialog(CType(f, T))
                            Catch ex As Exception
                                ' The exception is caught inside the ticker callback. Cancelling
                                ' the dialog lets body return instead of waiting on a window that
                                ' no handler will close.
                                failure = ex
                                f.DialogResult = DialogResult.Cancel
                            End Try
                        ElseIf f.GetType().Namespace = "System.Windows.Forms" AndAlso f.GetType().Name <> "MessageBoxForm" Then
                            ' Other framework forms, such as the window a file dialog runs in, are
                            ' left alone. WithFile handles file dialogs with its own ticker.
                            Continue For
                        Else
                            ' Any remaining modal form is treated as a message box. Its private
                            ' msgbox_buttons field tells whether it asks Yes/No. Where that field
                            ' is missing, yesNo is False and the box gets OK.
                            Dim buttons = f.GetType().GetField("msgbox_buttons", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                            Dim yesNo = buttons IsNot Nothing AndAlso {MessageBoxButtons.YesNo, MessageBoxButtons.YesNoCancel}.Contains(CType(buttons.GetValue(f), MessageBoxButtons))
                            shown.Add(f.Text)
                            ' Setting DialogResult on a modal form closes it, so ShowDialog
                            ' returns Yes or OK to the code under test.
                            f.DialogResult = If(yesNo, DialogResult.Yes, DialogResult.OK)
                        End If
                    Next
                End Sub, body)
        ' The failure is thrown on the caller's side once Ticking is done. It is wrapped with the
        ' same message and the original as InnerException.
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Return shown
    End Function

    ''' <summary>Runs body; types file into the file dialog it opens and presses its Save/Open
    ''' button, answers message boxes with OK/Yes. Returns the captions of the message boxes.</summary>
    Private Shared Function WithFile(file As String, body As Action) As List(Of String)
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim chosen = False, shown As List(Of String) = Nothing
        Ticking(Sub()
                    ' The chosen flag stops the scan after the first file dialog. A second dialog
                    ' opened in the same run is not answered here.
                    For Each form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso Not chosen).ToList()
                        ' The window of a common dialog belongs to the framework's nested
                        ' CommonDialog+DialogForm type. Its private owner field is read only for
                        ' forms of that type, and other forms give Nothing and are skipped.
                        Dim owner = GetType(Form).Assembly.GetType("System.Windows.Forms.CommonDialog+DialogForm").GetField("owner", flags)
                        Dim dialog = TryCast(If(owner.DeclaringType.IsInstanceOfType(form), owner.GetValue(form), Nothing), FileDialog)
                        If dialog Is Nothing Then Continue For
                        chosen = True
                        ChooseInFileDialog(dialog, file)
                    Next
                End Sub, Sub() shown = WithDialog(Of frmMG_Maske)(body, Nothing))
        Return shown
    End Function

    ''' <summary>Sends a key to a form as the keyboard does (its KeyPress).</summary>
    Private Shared Sub Keys(f As Form, text As String)
        For Each c In text
            GetType(Form).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {New KeyPressEventArgs(c)})
        Next
    End Sub

    ''' <summary>Eingabemaske: a new member gets its name, an existing one a changed first name; both
    ''' are in the database and the change is in the Logbuch.</summary>
    Private Shared Sub MaskeAddEditSave()
        ' Shared by the file and server variants. The steps below only use the mask, so both
        ' backends must give the same database results.
        AsAfterOpen(externalTables:=False)
        myfrmMain_Start.DBMaskeMenu.PerformClick()
        Dim f = Application.OpenForms.OfType(Of frmMG_Maske)().Single()
        ' With chUpdate checked, the checks below expect each box to be in the database as soon as
        ' it is left.
        f.chUpdate.Checked = True
        ' Box 0 holds the number of the member the mask opened on. That number is the key for the
        ' checks on Mitglieder and Logbuch.
        Dim first = CInt(Box(f, 0).MyText)
        ' GloKeyF maps a key-field constant to the mask's field number, which is also the box
        ' index that Box looks up.
        TypeInto(Box(f, GloKeyF(KF_VOR)), "Änne")
        Check.AreEqual("Änne", Scalar("SELECT Vorname FROM Mitglieder WHERE MNr=" & first), "edit saved")
        ' The edit must leave a Logbuch row of Art 'K' whose WertNeu is the new first name.
        Check.AreEqual("Änne", Scalar("SELECT WertNeu FROM Logbuch WHERE Art='K' AND MNr=" & first), "edit logged")
        ' The number is predicted before btnNew is clicked, because the new row takes it as soon
        ' as the mask creates the record.
        Dim mnr = GetNextGMNr(GloADOConn)
        f.btnNew.PerformClick()
        Check.AreEqual(CStr(mnr), Box(f, 0).MyText, "new number")
        TypeInto(Box(f, GloKeyF(KF_NAC)), "Beispiel")
        TypeInto(Box(f, GloKeyF(KF_VOR)), "Berta")
        Check.AreEqual("Beispiel", Scalar("SELECT Nachname FROM Mitglieder WHERE MNr=" & mnr), "new member saved")
        Check.AreEqual("Berta", Scalar("SELECT Vorname FROM Mitglieder WHERE MNr=" & mnr), "first name saved")
        ' Unchecked before leaving the mask. As in every test here, the mask is closed with
        ' btnCancel through Answering with accept:=False.
        f.chUpdate.Checked = False
        Answering(Sub() f.btnCancel.Button1.PerformClick(), accept:=False)
    End Sub

    ''' <summary>
    ''' Runs the shared add-and-edit steps on a new file database. The server test below runs the
    ''' same steps on a server database.
    ''' </summary>
    Public Sub TestMaskeAddsAndEditsMemberOnFile()
        InMain(Sub()
                   NewFileDatabase()
                   MaskeAddEditSave()
               End Sub)
    End Sub

    ''' <summary>Eingabemaske with more than ten members: End shows the last one, and the next-record
    ''' key stays on it.</summary>
    Public Sub TestMaskeEndAndNextKeysStopAtTheLastMember()
        InMain(Sub()
                   NewFileDatabase()
                   AsAfterOpen(externalTables:=False)
                   ' Eleven members plus the sample member give twelve rows. That is more than
                   ' ten, as the summary requires.
                   For i = 1 To 11
                       AddMember("Mitglied" & i, "Vorname")
                   Next
                   myfrmMain_Start.DBMaskeMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmMG_Maske)().Single()
                   ' The count is read from the table, not assumed, so the checks hold whatever
                   ' the sample database contains.
                   Dim count = CInt(Scalar("SELECT COUNT(*) FROM Mitglieder"))
                   ' The keys go to the inner TextBox1 of the last-name box, where the mask's key
                   ' handling is reached.
                   Dim b = Box(f, GloKeyF(KF_NAC)).TextBox1
                   ' scrollRecordSet counts records from 1. After End its Value equals the row
                   ' count, 12 here.
                   Raise(b, "OnKeyDown", New KeyEventArgs(System.Windows.Forms.Keys.End))
                   Check.AreEqual(count, f.scrollRecordSet.Value, "End shows the last member")
                   ' Right moves to the next record. On the last record the value must stay at the
                   ' count and not run past it.
                   Raise(b, "OnKeyDown", New KeyEventArgs(System.Windows.Forms.Keys.Right))
                   Check.AreEqual(count, f.scrollRecordSet.Value, "next stays on the last member")
                   Answering(Sub() f.btnCancel.Button1.PerformClick(), accept:=False)
               End Sub)
    End Sub

    ''' <summary>
    ''' The same shared steps as the file test, run against a new server database.
    ''' </summary>
    Public Sub TestMaskeAddsAndEditsMemberOnServer()
        InMain(Sub()
                   NewServerDatabase()
                   MaskeAddEditSave()
               End Sub)
    End Sub

    ''' <summary>Rules of the mask: Gruppen > Eingabemaske numbers a new group by GNr and logs it to
    ''' GruppeLogbuch; deleting a member in the mask removes it and logs the deletion.</summary>
    Public Sub TestGroupMaskAddsGroupAndMemberMaskDeletes()
        InMain(Sub()
                   NewFileDatabase()
                   AsAfterOpen(externalTables:=False)
                   Dim berta = AddMember("Beispiel", "Berta")
                   ' Appending "G" alone is not enough: SetDatenbankart and KeyFieldsSet must run
                   ' after it so the group menu and the GloKeyFBz field map exist before
                   ' GRMaskeMenu is clicked.
                   GloDatenbankart &= "G" ' with groups, as Stammdaten > Art der Datenbank sets it
                   SetDatenbankart()
                   KeyFieldsSet()
                   myfrmMain_Start.GRMaskeMenu.PerformClick()
                   Dim g = Application.OpenForms.OfType(Of frmMG_Maske)().Single()
                   ' A group mask hides the attachment button (btnBeleg) and the meter-reading
                   ' button (btnZählerstände).
                   Check.IsTrue(Not g.btnBeleg.Visible AndAlso Not g.btnZählerstände.Visible, "no attachments or meters for groups")
                   ' The click is raised instead of setting Checked, so the checkbox's own click
                   ' handler switches saving on. The second raise below switches it off again.
                   Raise(g.chUpdate, "OnClick", EventArgs.Empty)
                   ' Called with True, GetNextGMNr gives the next group number, which the new
                   ' group is expected to take.
                   Dim gnr = GetNextGMNr(GloADOConn, True)
                   g.btnNew.PerformClick()
                   ' Group boxes are found through GloKeyFBz, the group counterpart of GloKeyF.
                   TypeInto(Box(g, GloKeyFBz(KF_NAC)), "Bezirk")
                   TypeInto(Box(g, GloKeyFBz(KF_GNA)), "Bezirk West")
                   Check.AreEqual("Bezirk West", Scalar("SELECT Gruppe FROM Gruppen WHERE GNr=" & gnr), "group saved")
                   ' Ordering by ID descending puts the latest GruppeLogbuch entry for this GNr
                   ' first.
                   Check.AreEqual("Bezirk West", Scalar("SELECT WertNeu FROM GruppeLogbuch WHERE MNr=" & gnr & " ORDER BY ID DESC"), "group change logged")
                   Raise(g.chUpdate, "OnClick", EventArgs.Empty)
                   Answering(Sub() g.btnCancel.Button1.PerformClick(), accept:=False)
                   ' The member mask is opened directly on berta, with the group mask possibly
                   ' still among the open forms.
                   DBMaskeStart(False, 1, True, berta)
                   ' The group mask g is excluded, and only a visible mask is taken, so the member
                   ' mask is found even if g is still open.
                   Dim f = Application.OpenForms.OfType(Of frmMG_Maske)().Single(Function(x) x IsNot g AndAlso x.Visible)
                   Check.AreEqual(CStr(berta), Box(f, 0).MyText, "member shown")
                   ' Without accept:=False the delete question is answered with Yes. The answered
                   ' captions come back as "caption|…" strings.
                   Dim shown = Answering(Sub() f.btnDelete.PerformClick())
                   Check.IsTrue(shown(0).StartsWith("Datensatz löschen|"), String.Join(vbLf, shown))
                   Check.AreEqual(0, CInt(Scalar("SELECT COUNT(*) FROM Mitglieder WHERE MNr=" & berta)), "deleted")
                   Check.AreEqual("D", Scalar("SELECT Art FROM Logbuch WHERE MNr=" & berta & " ORDER BY ID DESC"), "deletion logged")
                   ' After the deletion the mask steps to the record before the deleted one. berta
                   ' was 2, so the mask shows 1.
                   Check.AreEqual("1", Box(f, 0).MyText, "the mask shows the member before")
                   Answering(Sub() f.btnCancel.Button1.PerformClick(), accept:=False)
               End Sub)
    End Sub

    ''' <summary>Nach Namen suchen: typing the first letters selects a member, Enter opens the mask
    ''' on it; two selected members open the mask on both.</summary>
    Public Sub TestNamenSuchenOpensMaskOnChosenMembers()
        InMain(Sub()
                   NewFileDatabase()
                   AsAfterOpen(externalTables:=False)
                   Dim berta = AddMember("Beispiel", "Berta")
                   Dim karl = AddMember("Zander", "Karl")
                   WithDialog(Of frm_NamenWahl)(Sub() myfrmMain_Start.DBNamSuchMenu.PerformClick(),
                                                Sub(d)
                                                    ' A new database holds one sample member, so two
                                                    ' added members make three entries.
                                                    Check.AreEqual(3, d.lisMitgl.Items.Count, "all members listed")
                                                    ' Typing the first letters of the last name selects
                                                    ' the matching entry, and the carriage return opens
                                                    ' the mask on it.
                                                    Keys(d, "BEI" & vbCr)
                                                End Sub)
                   Dim f = Application.OpenForms.OfType(Of frmMG_Maske)().Single()
                   Check.AreEqual(CStr(berta), Box(f, 0).MyText, "mask on the typed member")
                   WithDialog(Of frm_NamenWahl)(Sub() myfrmMain_Start.DBNamSuchMenu.PerformClick(),
                                                Sub(d)
                                                    ' The expected query names berta and karl, so
                                                    ' indices 0 and 2 are the two added members, with
                                                    ' the sample member between them.
                                                    d.lisMitgl.SetSelected(0, True)
                                                    d.lisMitgl.SetSelected(2, True)
                                                    d.myOK.Button1.PerformClick()
                                                End Sub)
                   ' The selection is stored as this exact SQL text in GloMiQuery, with the
                   ' numbers in list order.
                   Check.AreEqual("SELECT * FROM Mitglieder WHERE MNr IN ( " & berta & ", " & karl & ");", GloMiQuery, "query of the chosen")
                   ' The mask already open is reused for the new selection, so f now reports two
                   ' shown members.
                   Check.IsTrue(f.Text.StartsWith("Anzahl der angezeigten Mitglieder: 2"), f.Text)
                   Answering(Sub() f.btnCancel.Button1.PerformClick(), accept:=False)
               End Sub)
    End Sub

    ''' <summary>Auswählen on the members Beispiel (Köln) and Zander (Bonn): the condition "Ort op
    ''' value" is counted, then the dialog is closed with OK or Abbrechen; returns its title with the
    ''' count.</summary>
    Private Shared Function QueryOrt(op As String, value As String, ok As Boolean) As String
        ' The sample member lives in Musterstadt. That lets each condition on Ort be checked
        ' against three different places.
        AsAfterOpen(externalTables:=False)
        AddMember("Beispiel", "Berta", "Ort", "Köln")
        AddMember("Zander", "Karl", "Ort", "Bonn")
        Dim title = ""
        WithDialog(Of frmMG_Query)(Sub() myfrmMain_Start.DBQueryMenu.PerformClick(),
                                   Sub(d)
                                       d.coxField.SelectedItem = "Ort"
                                       d.coxOperator.SelectedItem = op
                                       d.texOperand.Text = value
                                       ' The count is computed when radNew is clicked. The title
                                       ' is read before the dialog closes, so it holds the count
                                       ' even when the dialog is cancelled.
                                       d.radNew.PerformClick()
                                       title = d.Text
                                       If ok Then d.myOK.Button1.PerformClick() Else d.myCancel.Button1.PerformClick()
                                   End Sub)
        Return title
    End Function

    ''' <summary>Auswählen: a condition built from field, operator and value counts its members; OK
    ''' makes it the members' selection, which the mask then shows.</summary>
    Private Shared Sub QueryChoosesMembers()
        ' Only one member has Ort = 'Köln', so the count is 1. OK then stores the condition as the
        ' members' selection.
        Check.AreEqual("Anzahl der ausgewählten Mitglieder: 1", QueryOrt("=", "Köln", True), "count shown")
        ' The field name is bracketed and the value quoted in the stored condition.
        Check.IsTrue(GloMiQuery.Contains("[Ort] = 'Köln'"), GloMiQuery)
        ' The mask opened here must take its records from the selection just stored in GloMiQuery.
        DBMaskeStart(False, 4, False, 0)
        Dim f = Application.OpenForms.OfType(Of frmMG_Maske)().Single()
        Check.AreEqual("Beispiel", Box(f, GloKeyF(KF_NAC)).MyText, "mask shows the chosen")
        Check.IsTrue(f.Text.StartsWith("Anzahl der angezeigten Mitglieder: 1"), f.Text)
        Answering(Sub() f.btnCancel.Button1.PerformClick(), accept:=False)
        ' Saved twice under one name: the second time asks to overwrite.
        Dim shown As New List(Of String)
        WithDialog(Of frmMG_Query)(Sub() myfrmMain_Start.DBQueryMenu.PerformClick(),
                                   Sub(d)
                                       ' The same name is saved twice in one dialog session, so
                                       ' the second save meets an existing stored query.
                                       For Each save In {1, 2}
                                           d.texStoredQName.Text = "Koeln"
                                           ' Each save runs under its own ticker, which hands
                                           ' every visible unanswered form to AnswerBox. The
                                           ' ticker is needed because the overwrite question would
                                           ' otherwise block the click.
                                           Ticking(Sub() Application.OpenForms.Cast(Of Form)().Where(Function(m) m.Visible AndAlso m.DialogResult = DialogResult.None).ToList().ForEach(Sub(m) AnswerBox(m, shown)),
                                                   Sub() d.btnQuerySave.PerformClick())
                                       Next
                                       d.myCancel.Button1.PerformClick()
                                   End Sub)
        ' The expected result is the overwrite question of the second save and nothing else, so
        ' the first save must ask nothing.
        Check.AreEqual("Abfrage vorhanden", Captions(shown), String.Join(vbLf, shown))
    End Sub

    Public Sub TestQueryChoosesMembersOnFile()
        InMain(Sub()
                   NewFileDatabase()
                   QueryChoosesMembers()
               End Sub)
    End Sub

    Public Sub TestQueryChoosesMembersOnServer()
        InMain(Sub()
                   NewServerDatabase()
                   QueryChoosesMembers()
               End Sub)
    End Sub

    ''' <summary>Auswählen with LIKE and "*" in the value: "*" stands for any text.</summary>
    Public Sub TestQueryLikeWithAsterisk()
        InMain(Sub()
                   NewFileDatabase()
                   ' "Kö*" matches Köln but neither Bonn nor Musterstadt, so the count is 1. The
                   ' dialog is cancelled, so the stored selection is not replaced.
                   Check.AreEqual("Anzahl der ausgewählten Mitglieder: 1", QueryOrt("LIKE", "Kö*", False), "count shown")
               End Sub)
    End Sub

    ''' <summary>Members paying by SEPA debit (Zahlungsart 1, fee due, IBAN and BIC).</summary>
    Private Shared Sub AddDebitMembers()
        ' Fee (BeitragBTG) and account balance (BeitragKTO) differ on purpose for the second
        ' member: fee 40, account -20.
        AddMember("Beispiel", "Berta", "Zahlungsart", "1", "BeitragBTG", 60D, "BeitragKTO", -60D, "IBAN", "DE17100500000123456789",
                  "BIC", "BELADEBEXXX", "DtOfSgntr", New Date(2021, 3, 1))
        AddMember("Zander", "Karl", "Zahlungsart", "1", "BeitragBTG", 40D, "BeitragKTO", -20D, "IBAN", "DE29100100100987654321",
                  "BIC", "PBNKDEFFXXX", "DtOfSgntr", New Date(2022, 5, 2))
        ' The third member has no IBAN or BIC, which is the reason for the error message on the
        ' debit and for that member being taken out.
        AddMember("Ohnekonto", "Otto", "Zahlungsart", "1", "BeitragBTG", 40D, "BeitragKTO", -40D, "DtOfSgntr", New Date(2022, 5, 2))
        ' The sample member's Zahlungsart is cleared so that exactly the three added members are
        ' counted.
        GloADOConn.Execute("UPDATE Mitglieder SET Zahlungsart=NULL WHERE Nachname='Mustermann'")
    End Sub

    ''' <summary>Beiträge einziehen as the user runs it: account, creditor data, "einziehen", then
    ''' the file written into the database's folder. Returns the open form.</summary>
    Private Shared Function DebitAndWrite(db As String, ByRef sepa As String, Optional beforeWrite As Action(Of frmSEPA_Anlegen) = Nothing) As frmSEPA_Anlegen
        ' The bank reference file beside the exe is set so the BIC and bank checks of the debit
        ' can look codes up.
        GloKENNZFile = Application.StartupPath & "\TaltaNoKENNZ.accdb"
        AddDebitMembers()
        myfrmMain_Start.SEPALastschriftMenu.PerformClick()
        Dim f = Application.OpenForms.OfType(Of frmSEPA_Anlegen)().Single()
        f.coxKonto.SelectedItem = "BeitragBTG/KTO"
        ' Three members pay by debit, the one without IBAN included. That member is only taken out
        ' when "einziehen" runs.
        Check.AreEqual("3", f.laCount.Text, "members to debit")
        f.teVerN.Text = "Turnverein"
        f.teGläubID.Text = "DE98ZZZ09999999999"
        f.teIBAN.Text = "DE29100100100987654321"
        ' Creditor name, creditor ID, IBAN and BIC must all be filled in before btnBeitrEinziehen.
        ' The four captions checked below come from that click.
        f.teBIC.Text = "PBNKDEFFXXX"
        Dim shown = Answering(Sub() f.btnBeitrEinziehen.PerformClick())
        ' Only the caption before "|" is compared, and in this order. The member-record error
        ' comes from the member without IBAN.
        Check.AreEqual("Beitrag einziehen;Fehler im Mitgliederdatensatz;Beitragseinzug;Beitragseinzugsstatistik", String.Join(";", shown.Select(Function(x) x.Split("|"c)(0))), String.Join(vbLf, shown))
        ' A server database has no folder of its own, so the file goes to the temp directory. A
        ' file database gets it beside the .accdb.
        sepa = Path.Combine(If(GloServerSelected, TempDir(), Path.GetDirectoryName(db)), "Lastschrift.xml")
        ' The optional hook changes the grid after the debit is built and before the file is
        ' written, as the merge test needs.
        If beforeWrite IsNot Nothing Then beforeWrite(f)
        ' The save dialog is answered with the path computed above, so the caller knows where the
        ' XML lies.
        WithFile(sepa, Sub() f.btnDatWrite.PerformClick())
        Return f
    End Function

    ''' <summary>Beiträge einziehen (SEPA): the debit lists the members with IBAN and BIC, writes the
    ''' pain.008 file and books the debits to the members' accounts (Einzugsparameter/Einzugsdaten).</summary>
    Private Shared Sub SepaDebit(db As String)
        AsAfterOpen(externalTables:=False)
        Dim sepa = ""
        Dim f = DebitAndWrite(db, sepa)
        ' The member left out for missing bank data is marked with Zahlungsart "X" in the table.
        Check.AreEqual("X", Scalar("SELECT Zahlungsart FROM Mitglieder WHERE Nachname='Ohnekonto'"), "member without IBAN taken out")
        ' Cells 0, 3 and 6 hold name, amount and IBAN. The amount is formatted with the current
        ' culture, so the expected "60,00" needs a comma decimal separator.
        Dim rows = f.dgridSEPA.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value) & "|" & CDec(r.Cells(3).Value).ToString("0.00") & "|" & CStr(r.Cells(6).Value)).ToList()
        ' The amount debited is the open balance, not the fee. For the second member the fee is 40
        ' and the account -20, so 20,00 is drawn.
        Check.AreEqual("Beispiel, Berta|60,00|DE17100500000123456789;Zander, Karl|20,00|DE29100100100987654321", String.Join(";", rows), "debits")
        Dim xml = XDocument.Load(sepa)
        Dim ns As XNamespace = "urn:iso:std:iso:20022:tech:xsd:pain.008.001.02"
        ' The pain.008 file counts two transactions, the member without IBAN being left out.
        Check.AreEqual("2", xml.Descendants(ns + "NbOfTxs").First().Value, "count")
        ' CtrlSum is 60 + 20 = 80.00, written with a dot as the XML format requires, independent
        ' of the culture.
        Check.AreEqual("80.00", xml.Descendants(ns + "CtrlSum").First().Value, "sum")
        ' Each DrctDbtTxInf has exactly one IBAN, the debtor's. Single would throw on more.
        Check.AreEqual("DE17100500000123456789;DE29100100100987654321", String.Join(";", xml.Descendants(ns + "DrctDbtTxInf").Select(Function(x) x.Descendants(ns + "IBAN").Single().Value)), "debtors")
        ' Booking adds the debited amount back to the account, so -60 + 60 = 0 for the first
        ' member.
        Answering(Sub() f.btnKtoBerichtigen.PerformClick())
        Check.AreEqual(0D, CDec(Scalar("SELECT BeitragKTO FROM Mitglieder WHERE Nachname='Beispiel'")), "account booked")
        Check.AreEqual(2, CInt(Scalar("SELECT COUNT(*) FROM Einzugsdaten")), "debits stored")
        f.Close()
    End Sub

    ''' <summary>
    ''' NewFileDatabase returns the database path, which SepaDebit needs to find the written file
    ''' beside it.
    ''' </summary>
    Public Sub TestSepaDebitWritesFileAndBooksAccountsOnFile()
        InMain(Sub() SepaDebit(NewFileDatabase()))
    End Sub

    ''' <summary>
    ''' On the server the path is not used to place the file, which goes to the temp directory
    ''' instead.
    ''' </summary>
    Public Sub TestSepaDebitWritesFileAndBooksAccountsOnServer()
        InMain(Sub() SepaDebit(NewServerDatabase()))
    End Sub

    ''' <summary>Beiträge einziehen, two debits merged ("zusammenfassen") before the file is written:
    ''' the amount goes to the row above, and the file's count and sum are those of the one
    ''' debit written.</summary>
    Public Sub TestSepaMergedDebitsGiveCountAndSumOfWrittenRows()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   AsAfterOpen(externalTables:=False)
                   Dim sepa = ""
                   Dim f = DebitAndWrite(db, sepa, Sub(s)
                                                       s.dgridSEPA.ClearSelection()
                                                       ' Row 1 is the second debit. Merging it moves its 20
                                                       ' onto row 0, giving 60 + 20 = 80 above and 0 left
                                                       ' in the merged row.
                                                       s.dgridSEPA.Rows(1).Selected = True
                                                       s.btnMerge.PerformClick()
                                                   End Sub)
                   Dim amounts = f.dgridSEPA.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CDec(r.Cells(3).Value).ToString("0.00")).ToList()
                   Check.AreEqual("80,00;0,00", String.Join(";", amounts), "merged into the row above")
                   Dim xml = XDocument.Load(sepa)
                   Dim ns As XNamespace = "urn:iso:std:iso:20022:tech:xsd:pain.008.001.02"
                   ' The row left with 0 is not written, so the file holds a single transaction.
                   Check.AreEqual("1", xml.Descendants(ns + "DrctDbtTxInf").Count().ToString(), "debits written")
                   Check.AreEqual("1", xml.Descendants(ns + "NbOfTxs").First().Value, "count")
                   ' Count and sum follow the written transaction, 1 and 80.00, not the two rows
                   ' in the grid.
                   Check.AreEqual("80.00", xml.Descendants(ns + "CtrlSum").First().Value, "sum")
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>SEPA bearbeiten reads a written file back into its list; SEPA drucken previews it.</summary>
    Public Sub TestSepaFileReadBackAndPrinted()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   AsAfterOpen(externalTables:=False)
                   Dim sepa = ""
                   ' The debit form is closed before SEPAEditMenu opens another frmSEPA_Anlegen,
                   ' so the Single below finds exactly one.
                   DebitAndWrite(db, sepa).Close()
                   myfrmMain_Start.SEPAEditMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmSEPA_Anlegen)().Single()
                   WithFile(sepa, Sub() f.btnDatRead.PerformClick())
                   Dim rows = f.dgridSEPA.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value) & "|" & CStr(r.Cells(1).Value) & "|" & CDec(r.Cells(3).Value).ToString("0.00")).ToList()
                   ' Cell 1 holds 2 and 3 here, and the amounts are the debited ones, 60 and 20.
                   Check.AreEqual("Beispiel, Berta|2|60,00;Zander, Karl|3|20,00", String.Join(";", rows), "debits read back")
                   ' The creditor name and creditor ID typed in DebitAndWrite must come back from
                   ' the file's header, and so must the version text.
                   Check.AreEqual("Turnverein|DE98ZZZ09999999999|3.3", f.teVerN.Text & "|" & f.teGläubID.Text & "|" & f.laVersnr.Text, "header read back")
                   f.Close()
                   myfrmMain_Start.SEPADruckMenu.PerformClick()
                   Dim p = Application.OpenForms.OfType(Of frmSEPA_Print)().Single()
                   WithFile(sepa, Sub() p.btnFilename.PerformClick())
                   ' Both buttons stay disabled until a file has been chosen.
                   Check.IsTrue(p.btnPreview.Enabled AndAlso p.btnPrint.Enabled, "file chosen")
                   Dim pages = 0
                   ' Every page rendered raises PrintPage, so pages counts what the preview drew.
                   AddHandler p.PrintDocument1.PrintPage, Sub(sender, e) pages += 1
                   WithDialog(Of PrintPreviewDialog)(Sub() p.btnPreview.PerformClick(),
                                                     Sub(d)
                                                         ' the preview renders when first painted
                                                         Dim waited = 0
                                                         ' The dialog is not closed at once, because the
                                                         ' preview renders when first painted. The timer
                                                         ' polls every 100 ms and gives up after 50 ticks,
                                                         ' about five seconds, even if no page came.
                                                         Dim t As New Timer With {.Interval = 100, .Enabled = True}
                                                         AddHandler t.Tick, Sub()
                                                                                waited += 1
                                                                                If pages = 0 AndAlso waited < 50 Then Exit Sub
                                                                                t.Dispose()
                                                                                d.Close()
                                                                            End Sub
                                                     End Sub)
                   ' One page, because the file holds two debits.
                   Check.AreEqual(1, pages, "preview pages")
                   p.Close()
               End Sub)
    End Sub

    ''' <summary>Beitragseinzüge verwalten: the runs are listed newest first; the selected run shows
    ''' its debits with the members' names.</summary>
    Public Sub TestEinzuegeShowDebitsOfSelectedRun()
        InMain(Sub()
                   NewFileDatabase()
                   AsAfterOpen(externalTables:=False)
                   Dim berta = AddMember("Beispiel", "Berta")
                   ' Jet date literals are month/day, so #03/01/2026# is 1 March and #09/01/2026#
                   ' is 1 September.
                   GloADOConn.Execute("INSERT INTO Einzugsparameter (ID, Datum, Konto, VerwendungszweckA) VALUES (1, #03/01/2026#, 'BeitragBTG/KTO', 'Beitrag 2026')")
                   GloADOConn.Execute("INSERT INTO Einzugsparameter (ID, Datum, Konto, VerwendungszweckA) VALUES (2, #09/01/2026#, 'BeitragBTG/KTO', 'Umlage')")
                   ' Run 1 also debits the sample member, whose names must then appear beside
                   ' berta's.
                   GloADOConn.Execute("INSERT INTO Einzugsdaten (Einzug, MNr, VerwendungszweckB, Betrag) VALUES (1, 1, 'Jahresbeitrag', 120)")
                   GloADOConn.Execute("INSERT INTO Einzugsdaten (Einzug, MNr, VerwendungszweckB, Betrag) VALUES (1, " & berta & ", 'Jahresbeitrag', 60)")
                   GloADOConn.Execute("INSERT INTO Einzugsdaten (Einzug, MNr, VerwendungszweckB, Betrag) VALUES (2, " & berta & ", 'Umlage', 15)")
                   myfrmMain_Start.BeitragseinzügeMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmDB_Lastschriften)().Single()
                   ' Rows are compared by FormattedValue, so dates and amounts appear as the grid
                   ' shows them, for example "15,00 €".
                   Dim rows = Function(g As MyDatagrid) String.Join(";", g.DataGrid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
                                                             Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.FormattedValue)))))
                   ' Runs are listed newest first: run 2 of 01.09.2026 comes before run 1 of
                   ' 01.03.2026.
                   Check.AreEqual("2|01.09.2026|BeitragBTG/KTO|Umlage;1|01.03.2026|BeitragBTG/KTO|Beitrag 2026", rows(f.MyEinzugsparameter), "runs")
                   ' On opening, the first, newest run is current, so only its single debit is
                   ' shown.
                   Check.AreEqual("Beispiel|Berta|Umlage|15,00 €", rows(f.MyEinzugsdaten), "debits of the newest run")
                   ' Making a cell of the second row current is enough to switch the debit grid to
                   ' that run.
                   f.MyEinzugsparameter.DataGrid.CurrentCell = f.MyEinzugsparameter.DataGrid.Rows(1).Cells(1)
                   Check.AreEqual("Mustermann|Max|Jahresbeitrag|120,00 €;Beispiel|Berta|Jahresbeitrag|60,00 €", rows(f.MyEinzugsdaten), "debits of the chosen run")
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>Serienbrief: a sample set of fields is chosen; the editor shows the data and Yes
    ''' writes the control file, a header and one line per member.</summary>
    Public Sub TestSerienbriefWritesControlFileOfSampleSet()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   AsAfterOpen(externalTables:=False)
                   AddMember("Beispiel", "Berta", "Ort", "Köln")
                   myfrmMain_Start.SerienbriefMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmMG_Serienbrief)().Single()
                   ' btnBeispiele loads the sample field sets, one of which is "Bsp: Anschrift".
                   f.btnBeispiele.PerformClick()
                   f.lisStoredSerien.SelectedItem = "Bsp: Anschrift"
                   Check.AreEqual("MNr.MNr|MNr.Anrede|MNr.Titel|MNr.Vorname|MNr.Nachname|MNr.Straße|MNr.Postleitzahl|MNr.Ort|MNr.Zusatzadresse",
                                  String.Join("|", f.liAusgeben.Items.Cast(Of String)()), "fields of the set")
                   Dim target = Path.Combine(Path.GetDirectoryName(db), "Anschrift.txt")
                   f.texFName.Text = target
                   Dim seen = ""
                   ' The editor is closed with myCL, after which the file question appears.
                   ' WithDialog answers that question with Yes, and its caption becomes the
                   ' result.
                   Dim shown = WithDialog(Of frmTextEditor)(Sub() f.btnEditor.PerformClick(),
                                                           Sub(ed)
                                                               seen = ed.teText.Text
                                                               ed.myCL.Button1.PerformClick()
                                                           End Sub)
                   Check.AreEqual("Serienbriefdatei", String.Join(";", shown), "asked to save")
                   ' The file must match the editor's text exactly when read with GloEncoding, the
                   ' encoding the program writes with.
                   Check.AreEqual(seen, File.ReadAllText(target, GloEncoding), "file as shown")
                   Dim lines = seen.Split({vbCrLf}, StringSplitOptions.None)
                   Check.AreEqual("MNr.MNr;MNr.Anrede;MNr.Titel;MNr.Vorname;MNr.Nachname;MNr.Straße;MNr.Postleitzahl;MNr.Ort;MNr.Zusatzadresse", lines(0), "header")
                   ' Empty fields keep their separators, so nine fields give eight semicolons even
                   ' where Anrede, Titel, Straße and Postleitzahl are empty.
                   Check.AreEqual("2;;;Berta;Beispiel;;;Köln;", lines(1), "member line")
                   Check.AreEqual("2", f.laBriefe.Text, "letters")
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>Konten minus Beiträge: each active member's account (KTO) is charged its fee (BTG);
    ''' with "zurück" checked, the fee is added back.</summary>
    Private Shared Sub KontenMinusBeitraege()
        AsAfterOpen(externalTables:=False)
        ' The fee is 60 and the account 10, so the run can be traced: 10 - 60 = -50, and back 10.
        Dim berta = AddMember("Beispiel", "Berta", "BeitragBTG", 60D, "BeitragKTO", 10D)
        Dim run = Sub(back As Boolean)
                      WithDialog(Of frmMG_SOLLmIST)(Sub() myfrmMain_Start.KTOminBTGMenu.PerformClick(),
                                                    Sub(d)
                                                        d.coxSOLLIST.SelectedItem = "BeitragKTO"
                                                        ' The click is raised so the checkbox handler runs,
                                                        ' and that handler is expected to turn Label1 red.
                                                        If back Then Raise(d.chBack, "OnClick", EventArgs.Empty)
                                                        Check.AreEqual(back, d.Label1.ForeColor = Color.Red, "warning shown")
                                                        ' posted: the questions it asks are answered by the ticker
                                                        d.BeginInvoke(Sub()
                                                                          d.myOK.Button1.PerformClick()
                                                                          d.myCL.Button1.PerformClick()
                                                                      End Sub)
                                                    End Sub)
                  End Sub
        run(False)
        Check.AreEqual(-50D, CDec(Scalar("SELECT BeitragKTO FROM Mitglieder WHERE MNr=" & berta)), "charged")
        ' The sample member starts at -120 with a fee of 120, so one charge gives -240.
        Check.AreEqual(-240D, CDec(Scalar("SELECT BeitragKTO FROM Mitglieder WHERE MNr=1")), "sample member charged (-120 - 120)")
        run(True)
        ' With the checkbox for adding back ticked, the fee is added again: -50 + 60 = 10.
        Check.AreEqual(10D, CDec(Scalar("SELECT BeitragKTO FROM Mitglieder WHERE MNr=" & berta)), "restored")
    End Sub

    Public Sub TestKontenMinusBeitraegeOnFile()
        InMain(Sub()
                   NewFileDatabase()
                   KontenMinusBeitraege()
               End Sub)
    End Sub

    Public Sub TestKontenMinusBeitraegeOnServer()
        InMain(Sub()
                   NewServerDatabase()
                   KontenMinusBeitraege()
               End Sub)
    End Sub

    ''' <summary>Konten minus Beiträge with no current member: it finishes and changes no account.</summary>
    Public Sub TestKontenMinusBeitraegeWithoutCurrentMembers()
        InMain(Sub()
                   NewFileDatabase()
                   AsAfterOpen(externalTables:=False)
                   ' Every member gets a leaving date in 2000, so no member is current when the
                   ' run starts.
                   GloADOConn.Execute("UPDATE Mitglieder SET Austritt = #1/1/2000#")
                   Dim failure As Exception = Nothing
                   WithDialog(Of frmMG_SOLLmIST)(Sub() myfrmMain_Start.KTOminBTGMenu.PerformClick(),
                                                 Sub(d)
                                                     d.coxSOLLIST.SelectedItem = "BeitragKTO"
                                                     ' The posted click runs outside WithDialog's
                                                     ' handler, so its exception is caught here. myCL is
                                                     ' still clicked, so the dialog closes either way.
                                                     d.BeginInvoke(Sub()
                                                                       Try
                                                                           d.myOK.Button1.PerformClick()
                                                                       Catch ex As Exception
                                                                           failure = ex
                                                                       End Try
                                                                       d.myCL.Button1.PerformClick()
                                                                   End Sub)
                                                 End Sub)
                   Check.IsTrue(failure Is Nothing, If(failure Is Nothing, "", failure.Message))
                   ' The sample member keeps -120 because nobody was charged.
                   Check.AreEqual(-120D, CDec(Scalar("SELECT BeitragKTO FROM Mitglieder WHERE MNr=1")), "unchanged")
               End Sub)
    End Sub

    ''' <summary>Datenbanken vergleichen: another database file is chosen; the differing fields of
    ''' the member are marked and copied from the right side to the open database.</summary>
    Public Sub TestCompareCopiesDifferingFieldsFromOtherDatabase()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   AsAfterOpen(externalTables:=False)
                   Dim other = Path.Combine(TempDir(), "Kopie.accdb")
                   ' The copy starts identical to the open database, so only the two fields
                   ' changed below can differ.
                   File.Copy(db, other)
                   Dim conn As New ADODB.Connection
                   DBOpenMyADODBConn(conn, other)
                   conn.Execute("UPDATE Mitglieder SET Ort='Bonn', Mobil='0170 1' WHERE MNr=1")
                   conn.Close()
                   ' The compare menu asks for the other file through a file dialog, which
                   ' WithFile answers with the copy's path.
                   WithFile(other, Sub() myfrmMain_Start.DBCompareMenu.PerformClick())
                   Dim f = Application.OpenForms.OfType(Of frmDB_Compare)().Single()
                   ' A field counts as marked when column 3 of its row, the value, is drawn in
                   ' red. The field's name is taken from column 0.
                   Dim red = Function(g As DataGridView) String.Join(",", g.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Cells(3).Style.ForeColor = Color.Red).Select(Function(r) CStr(r.Cells(0).Value)))
                   Check.AreEqual("Ort,Mobil", red(f.datgridOrg), "differences marked")
                   ' The copy runs outside any answering helper, so this checkbox is set before it
                   ' is clicked.
                   f.chNoMsgCmp.Checked = True
                   f.btnCmp2Org.PerformClick()
                   ' Once copied, no row of the open database's grid is red any more.
                   Check.AreEqual("", red(f.datgridOrg), "no differences left")
                   Check.AreEqual("Bonn", Scalar("SELECT Ort FROM Mitglieder WHERE MNr=1"), "copied")
                   ' The copied mobile number must leave a Logbuch entry, just as a typed change
                   ' does.
                   Check.AreEqual("0170 1", Scalar("SELECT WertNeu FROM Logbuch WHERE Datenfeld='Mobil'"), "logged")
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>Gruppen > Datenaustausch: the sum of the members' fees per group is written into the
    ''' groups; the task is stored for later use.</summary>
    Public Sub TestAustauschSumsMemberFeesIntoGroups()
        InMain(Sub()
                   NewFileDatabase()
                   AsAfterOpen(externalTables:=False)
                   ' The member-side link field does not exist in a new database, so it is added
                   ' first.
                   GloADOConn.Execute("ALTER TABLE Mitglieder ADD COLUMN GNr_Bezirk INTEGER")
                   GloADOConn.Execute("INSERT INTO Gruppen (GNr, Eintritt, Nachname, Gruppe) VALUES (11, #01/01/2020#, 'Nord', 'Bezirk Nord')")
                   GloADOConn.Execute("INSERT INTO Gruppen (GNr, Eintritt, Nachname, Gruppe) VALUES (12, #01/01/2020#, 'Süd', 'Bezirk Süd')")
                   ' The fees add up to 60 + 40 = 100 in group 11 and 30 in group 12.
                   AddMember("Beispiel", "Berta", "GNr_Bezirk", 11, "BeitragBTG", 60D)
                   AddMember("Zander", "Karl", "GNr_Bezirk", 11, "BeitragBTG", 40D)
                   AddMember("Ohnekonto", "Otto", "GNr_Bezirk", 12, "BeitragBTG", 30D)
                   ' WithDialog answers any message box. The check that nothing was shown proves
                   ' the window opens silently.
                   Dim shown = WithDialog(Of frmMG_Maske)(Sub() myfrmMain_Start.GRAustauschMenu.PerformClick(), Nothing)
                   Check.AreEqual("", String.Join(";", shown), "no message")
                   Dim f = Application.OpenForms.OfType(Of frmBZ_Austausch)().Single()
                   f.coxFld_Bez_Ref.SelectedItem = "GNr"
                   f.coxFld_Mit_Ref.SelectedItem = "GNr_Bezirk"
                   f.coxFld_Bez_Inh.SelectedItem = "BeitragBTG"
                   f.coxFld_Mit_Inh.SelectedItem = "BeitragBTG"
                   f.radSUM.Checked = True
                   shown = WithDialog(Of frmMG_Maske)(Sub() f.btnTest.PerformClick(), Nothing)
                   ' The test button reports each group, the sample group included: 11, 12 and
                   ' that one make three.
                   Check.AreEqual(3, shown.Count, "a test report per group, the sample group too")
                   ' An empty result means no row, or an empty value, in group 11's BeitragBTG
                   ' after the test run.
                   Check.AreEqual("", Rows("SELECT BeitragBTG FROM Gruppen WHERE GNr=11"), "the test writes nothing")
                   shown = WithDialog(Of frmMG_Maske)(Sub() f.btnStart.PerformClick(), Nothing)
                   Check.AreEqual("", String.Join(";", shown), "no test report when writing")
                   Check.AreEqual(100D, CDec(Scalar("SELECT BeitragBTG FROM Gruppen WHERE GNr=11")), "sum of group 11")
                   Check.AreEqual(30D, CDec(Scalar("SELECT BeitragBTG FROM Gruppen WHERE GNr=12")), "sum of group 12")
                   ' The members' total is 60 + 40 + 30 = 130.
                   Check.IsTrue(f.laSumMit.Text.EndsWith("130,00 €"), f.laSumMit.Text)
                   f.texAufgaben.Text = "Beiträge je Bezirk"
                   f.btnSave.PerformClick()
                   ' The task is saved in Verknüpfungen under the name typed, with both link
                   ' fields and the action SUM.
                   Check.AreEqual("GNr|GNr_Bezirk|SUM", Scalar("SELECT Ref_Bez & '|' & Ref_Mit & '|' & Aktion FROM Verknüpfungen WHERE Aufgabe='Beiträge je Bezirk'"), "task stored")
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>A DTAUS debit file of two entries (A, C, C, E records) as the banks took it.</summary>
    Private Shared Function DtausFile(Optional karlCents As Long = 2000) As String
        ' t pads text with spaces and cuts it to n, so t("TURNVEREIN", 27) gives the name followed
        ' by 17 spaces.
        Dim t = Function(s As String, n As Integer) s.PadRight(n).Substring(0, n)
        ' z pads a number with zeros on the left, so z(123456789, 10) gives "0123456789", as the
        ' printed list expects.
        Dim z = Function(v As Long, n As Integer) v.ToString().PadLeft(n, "0"c)
        ' Each C record is built from fixed-width pieces. Only name, account number and cents vary
        ' between the two entries.
        Dim c = Function(name As String, kto As Long, cents As Long) "0187C" & z(0, 8) & "10050000" & z(kto, 10) & z(0, 13) & "05000 " & z(0, 11) & "10050000" & z(999, 10) &
                                                                  z(cents, 11) & Space(3) & t(name, 27) & Space(8) & t("TURNVEREIN", 27) & t("BEITRAG 2026", 27) & "1" & Space(2) & "00" & Space(69)
        ' The A record comes first, then the two C records, then the E record. With karlCents at
        ' its default of 2000 the entries are 60,00 and 20,00.
        Dim text = "0128ALK10050000" & z(0, 8) & t("TURNVEREIN", 27) & "141226" & Space(4) & z(999, 10) & z(0, 10) & Space(47) & "1" &
                   c("BEISPIEL, BERTA", 123456789, 6000) & c("ZANDER, KARL", 987654321, karlCents) &
                   "0128E" & Space(5) & z(2, 7) & z(0, 13) & z(1111111110, 17) & z(20100000, 17) & z(8000, 13) & Space(51)
        Dim file = Path.Combine(TempDir(), "DTAUS0.TXT")
        ' Code page 852 is written so that umlauts are stored as a single byte each.
        IO.File.WriteAllText(file, text, System.Text.Encoding.GetEncoding(852))
        Return file
    End Function

    ''' <summary>DTAUS drucken: a DTAUS file's entries are printed into a text file.</summary>
    Public Sub TestDtausPrintWritesEntriesToFile()
        InMain(Sub()
                   Dim dtaus = DtausFile()
                   myfrmMain_Start.DTAUSDruckMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmDTAUS_Print)().Single()
                   WithFile(dtaus, Sub() f.btnFilename.PerformClick())
                   ' laFilename shows the full path chosen in the dialog.
                   Check.AreEqual(dtaus, f.laFilename.Text, "file chosen")
                   f.radInhalt.Checked = True
                   ' With checkFile set, printing writes to a file, whose name is asked for in a
                   ' second file dialog.
                   f.checkFile.Checked = True
                   Dim target = Path.Combine(Path.GetDirectoryName(dtaus), "Liste.txt")
                   Dim shown = WithFile(target, Sub() f.btnPrint.PerformClick())
                   Check.AreEqual("DTAUS-Datei drucken", String.Join(";", shown), "done")
                   Dim lines = File.ReadAllLines(target)
                   ' The sum is 60 + 20 = 80,00. The creditor name appears as its full
                   ' 27-character field, padding included.
                   Check.IsTrue(lines.Contains("Summe EUR-Beträge: 80,00 EUR") AndAlso lines.Contains("Anzahl: 2") AndAlso lines.Contains("TURNVEREIN                 "), String.Join(vbLf, lines))
                   ' The last two lines are the entries. Each shows the name, amount, bank code
                   ' and the ten-digit account with its leading zeros.
                   Check.AreEqual("BEISPIEL, BERTA" & Space(25) & "60,00 EUR    10050000    0123456789;ZANDER, KARL" & Space(28) & "20,00 EUR    10050000    0987654321",
                                  String.Join(";", lines.Skip(lines.Length - 2)), "entries")
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>The visible cells of a grid's rows, one "a|b|c" per row.</summary>
    Private Shared Function Shown(g As DataGridView) As String
        ' Hidden columns are left out and values are taken as formatted, so the result matches
        ' what the user sees.
        Return String.Join(";", g.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
                           Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Where(Function(c) c.OwningColumn.Visible).Select(Function(c) CStr(c.FormattedValue)))))
    End Function

    ''' <summary>Mitglieder > Notizen lists every member's notes and saves an edited note; Anlagen
    ''' verwalten lists the members' attachments.</summary>
    Public Sub TestNotizenSavesEditedNoteAndAnlagenAreListed()
        InMain(Sub()
                   NewFileDatabase()
                   AsAfterOpen(externalTables:=False)
                   GloADOConn.Execute("INSERT INTO Notizen (MNr, Datum, Notiz) VALUES (1, #03/01/2026#, 'Anruf')")
                   GloADOConn.Execute("INSERT INTO AnlMitglieder (RelaID, Anlage) VALUES (1, 'Vertrag.pdf')")
                   myfrmMain_Start.NotizenMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frm_RecordsGrid)().Single()
                   Dim g = f.MyGridRecord.DataGrid
                   Check.AreEqual("Notizen", f.Text, "caption")
                   Check.AreEqual("01.03.2026|Anruf", Shown(g), "notes")
                   ' The last column is the note text. Editing it through the grid's own edit
                   ' control exercises the grid's save path.
                   Dim cell = g.Rows(0).Cells(g.ColumnCount - 1)
                   g.CurrentCell = cell
                   g.BeginEdit(False)
                   g.EditingControl.Text = "Rückruf am Montag"
                   ' EndEdit commits the change, and the check below expects it to be in Notizen
                   ' at once.
                   g.EndEdit()
                   Check.AreEqual("Rückruf am Montag", Scalar("SELECT Notiz FROM Notizen WHERE MNr=1"), "note saved")
                   ' Mitglieder-Felder, into a file: a note with ";" and a line break stays in its column.
                   AddRow("Notizen", "MNr", 1, "Datum", New Date(2026, 3, 2), "Notiz", "Brief; dann" & vbCrLf & "Anruf")
                   f.MyGridRecord.btnMitglFields.PerformClick()
                   Dim n = Application.OpenForms.OfType(Of frmMG_NoteFields)().Single()
                   n.radDatei.Checked = True
                   ' Checked is set and the click raised as well, so the radio button's click
                   ' handler runs too.
                   n.radDatei.PerformClick()
                   n.liDBFields.SelectedItem = "Nachname"
                   ' The selected database field is moved into the export list.
                   n.btnLeft.PerformClick()
                   n.texFName.Text = Path.Combine(TempDir(), "Notizen.txt")
                   Answering(Sub() n.btnOK.PerformClick())
                   Dim lines = File.ReadAllLines(n.texFName.Text, GloEncoding)
                   ' A quoted field keeps the ";" inside its column. CR and LF each become a
                   ' space, so "dann" & vbCrLf & "Anruf" turns into "dann  Anruf".
                   Check.IsTrue(lines.Length = 2 AndAlso lines(1).EndsWith(";""Brief; dann  Anruf"""), String.Join(vbLf, lines))
                   n.Close()
                   f.Close()
                   myfrmMain_Start.DBAnlagenMenu.PerformClick()
                   f = Application.OpenForms.OfType(Of frm_RecordsGrid)().Single()
                   Check.AreEqual("AnlMitglieder", f.Text, "caption")
                   ' The attachment list joins the member's names to the AnlMitglieder row by
                   ' RelaID 1.
                   Check.AreEqual("Mustermann|Max|Vertrag.pdf", Shown(f.MyGridRecord.DataGrid), "attachments")
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>Up in an empty number or amount box of the mask steps to 1.</summary>
    Public Sub TestUpInEmptyNumberBoxGivesOne()
        ' Each entry holds the format and the text expected after Up. An empty Integer box becomes
        ' "0001", and an empty Currency box becomes "1".
        For Each fmt In {"Integer|0001", "Currency|1"}
            Dim t As New MyTextbox With {.MyFormat = Split(fmt, "|")(0)}
            ' The box is not shown in any form here. Control's protected OnKeyDown is invoked on
            ' the inner TextBox1 to reach its key handling.
            GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(t.TextBox1, {New KeyEventArgs(System.Windows.Forms.Keys.Up)})
            Check.AreEqual(Split(fmt, "|")(1), t.TextBox1.Text, fmt)
            t.Dispose()
        Next
    End Sub

    ''' <summary>A text longer than its member field is cut at its end.</summary>
    Public Sub TestTooLongNameKeepsItsStart()
        InMain(Sub()
                   NewFileDatabase()
                   Dim rs As New ADODB.Recordset
                   DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT * FROM Mitglieder")
                   Dim f = GloKeyF(KF_NAC)
                   ' The name is DefinedSize plus five characters long, so it is exactly five
                   ' characters too long for the field.
                   Dim name = "Meier" & StrDup(rs.Fields(f).DefinedSize, "x")
                   Dim shown = Answering(Sub() DBSetFieldValue_TypeChecked("Mitglieder", rs, f, name))
                   Check.AreEqual("Eingabefehler", Captions(shown), "message")
                   ' After the "Eingabefehler" message, the first DefinedSize characters are
                   ' stored and the rest is dropped.
                   Check.AreEqual(Left(name, rs.Fields(f).DefinedSize), rs.Fields(f).Value, "stored")
                   rs.Close()
               End Sub)
    End Sub

    ''' <summary>Gruppen > Notizen lists the group notes also while member fields are chosen for
    ''' the notes table.</summary>
    Public Sub TestGruppenNotizenWithMemberNoteFields()
        InMain(Sub()
                   NewFileDatabase()
                   AsAfterOpen(externalTables:=False)
                   ' Str gives the field number with a leading space. The option names a member
                   ' field for the notes table while the group notes are listed.
                   OptionPut("DB_Notizen_Tabelle", Str(GloKeyF(KF_NAC)) & ",-1")
                   GloADOConn.Execute("INSERT INTO GruppeNotizen (MNr, Datum, Notiz) VALUES (1, #03/01/2026#, 'Sitzung')")
                   myfrmMain_Start.GRNotizenMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frm_RecordsGrid)().Single()
                   Check.AreEqual("01.03.2026|Sitzung", Shown(f.MyGridRecord.DataGrid), "group notes")
                   f.Close()
               End Sub)
    End Sub

    ' ---- Server databases: dates and amounts of notes and payments, the compare, the mask's tabs

    ''' <summary>Notizen on a server: "Neue Notiz" in the mask files today's note under the member
    ''' the mask shows, also when the hidden mask is opened again on another member with its Notizen
    ''' tab still open; a note's text changed in Mitglieder > Notizen keeps its date.</summary>
    Public Sub TestNotesKeepDateAndFollowShownMemberOnServer()
        InMain(Sub()
                   NewServerDatabase()
                   AsAfterOpen(externalTables:=False)
                   Dim berta = AddMember("Beispiel", "Berta")
                   ' The mask opens on member 1 with its Notizen tab chosen below. The same form
                   ' object is later reopened on berta.
                   DBMaskeStart(False, 0, False, 1)
                   Dim f = Application.OpenForms.OfType(Of frmMG_Maske)().Single()
                   f.TabControl1.SelectedTab = f.TabControl1.TabPages("TabNotizen")
                   f.MyDatagridNotizen.btnNewNote.PerformClick()
                   ' Cancel leaves the mask hidden, not closed, so the next DBMaskeStart works on
                   ' the same f with its tab still open.
                   Answering(Sub() f.btnCancel.Button1.PerformClick(), accept:=False)
                   DBMaskeStart(False, 0, False, berta)
                   ' The notes grid must show berta's notes, which are none yet, and not those of
                   ' member 1.
                   Check.AreEqual("", Shown(f.MyDatagridNotizen.DataGrid), "notes of the member shown")
                   f.MyDatagridNotizen.btnNewNote.PerformClick()
                   Answering(Sub() f.btnCancel.Button1.PerformClick(), accept:=False)
                   Dim today = Date.Today.ToShortDateString()
                   ' Both notes are dated today, one under member 1 and one under berta, in the
                   ' order they were filed.
                   Check.AreEqual("1|" & today & ";" & berta & "|" & today, Rows("SELECT MNr, Datum FROM Notizen ORDER BY ID"), "notes filed")
                   myfrmMain_Start.NotizenMenu.PerformClick()
                   Dim g = Application.OpenForms.OfType(Of frm_RecordsGrid)().Single().MyGridRecord.DataGrid
                   ' The last column is the note text. Only the text is edited, so the date column
                   ' must keep today's date.
                   g.CurrentCell = g.Rows(0).Cells(g.ColumnCount - 1)
                   g.BeginEdit(False)
                   g.EditingControl.Text = "Anruf"
                   g.EndEdit()
                   ' Only the edited note has text, so it alone is returned, with its date still
                   ' today.
                   Check.AreEqual("Anruf|" & today, Rows("SELECT Notiz, Datum FROM Notizen WHERE Notiz IS NOT NULL"), "text saved, date kept")
               End Sub)
    End Sub

    ''' <summary>Datenbanken vergleichen with a server database open: a database file is chosen, the
    ''' window opens with the file's member beside the server's, a differing field marked.</summary>
    Public Sub TestCompareReadsChosenFileOnServer()
        InMain(Sub()
                   Dim other = NewFileDatabase()
                   ' Only the file database gets Bonn. The server database opened next keeps the
                   ' sample member's Musterstadt.
                   GloADOConn.Execute("UPDATE Mitglieder SET Ort='Bonn' WHERE MNr=1")
                   NewServerDatabase()
                   AsAfterOpen(externalTables:=False)
                   Dim shown = WithFile(other, Sub() myfrmMain_Start.DBCompareMenu.PerformClick())
                   Check.AreEqual("", String.Join(";", shown), "no message")
                   Dim f = Application.OpenForms.OfType(Of frmDB_Compare)().Single()
                   Dim row = Function(g As DataGridView) g.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(0).Value) = "Ort")
                   ' The left grid shows the open server database and the right grid the chosen
                   ' file, with the differing Ort in red.
                   Check.AreEqual("Musterstadt|Bonn|True", row(f.datgridOrg).Cells(3).Value & "|" & row(f.datgridCmp).Cells(3).Value & "|" & (row(f.datgridOrg).Cells(3).Style.ForeColor = Color.Red), "the file's member beside the server's, Ort marked")
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>Beiträge einziehen: a BIC that does not fit the IBAN is reported with the bank code
    ''' taken from the IBAN.</summary>
    Public Sub TestSepaBicWarningShowsBankCodeOfIban()
        InMain(Sub()
                   NewFileDatabase()
                   AsAfterOpen(externalTables:=False)
                   GloKENNZFile = Application.StartupPath & "\TaltaNoKENNZ.accdb"
                   ' All sample members are taken out of the debit, so only the added member is
                   ' checked.
                   GloADOConn.Execute("UPDATE Mitglieder SET Zahlungsart=NULL")
                   AddMember("Beispiel", "Berta", "Zahlungsart", "1", "BeitragBTG", 60D, "BeitragKTO", -60D, "IBAN", "DE02120300000000202051",
                             "BIC", "PBNKDEFFXXX", "DtOfSgntr", New Date(2021, 3, 1))
                   myfrmMain_Start.SEPALastschriftMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmSEPA_Anlegen)().Single()
                   f.coxKonto.SelectedItem = "BeitragBTG/KTO"
                   Dim shown = Answering(Sub() f.btnBeitrEinziehen.PerformClick())
                   Dim warning = shown.First(Function(s) s.StartsWith("Prüfung der BIC zur IBAN|"))
                   ' In a German IBAN the eight characters after "DE" and the two check digits are
                   ' the bank code. "DE02" followed by "12030000" gives "120 300 00" in the
                   ' warning.
                   Check.IsTrue(warning.Contains("Aus der BLZ der IBAN: 120 300 00" & vbCrLf), warning)
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>Detaillierte Rechnungen on a server: the payments taken from a debit run, a SEPA
    ''' file and a DTAUS file keep their dates and cents.</summary>
    Public Sub TestDetailRechnungenSourcesKeepDatesAndAmountsOnServer()
        InMain(Sub()
                   Dim db = NewServerDatabase()
                   AsAfterOpen(externalTables:=False)
                   Dim sepa = ""
                   ' The SEPA file is written first so it can serve as a source. On a server the
                   ' file lies in the temp directory.
                   DebitAndWrite(db, sepa).Close()
                   AddRow("Einzugsparameter", "ID", 1, "Datum", New Date(2026, 3, 1), "Konto", "BeitragBTG/KTO", "VerwendungszweckA", "Beitrag")
                   AddRow("Einzugsdaten", "Einzug", 1, "MNr", 2, "VerwendungszweckB", "Beitrag", "Betrag", 12.5D)
                   ' These two member columns are added and KeyFieldsSet rereads the field map
                   ' before the window is opened.
                   GloADOConn.Execute("ALTER TABLE Mitglieder ADD COLUMN Kontonummer VARCHAR(10), ADD COLUMN Bankleitzahl VARCHAR(8)")
                   KeyFieldsSet()
                   Answering(Sub() myfrmMain_Start.DetailRechnungenMenu.PerformClick())
                   Dim f = Application.OpenForms.OfType(Of frmKB_Spenden)().Single()
                   ' Each source is set up on its tab with texHinweis as its label. It is then
                   ' tested and added, with any questions answered.
                   Dim add = Sub(tab As Integer, source As String)
                                 f.tabctrSpenden.SelectedIndex = tab
                                 f.texHinweis.Text = source
                                 Answering(Sub()
                                               f.btnTest.PerformClick()
                                               f.btnAdd.PerformClick()
                                           End Sub)
                             End Sub
                   ' The debit run to take payments from is the selected row of dgridPara.
                   f.dgridPara.Rows(0).Selected = True
                   add(0, "Einzug")
                   f.texDTAUS.Text = sepa
                   add(2, "SEPA")
                   ' texDTAUS names the SEPA file and then the DTAUS file on the same tab. The
                   ' DTAUS file is made with 1250 cents for its second entry, 12,50.
                   f.texDTAUS.Text = DtausFile(1250)
                   add(2, "DTAUS")
                   ' The due date is found by local name, whatever the namespace, and compared as
                   ' a short date.
                   Dim due = CDate(XDocument.Load(sepa).Descendants().First(Function(x) x.Name.LocalName = "ReqdColltnDt").Value).ToShortDateString()
                   ' Rows are ordered by Text and then ID. The DTAUS entries carry the date the
                   ' expected string gives as 14.12.2026.
                   Check.AreEqual("DTAUS|2|14.12.2026|60,00;DTAUS|3|14.12.2026|12,50;Einzug|2|01.03.2026|12,50;SEPA|2|" & due & "|60,00;SEPA|3|" & due & "|20,00",
                                  Rows("SELECT Text, ID, Datum, Betrag FROM Zuwendungen ORDER BY Text, ID"), "payments")
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>Serienbrief with Tab as separator: the header takes the Tab as the data lines do,
    ''' with and without "reverse".</summary>
    Public Sub TestSerienbriefTabSeparatorInHeaderAndData()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   AsAfterOpen(externalTables:=False)
                   ' A Tab separator must reach the header as well as the data lines.
                   GloCSVChar = vbTab
                   ' The line break inside Zusatzadresse must not split the member's line, so the
                   ' line count stays fixed.
                   AddMember("Beispiel", "Berta", "Zusatzadresse", "c/o Meier" & vbCrLf & "Hinterhaus")
                   myfrmMain_Start.SerienbriefMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmMG_Serienbrief)().Single()
                   f.btnBeispiele.PerformClick()
                   f.lisStoredSerien.SelectedItem = "Bsp: Anschrift"
                   f.texFName.Text = Path.Combine(Path.GetDirectoryName(db), "Anschrift.txt")
                   For Each reverse In {False, True}
                       f.checkReverse.Checked = reverse
                       Dim seen = ""
                       WithDialog(Of frmTextEditor)(Sub() f.btnEditor.PerformClick(),
                                                    Sub(ed)
                                                        seen = ed.teText.Text
                                                        ed.myCL.Button1.PerformClick()
                                                    End Sub)
                       Dim lines = seen.Split({vbCrLf}, StringSplitOptions.None)
                       Check.AreEqual("MNr.MNr|MNr.Anrede|MNr.Titel|MNr.Vorname|MNr.Nachname|MNr.Straße|MNr.Postleitzahl|MNr.Ort|MNr.Zusatzadresse", lines(0).Replace(vbTab, "|"), "header, reverse " & reverse)
                       ' Nine fields on the data line means the embedded line break did not add a
                       ' column or a line.
                       Check.AreEqual(9, lines(1).Split(vbTab).Length, "data line, reverse " & reverse)
                       ' Splitting on vbCrLf gives exactly three pieces in both orders.
                       Check.AreEqual(3, lines.Length, "a line per member, reverse " & reverse)
                   Next
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>SEPA drucken and DTAUS drucken print on the printer after a preview, and a preview
    ''' after printing shows the pages.</summary>
    Public Sub TestSepaAndDtausPrintAfterAndBeforePreview()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   AsAfterOpen(externalTables:=False)
                   Dim sepa = ""
                   DebitAndWrite(db, sepa).Close()
                   ' The function opens the print form and chooses the file. PrintsInBothOrders
                   ' checks that printing after a preview, and previewing after printing, each
                   ' give the pair "1|1".
                   Check.AreEqual("1|1;1|1", PrintsInBothOrders(Function()
                                                                    myfrmMain_Start.SEPADruckMenu.PerformClick()
                                                                    Dim p = Application.OpenForms.OfType(Of frmSEPA_Print)().Single()
                                                                    WithFile(sepa, Sub() p.btnFilename.PerformClick())
                                                                    Return p
                                                                End Function), "SEPA drucken")
                   Dim dtaus = DtausFile()
                   ' The same orders are run for the DTAUS file, which has two entries on one
                   ' page, like the SEPA file.
                   Check.AreEqual("1|1;1|1", PrintsInBothOrders(Function()
                                                                    myfrmMain_Start.DTAUSDruckMenu.PerformClick()
                                                                    Dim d = Application.OpenForms.OfType(Of frmDTAUS_Print)().Single()
                                                                    WithFile(dtaus, Sub() d.btnFilename.PerformClick())
                                                                    Return d
                                                                End Function), "DTAUS drucken")
               End Sub)
    End Sub
End Class
