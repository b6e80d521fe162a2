''' <summary>
''' The jobs of the main window's Stammdaten, Spenden, Hilfe and Fenster menus, Externe Tabellen and
''' Gruppen > Tabelle, run as a user runs them: the menu item, the form, its fields and buttons, the
''' database or settings read back.
''' </summary>
Public Class StammdatenJobsTests
    ''' <summary>A new file or server database, opened as DBaseOpen opens it.</summary>
    Private Shared Sub Open(server As Boolean)
        ' The file variant is the default when server is False; both are followed by the same
        ' AsAfterOpen step, so every test that calls Open starts from a freshly opened database in
        ' the same state.
        If server Then NewServerDatabase() Else NewFileDatabase()
        AsAfterOpen()
    End Sub

    ''' <summary>
    ''' Goes through PerformClick rather than calling a handler directly, so a menu item behaves as
    ''' when a user clicks it.
    ''' </summary>
    Private Shared Sub Click(item As ToolStripItem)
        item.PerformClick()
    End Sub

    ''' <summary>Art der Datenbank: a cash book with household book is stored; the members' menu
    ''' hides.</summary>
    Public Sub TestDatenbankartStoresTheChosenKind()
        ' InMain runs the body as one action, so every form opened by a menu click in it is
        ' reached through Application.OpenForms.
        InMain(Sub()
                   Open(False)
                   ' WhileShown takes two lambdas: the first opens the form, and the second acts
                   ' on that form while it is shown. Here the form is only changed, and then the
                   ' settings and menus are checked.
                   WhileShown(Of frmST_Datenbankart)(Sub() Click(myfrmMain_Start.DatenbankartMenu),
                       Sub(f)
                           f.radKassenbuch.Checked = True
                           f.checkHaushaltsbuch.Checked = True
                       End Sub)
                   ' Kassenbuch together with Haushaltsbuch is stored in the options as the code
                   ' "KH", which is read back here.
                   Check.AreEqual("KH", OptionGet("Datenbankart"), "stored")
                   Check.IsTrue(Not myfrmMain_Start.MitgliederMenu.Available, "members hidden")
                   Check.IsTrue(myfrmMain_Start.KassenbuchMenu.Available, "cash book shown")
               End Sub)
    End Sub

    ''' <summary>Landescode: the chosen country is stored and shown again.</summary>
    Public Sub TestLandescodeStoresTheChosenCountry()
        InMain(Sub()
                   Open(False)
                   WhileShown(Of frmST_LCode)(Sub() Click(myfrmMain_Start.LandescodeMenu),
                       Sub(f)
                           f.radCH.Checked = True
                           ' The radio button alone does not store anything; the OK button of the
                           ' form's OK control must be pressed.
                           f.myOK.Button1.PerformClick()
                       End Sub)
                   Check.AreEqual("CH", OptionGet("Landescode"), "stored")
                   Dim shownAgain = False
                   ' The form is opened a second time only to read whether CH is preselected;
                   ' nothing is changed or confirmed.
                   WhileShown(Of frmST_LCode)(Sub() Click(myfrmMain_Start.LandescodeMenu), Sub(f) shownAgain = f.radCH.Checked)
                   Check.IsTrue(shownAgain, "shown again")
               End Sub)
    End Sub

    ''' <summary>Datenfelder: a field inserted in the list and confirmed is a new column of Mitglieder,
    ''' shown in the member table, and the members keep their data.</summary>
    Private Shared Sub DatenfelderAddsAFieldShownInTheTable(server As Boolean)
        Open(server)
        Dim msgs = WhileShown(Of frmST_DBFields)(Sub() Click(myfrmMain_Start.DatenfelderMenu),
            Sub(f)
                ' Rows.Count - 1 is the bottom row. With 20 rows, last is 19, and the insert
                ' places the new field at index 19.
                Dim last = f.dgridFields.Rows.Count - 1
                ' ClearSelection is needed so that only the bottom row is selected when Einfügen
                ' uses the selection.
                f.dgridFields.ClearSelection()
                f.dgridFields.Rows(last).Selected = True
                f.btnInsert.PerformClick()
                ' Column 1 of the field grid holds the field name.
                f.dgridFields.Item(1, last).Value = "Hobby"
                ' Schlüsselfeld: the bank's country code, a key field of fixed length.
                WhileShown(Of frmST_Keyfields)(Sub() f.btnKeyfield.PerformClick(),
                    Sub(k)
                        ' Row index 16 of the key-field list is the bank country code named in the
                        ' comment above.
                        k.dgridKeyfields.Rows(16).Selected = True
                        k.myOK.Button1.PerformClick()
                    End Sub)
                ' Columns 1 to 3 of the row below the new field are joined with bars. The key
                ' field's name, type "Text" and length 2 give, for example, name|Text|2. The row
                ' is at last + 1 because the Hobby row sits at last.
                Check.AreEqual(KEYFIELDNAMES(KF_LCD) & "|Text|2", String.Join("|", Enumerable.Range(1, 3).Select(Function(c) CStr(f.dgridFields(c, last + 1).Value))), "key field row")
                ' Confirming the field list changes the table structure. The messages that
                ' WhileShown returns are checked next.
                f.myOK.Button1.PerformClick()
            End Sub)
        ' Captions reduces the recorded messages to their captions. The full list is passed as the
        ' failure text, so an unexpected extra message shows up in the report.
        Check.AreEqual("Datenbankstruktur ändern", Captions(msgs), String.Join(vbLf, msgs))
        Click(myfrmMain_Start.DBTabelleMenu)
        ' Single fails if no member table or more than one is open, so exactly one must have been
        ' opened by the click.
        Dim g = Application.OpenForms.OfType(Of frmDB_DataGrid)().Single().DGridDB
        Check.IsTrue(g.Columns.Contains("Hobby"), "column in the table")
        Check.IsTrue(g.Columns.Contains(KEYFIELDNAMES(KF_LCD)), "key field in the table")
        ' Checks the global key-field table as well as the grid. A value of zero or less would
        ' mean that the field is not known as a key field.
        Check.IsTrue(GloKeyF(KF_LCD) > 0, "known as key field")
        ' Row 0 must still hold the member that the new database starts with. This shows that
        ' adding columns kept the existing rows.
        Check.AreEqual("Mustermann", CStr(g(g.Columns(KEYFIELDNAMES(KF_NAC)).Index, 0).Value), "data kept")
    End Sub

    Public Sub TestDatenfelderAddsAFieldShownInTheTableOnFile()
        InMain(Sub() DatenfelderAddsAFieldShownInTheTable(False))
    End Sub

    Public Sub TestDatenfelderAddsAFieldShownInTheTableOnServer()
        InMain(Sub() DatenfelderAddsAFieldShownInTheTable(True))
    End Sub

    ''' <summary>Feldberechnungen: a formula entered through Eingabehilfe, saved and run fills the
    ''' field of every member.</summary>
    Private Shared Sub FeldberechnungRunsOnAllMembers(server As Boolean)
        Open(server)
        ' AddRow takes the table name and then pairs of column and value. This adds member 2, so
        ' the formula has two members to work on.
        AddRow("Mitglieder", "MNr", 2, "Eintritt", New Date(2020, 1, 1), "Nachname", "Beispiel", "Vorname", "Berta")
        Dim msgs = WhileShown(Of frmST_Feldberechng)(Sub() Click(myfrmMain_Start.FunktionenMenu),
            Sub(f)
                ' Only the first formula row may be selected, because Hinzufügen and the later run
                ' act on the selected row.
                f.dgridFktn.ClearSelection()
                f.dgridFktn.Rows(0).Selected = True
                f.btnAdd.PerformClick()
                WhileShown(Of frmST_Feldeingabe)(Sub() f.btnEingabe.PerformClick(),
                    Sub(e)
                        ' The formula text is emptied first. The click on a field name then starts
                        ' the formula with that field as its target.
                        e.texFunktion.Text = ""
                        e.liFNames.SelectedItem = "Ort"
                        ' Setting SelectedItem alone does not insert the field. The click event is
                        ' raised as a user's click would raise it, and that writes "[Ort] := "
                        ' into the formula.
                        Raise(e.liFNames, "OnClick")
                        e.texFunktion.AppendText("Nachname + '-' + Vorname")
                        e.myOK.Button1.PerformClick()
                    End Sub)
                ' The formula is built from the clicked field plus the appended expression. With
                ' Ort chosen this gives "[Ort] := Nachname + '-' + Vorname".
                Check.AreEqual("[Ort] := Nachname + '-' + Vorname", CStr(f.dgridFktn.Rows(0).Cells(1).Value), "formula")
                ' Saving comes before the run, so the stored formula can be read back from
                ' Funktionen afterwards.
                f.btnSave.PerformClick()
                f.dgridFktn.ClearSelection()
                f.dgridFktn.Rows(0).Selected = True
                f.btnRunFunktion.PerformClick()
            End Sub)
        ' Folge 1 is the first position in the saved list of formulas.
        Check.AreEqual("[Ort] := Nachname + '-' + Vorname", Scalar("SELECT Funktion FROM Funktionen WHERE Folge = 1"), "saved first")
        Check.AreEqual("Berechnung ausführen", Captions(msgs), "asked")
        ' The run must reach every member. Member 1 gets its last name, a hyphen and its first
        ' name in Ort, for example "Mustermann-Max".
        Check.AreEqual("Mustermann-Max", Scalar("SELECT Ort FROM Mitglieder WHERE MNr = 1"), "member 1")
        Check.AreEqual("Beispiel-Berta", Scalar("SELECT Ort FROM Mitglieder WHERE MNr = 2"), "member 2")
    End Sub

    Public Sub TestFeldberechnungRunsOnAllMembersOnFile()
        InMain(Sub() FeldberechnungRunsOnAllMembers(False))
    End Sub

    Public Sub TestFeldberechnungRunsOnAllMembersOnServer()
        InMain(Sub() FeldberechnungRunsOnAllMembers(True))
    End Sub

    ''' <summary>Ordner: the documents folder lists its files that no member's Anlagen name;
    ''' OK stores the folder.</summary>
    Public Sub TestOrdnerListsFilesWithoutAnlage()
        InMain(Sub()
                   Open(False)
                   Dim dir = TempDir()
                   File.WriteAllText(Path.Combine(dir, "a.txt"), "a")
                   File.WriteAllText(Path.Combine(dir, "b.txt"), "b")
                   ' Names a.txt as an Anlage of member 1. Of the two files, only b.txt is then
                   ' without an Anlage.
                   GloADOConn.Execute("INSERT INTO AnlMitglieder (RelaID, Anlage) VALUES (1, 'a.txt')")
                   ' The folder is stored with a trailing backslash, as the form expects to find
                   ' it.
                   OptionPut("Ordner_Dokumente", dir & "\")
                   Click(myfrmMain_Start.OrdnerMenu)
                   Dim f = Application.OpenForms.OfType(Of frmST_Ordner)().Single()
                   ' Choosing the documents radio button lists the stored documents folder.
                   f.radDokumente.Checked = True
                   ' Two files are written, so the total is 2. One of them is named by an Anlage,
                   ' so 1 is without one.
                   Check.AreEqual("2", f.laGesamt.Text, "files")
                   Check.AreEqual("1", f.laOhne.Text, "without Anlage")
                   Check.AreEqual("b.txt", String.Join(",", f.lisDateien.Items.Cast(Of String)()), "listed")
                   Dim other = TempDir()
                   f.texOrdner.Text = other
                   f.myOK.Button1.PerformClick()
                   ' The stored value may be a short path form and may end in a backslash. It is
                   ' expanded and trimmed before it is compared with the new folder.
                   Check.AreEqual(other, PathNameLong(OptionGet("Ordner_Dokumente")).TrimEnd("\"c), "stored")
               End Sub)
    End Sub

    ''' <summary>E-Mail-Vorlagen: a template with subject and text is saved under its name and
    ''' listed again on the next opening.</summary>
    Private Shared Sub MailVorlageIsSaved(server As Boolean)
        Open(server)
        Click(myfrmMain_Start.MailVorlagenMenu)
        Dim f = Application.OpenForms.OfType(Of frmST_EMail)().Single()
        f.texStoredEMail.Text = "Einladung"
        f.texBetreff.Text = "Jahresfest"
        f.texHTML.Text = "Hallo {Vorname}"
        ' Answering records each message shown during the click and answers it. Each entry holds
        ' the caption and the text, split by a bar.
        Dim msgs = Answering(Sub() f.btnEMailSave.PerformClick())
        ' Index 1 after splitting on the bar is the message text, not its caption.
        Check.AreEqual("Vorlage gespeichert unter: Einladung", msgs.Single().Split("|"c)(1), "message")
        Check.AreEqual("Jahresfest", Scalar("SELECT Betreff FROM EMails WHERE Name = 'Einladung'"), "subject")
        Check.AreEqual("Hallo {Vorname}", Scalar("SELECT Inhalt FROM EMails WHERE Name = 'Einladung'"), "text")
        ' The mail parameters are stored through their own form, which opens from the template
        ' form and is confirmed with OK.
        f.btnParameter.PerformClick()
        Dim para = Application.OpenForms.OfType(Of frmST_EMailPara)().Single()
        para.texServer.Text = "mail.example.org"
        para.texAdressFrom.Text = "verein@example.org"
        para.myOK.Button1.PerformClick()
        Check.AreEqual("mail.example.org", OptionGet("EMail_Server"), "server stored")
        ' The template form is closed with OK and opened again, so the list shows what was stored
        ' rather than what was still in memory.
        f.myOK.Button1.PerformClick()
        Click(myfrmMain_Start.MailVorlagenMenu)
        f = Application.OpenForms.OfType(Of frmST_EMail)().Single()
        ' Items holds objects, so each item is converted to text before it is compared with the
        ' name.
        Check.IsTrue(f.lisStoredEMails.Items.Cast(Of Object)().Any(Function(i) CStr(i) = "Einladung"), "listed")
        f.Close()
    End Sub

    Public Sub TestMailVorlageIsSavedOnFile()
        InMain(Sub() MailVorlageIsSaved(False))
    End Sub

    Public Sub TestMailVorlageIsSavedOnServer()
        InMain(Sub() MailVorlageIsSaved(True))
    End Sub

    ''' <summary>Datenschutz: a password set on the file database closes it; opening it again
    ''' asks for the password.</summary>
    Public Sub TestDatenschutzSetsFilePassword()
        InMain(Sub()
                   ' The path of the new file is kept, because the file is opened again after it
                   ' has been closed.
                   Dim db = NewFileDatabase()
                   AsAfterOpen()
                   ' The Datenschutz form is used with no old password, since the new file has
                   ' none.
                   Dim msgs = WhileShown(Of frmST_Schutz)(Sub() Click(myfrmMain_Start.DatenschutzMenu),
                       Sub(f)
                           f.teNeuPW.Text = "geheim"
                           f.teKonPW.Text = "geheim"
                           Check.IsTrue(f.myOK.Enabled, "OK enabled")
                           f.myOK.Button1.PerformClick()
                       End Sub)
                   ' Setting the password first shows a backup message and then the Datenschutz
                   ' confirmation. The captions are joined with a semicolon, followed by the text
                   ' of the last message.
                   Check.AreEqual("Sicherheitskopie;Datenschutz (Passwort)|Ist eingetragen.", Captions(msgs) & "|" & msgs.Last().Split("|"c)(1), String.Join(vbLf, msgs))
                   ' Appending an empty string turns Nothing into an empty text. An empty value
                   ' means that no database is open any more.
                   Check.AreEqual("", GloDBLocalOrServer & "", "closed")
                   ' The global password is cleared, so the open that follows has no password to
                   ' give and must ask for one.
                   GloAccessPwd = ""
                   Dim conn As New ADODB.Connection
                   Dim name = db
                   ' accept:=False declines the password prompt. Exactly one message is expected,
                   ' and that message is the prompt.
                   Dim asked = Answering(Sub() DBOpenMyADODBConn(conn, name), accept:=False)
                   Check.AreEqual(1, asked.Count, "asked for the password")
                   GloAccessPwd = "geheim"
                   DBOpenMyADODBConn(conn, db)
                   ' For ADODB, State 1 means the connection is open.
                   Check.AreEqual(1, conn.State, "opens with it")
                   ' A new password with a semicolon is set on the reopened file and opens it as well.
                   GloADOConn = conn
                   GloDBLocalOrServer = db
                   OpenBehindCheck()
                   AsAfterOpen()
                   WhileShown(Of frmST_Schutz)(Sub() Click(myfrmMain_Start.DatenschutzMenu),
                       Sub(f)
                           f.teAltPW.Text = "geheim"
                           ' A semicolon separates parts of a connection string, so a password
                           ' containing one must still open the file.
                           f.teNeuPW.Text = "neu;wort"
                           f.teKonPW.Text = "neu;wort"
                           f.myOK.Button1.PerformClick()
                       End Sub)
                   Dim again As New ADODB.Connection
                   ' The new password must open the file without a prompt. Count 0 with State 1
                   ' gives "0|1".
                   asked = Answering(Sub() DBOpenMyADODBConn(again, db), accept:=False)
                   Check.AreEqual("0|1", asked.Count & "|" & again.State, "opens with the new password")
                   again.Close()
                   ' The password is reset, so later tests do not open their databases with it.
                   GloAccessPwd = ""
               End Sub)
    End Sub

    ''' <summary>Spenden and Programm registrieren open; without a key the registration is refused.</summary>
    Public Sub TestRegistrierenWithoutKeyStaysRefused()
        InMain(Sub()
                   Click(myfrmMain_Start.SpendenToolStripMenuItem1)
                   Dim d = Application.OpenForms.OfType(Of frmDonate)().Single()
                   ' The Spenden form's close button must dispose the form, not just hide it.
                   d.myCL.Button1.PerformClick()
                   Check.IsTrue(d.IsDisposed, "Spenden closed")
                   Click(myfrmMain_Start.SpendenToolStripMenuItem2)
                   Dim f = Application.OpenForms.OfType(Of frmRegistrieren)().Single()
                   Check.AreEqual("Programm registrieren", f.Text, "caption")
                   f.TextBox1.Text = "Beispielverein"
                   f.btnRegi.PerformClick()
                   ' The refusal is shown in the main window's registration label, not in a
                   ' message.
                   Check.AreEqual("Registrierung fehlgeschlagen", myfrmMain_Start.laRegi.Text, "refused")
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>Hilfe: Hilfe Index explains F1; Systeminformation reports the missing host program;
    ''' Programminformationen shows name and version; Zum Autor opens with the hidden texts empty.</summary>
    Public Sub TestHilfeMenuItems()
        InMain(Sub()
                   ' Only the caption of the Hilfe Index message is checked, so its text may
                   ' change.
                   Dim msgs = Answering(Sub() Click(myfrmMain_Start.HilfeIndexMenu))
                   Check.AreEqual("Hilfe", msgs.Single().Split("|"c)(0), "Hilfe Index")
                   msgs = Answering(Sub() Click(myfrmMain_Start.SysInfoMenu))
                   ' The whole message, caption and text, is compared here.
                   Check.AreEqual("Systeminformation|msinfo32.exe ist nicht installiert.", msgs.Single(), "Systeminformation")
                   Click(myfrmMain_Start.ProgInfoMenu)
                   Dim p = Application.OpenForms.OfType(Of frmHelp_ProgInfo)().Single()
                   Check.AreEqual("CyviVan", p.laName.Text, "name")
                   Check.AreEqual("3.6.2", p.laVersion.Text, "version")
                   p.myCL.Button1.PerformClick()
                   Click(myfrmMain_Start.AutorMenu)
                   Dim a = Application.OpenForms.OfType(Of frmHelp_Autor)().Single()
                   ' The link label must stay empty on the Autor form.
                   Check.AreEqual("", a.laLink.Text, "link stays hidden")
                   a.myCL.Button1.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Testdaten erzeugen: members and bookings are added to the open database.</summary>
    Private Shared Sub TestdatenAddsMembersAndBookings(server As Boolean)
        Open(server)
        ' The counts are taken before the run, so the expected values are relative to what the new
        ' database already holds.
        Dim members = CInt(Scalar("SELECT count(*) FROM Mitglieder"))
        Dim bookings = CInt(Scalar("SELECT count(*) FROM Kassenbuch"))
        ' Opening Testdaten first asks for confirmation, which Answering accepts.
        Dim msgs = Answering(Sub() Click(myfrmMain_Start.TestdatenMenu))
        Check.AreEqual("Testdaten erzeugen", Captions(msgs), "asked")
        Dim f = Application.OpenForms.OfType(Of frmHelp_Testdaten)().Single()
        f.teMitglieder.Text = "5"
        f.teBuchungen.Text = "3"
        f.myOK.Button1.PerformClick()
        Check.AreEqual(members + 5, CInt(Scalar("SELECT count(*) FROM Mitglieder")), "members")
        Check.AreEqual(bookings + 3, CInt(Scalar("SELECT count(*) FROM Kassenbuch")), "bookings")
        ' The newest member is taken to be numbered members + 5. With 1 existing member, that is
        ' MNr 6, and its last name must not be empty.
        Check.IsTrue(CStr(Scalar("SELECT " & KEYFIELDNAMES(KF_NAC) & " FROM Mitglieder WHERE MNr = " & (members + 5))) <> "", "named")
        f.Close()
    End Sub

    Public Sub TestTestdatenAddsMembersAndBookingsOnFile()
        InMain(Sub() TestdatenAddsMembersAndBookings(False))
    End Sub

    Public Sub TestTestdatenAddsMembersAndBookingsOnServer()
        InMain(Sub() TestdatenAddsMembersAndBookings(True))
    End Sub

    ''' <summary>Fenster: two windows tiled side by side and one above the other; "Fenster freigeben"
    ''' hides the layouts and opens the next window outside the main window.</summary>
    Public Sub TestFensterArrangesAndFreesWindows()
        InMain(Sub()
                   Open(False)
                   ' Two different grid forms are opened so the tiling has two windows to arrange.
                   Click(myfrmMain_Start.DBTabelleMenu)
                   Click(myfrmMain_Start.KBTabelleMenu)
                   Dim a = Application.OpenForms.OfType(Of frmDB_DataGrid)().Single()
                   Dim b = Application.OpenForms.OfType(Of frmKB_DataGrid)().Single()
                   Click(myfrmMain_Start.FensterVerticalMenu)
                   ' Tiling side by side gives both windows the same top edge and different left
                   ' edges.
                   Check.IsTrue(a.Top = b.Top AndAlso a.Left <> b.Left, "side by side")
                   Click(myfrmMain_Start.FensterHorizontalMenu)
                   Check.IsTrue(a.Left = b.Left AndAlso a.Top <> b.Top, "one above the other")
                   Click(myfrmMain_Start.FensterFreeMenu)
                   ' After freeing, the same item offers the way back, so its text changes.
                   Check.AreEqual("Fenster einbinden", myfrmMain_Start.FensterFreeMenu.Text, "item text")
                   Check.IsTrue(Not myfrmMain_Start.FensterVerticalMenu.Available, "layouts hidden")
                   a.Close()
                   ' The member table is opened again after the windows are freed. It must then
                   ' open without the main window as its MDI parent.
                   Click(myfrmMain_Start.DBTabelleMenu)
                   Check.IsTrue(Application.OpenForms.OfType(Of frmDB_DataGrid)().Single().MdiParent Is Nothing, "free window")
                   ' Clicking the item again embeds the windows once more, so the main window
                   ' returns to its earlier state.
                   Click(myfrmMain_Start.FensterFreeMenu)
               End Sub)
    End Sub

    ''' <summary>Externe Tabellen verwalten (the file last used is offered again): a linked table
    ''' renamed keeps reading the other file, its menu item "#Name (LINK)" shows its rows, and
    ''' removed it leaves the list and the menu.</summary>
    Public Sub TestExterneTabelleRenamedAndRemoved()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   AsAfterOpen()
                   Dim other = Path.Combine(TempDir(), "Andere.accdb")
                   ' A copy of the open file serves as the other database, so its Gruppen rows
                   ' match those of the open one.
                   File.Copy(db, other)
                   ' The stored LinkedDBName is the file that the form offers again, so no file
                   ' dialog is needed.
                   OptionPut("LinkedDBName", other)
                   ' The item is found by its text, because linked tables add items to the same
                   ' drop-down.
                   myfrmMain_Start.ExterneTabellenMenu.DropDownItems.Cast(Of ToolStripItem)().Single(Function(i) i.Text = "Externe Tabellen verwalten").PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmEX_Tables)().Single()
                   ' With Link checked the table is linked, not copied, and its list entry ends in
                   ' "(LINK)".
                   f.checkLink.Checked = True
                   f.listAuswahl.SelectedItem = "Gruppen"
                   f.texNewName.Text = "Bezirke"
                   f.btnCopyOrLink.PerformClick()
                   f.listLinked.SelectedItem = "#Bezirke (LINK)"
                   f.texNewName.Text = "Kreise"
                   f.btnNewName.PerformClick()
                   ' A function that reads the drop-down anew each time it is called, so it shows
                   ' the menu after each change.
                   Dim menu = Function() String.Join(",", myfrmMain_Start.ExterneTabellenMenu.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text))
                   Check.AreEqual("#Kreise (LINK),Externe Tabellen verwalten", menu(), "renamed in the menu")
                   ' The renamed link must still read the other file. Because that file is a copy,
                   ' its first Nachname equals the one in the open Gruppen table.
                   Check.AreEqual(Scalar("SELECT Nachname FROM Gruppen"), Scalar("SELECT Nachname FROM [#Kreise]"), "rows of the other file")
                   Dim shown = Answering(Sub() myfrmMain_Start.ExterneTabellenMenu.DropDownItems.Cast(Of ToolStripItem)().Single(Function(i) i.Text = "#Kreise (LINK)").PerformClick())
                   ' Opening the linked table from its menu item must show no message at all.
                   Check.AreEqual("", String.Join(";", shown), "messages of the menu item")
                   Dim g = Application.OpenForms.OfType(Of frm_RecordsGrid)().Single()
                   ' The row for new entries at the bottom of the grid is left out of the count,
                   ' so only stored rows are compared.
                   Check.AreEqual(CInt(Scalar("SELECT COUNT(*) FROM Gruppen")), g.MyGridRecord.DataGrid.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow), "rows shown by the menu item")
                   g.Close()
                   f.listLinked.SelectedItem = "#Kreise (LINK)"
                   ' Deleting asks first, and Answering accepts.
                   Dim msgs = Answering(Sub() f.btnDelete.PerformClick())
                   Check.AreEqual("externe Tabelle entfernen", Captions(msgs), "asked")
                   Check.AreEqual(0, f.listLinked.Items.Count, "list")
                   Check.AreEqual("Externe Tabellen verwalten", menu(), "menu")
                   ' Removing the link must leave the other database file on disk.
                   Check.IsTrue(File.Exists(other), "other file kept")
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>Gruppen > Tabelle: the groups are shown, and a name changed there is saved.</summary>
    Private Shared Sub GruppenTableSavesEditedCell(server As Boolean)
        Open(server)
        ' A second group is added, so the grid holds exactly two rows.
        AddRow("Gruppen", "GNr", 2, "Eintritt", New Date(2020, 1, 1), "Nachname", "Zentrum")
        ' With this kind of database Gruppen is in use. The two calls that follow apply it to the
        ' menus and key fields before the menu is clicked.
        GloDatenbankart = "MKG"
        SetDatenbankart()
        KeyFieldsSet()
        Click(myfrmMain_Start.GRTabelleMenu)
        Dim f = Application.OpenForms.OfType(Of frmDB_DataGrid)().Single()
        Dim g = f.DGridDB
        Dim col = g.Columns("Nachname").Index
        ' The row of group 1 is found by its GNr, because the grid's sort order is not fixed.
        Dim r = g.Rows.Cast(Of DataGridViewRow)().Single(Function(x) CStr(x.Cells("GNr").Value) = "1").Index
        Check.AreEqual(CStr(Scalar("SELECT Nachname FROM Gruppen WHERE GNr = 1")), CStr(g(col, r).Value), "group shown")
        ' With two rows at indexes 0 and 1, 1 - r is the other row. If r is 1, the second group is
        ' in row 0.
        Check.AreEqual("Zentrum", CStr(g(col, 1 - r).Value), "second group shown")
        g.CurrentCell = g(col, r)
        ' The edit goes through the editing control, as typing would, and not through the cell
        ' value.
        g.BeginEdit(True)
        g.EditingControl.Text = "Bezirk Nord"
        g.EndEdit()
        ' Moving to the other row leaves the edited row before OK is pressed.
        g.CurrentCell = g(col, 1 - r)
        Dim msgs = Answering(Sub() f.myOK.Button1.PerformClick())
        Check.AreEqual("Update der Datenbank", Captions(msgs), "message")
        Check.AreEqual("Bezirk Nord", Scalar("SELECT Nachname FROM Gruppen WHERE GNr = 1"), "stored")
        f.Close()
    End Sub

    Public Sub TestGruppenTableSavesEditedCellOnFile()
        InMain(Sub() GruppenTableSavesEditedCell(False))
    End Sub

    Public Sub TestGruppenTableSavesEditedCellOnServer()
        InMain(Sub() GruppenTableSavesEditedCell(True))
    End Sub

    ''' <summary>Art der Datenbank with Bezirke on a database without it: Mitglieder gets the GNr
    ''' field (told by a message) and the Gruppen menu shows.</summary>
    Public Sub TestBezirkAddsGNrToMembers()
        InMain(Sub()
                   Open(False)
                   ' Checking Bezirk is enough; the form stores the change when it is closed, and
                   ' WhileShown returns the message about the new field.
                   Dim msgs = WhileShown(Of frmST_Datenbankart)(Sub() Click(myfrmMain_Start.DatenbankartMenu), Sub(f) f.checkBezirk.Checked = True)
                   ' The message has no caption, so after joining it starts with the bar.
                   Check.AreEqual("|Dem Mitgliederdatensatz wurde das Feld 'GNr' hinzugefügt.", msgs.Single(), "told")
                   Check.AreEqual("MKG", OptionGet("Datenbankart"), "stored")
                   ' Members that already existed get the new field empty, that is DBNull.
                   Check.IsTrue(Scalar("SELECT GNr FROM Mitglieder WHERE MNr = 1") Is DBNull.Value, "field added")
                   Check.IsTrue(myfrmMain_Start.GruppenMenu.Available, "groups shown")
               End Sub)
    End Sub

    ''' <summary>Datenfelder: a field inserted under a name that exists is told and numbered; a click
    ''' on a column header is no click on a row.</summary>
    Public Sub TestDatenfelderNumbersADuplicateName()
        InMain(Sub()
                   Open(False)
                   Dim name = ""
                   Dim msgs = WhileShown(Of frmST_DBFields)(Sub() Click(myfrmMain_Start.DatenfelderMenu),
                       Sub(f)
                           Dim last = f.dgridFields.Rows.Count - 1
                           f.dgridFields.ClearSelection()
                           f.dgridFields.Rows(last).Selected = True
                           f.btnInsert.PerformClick()
                           ' This time the name is typed through the editing control. That is the
                           ' path on which the form looks for a duplicate name.
                           f.dgridFields.CurrentCell = f.dgridFields(1, last)
                           f.dgridFields.BeginEdit(True)
                           f.dgridFields.EditingControl.Text = "Ort"
                           f.dgridFields.EndEdit()
                           ' The name is read after EndEdit, when the form has already numbered
                           ' it.
                           name = CStr(f.dgridFields(1, last).Value)
                           ' A click on the header of the choice-list column (row -1, as Windows sends it; Mono sends none).
                           CallForm(f, "dgridFields_CellClick", f.dgridFields, New DataGridViewCellEventArgs(4, -1))
                       End Sub)
                   ' FirstOrDefault gives Nothing if no message came, and the check then fails
                   ' instead of throwing.
                   Check.AreEqual("Feld einfügen|Ort ist bereits vorhanden", msgs.FirstOrDefault(), "told")
                   ' The field name Ort exists already, so the inserted field becomes "Ort 2".
                   Check.AreEqual("Ort 2", name, "numbered")
               End Sub)
    End Sub

    ''' <summary>Datenschutz: OK only with the right old password and a confirmed new one; on a
    ''' server database the menu points to the user's rights instead.</summary>
    Public Sub TestDatenschutzNeedsOldPasswordAndIsNotForServers()
        InMain(Sub()
                   Open(False)
                   ' An old password is set, so OK depends on teAltPW.
                   GloAccessPwd = "alt"
                   Dim enabled As New List(Of Boolean)
                   WhileShown(Of frmST_Schutz)(Sub() Click(myfrmMain_Start.DatenschutzMenu),
                       Sub(f)
                           f.teNeuPW.Text = "neu" : f.teKonPW.Text = "neu"
                           ' The states are recorded in order: a new password without the old one
                           ' gives False, with the right old password True, and with a mismatching
                           ' confirmation False again.
                           enabled.Add(f.myOK.Enabled)
                           f.teAltPW.Text = "alt"
                           enabled.Add(f.myOK.Enabled)
                           f.teKonPW.Text = "neo"
                           enabled.Add(f.myOK.Enabled)
                       End Sub)
                   GloAccessPwd = ""
                   Check.AreEqual("False,True,False", String.Join(",", enabled), "OK enabled")
                   ' The server database is opened in the same test, after the file database has
                   ' been checked.
                   Open(True)
                   Dim msgs = Answering(Sub() Click(myfrmMain_Start.DatenschutzMenu))
                   Check.AreEqual("Datenschutz|Auf dem Server müssen Sie die Zugriffsrechte für den Benutzer entsprechend einstellen.", msgs.Single(), "server")
                   ' The form may still be listed but disposed, so only forms that are not
                   ' disposed count.
                   Check.IsTrue(Not Application.OpenForms.OfType(Of frmST_Schutz)().Any(Function(x) Not x.IsDisposed), "no form")
               End Sub)
    End Sub
    ''' <summary>Testdaten with Kleingarten (a database with meters): each member gets water and
    ''' power meters with four readings each.</summary>
    Public Sub TestTestdatenKleingartenAddsMetersAndReadings()
        InMain(Sub()
                   Open(False)
                   ' The kind of database is set directly in the global, not through the Art der
                   ' Datenbank form.
                   GloDatenbankart = "MKZ"
                   Answering(Sub() Click(myfrmMain_Start.TestdatenMenu))
                   Dim f = Application.OpenForms.OfType(Of frmHelp_Testdaten)().Single()
                   f.checkKleingarten.Checked = True
                   f.teMitglieder.Text = "2"
                   f.myOK.Button1.PerformClick()
                   f.Close()
                   Dim meters = CInt(Scalar("SELECT count(*) FROM Zähler"))
                   ' Each member, old or new, must have two meters. With 3 members that makes 6
                   ' meters.
                   Check.AreEqual(CInt(Scalar("SELECT count(*) FROM Mitglieder")) * 2, meters, "meters")
                   ' Each meter must have four readings, so 6 meters give 24.
                   Check.AreEqual(meters * 4, CInt(Scalar("SELECT count(*) FROM Zählerstände")), "readings")
               End Sub)
    End Sub

    ''' <summary>Testdaten with Kleingarten run a second time: the readings then added to the
    ''' water meters are water readings too.</summary>
    Public Sub TestTestdatenKleingartenSecondRunKeepsWaterReadings()
        InMain(Sub()
                   Open(False)
                   GloDatenbankart = "MKZ"
                   ' Testdaten runs twice on the same database, so the second run adds to meters
                   ' that already exist.
                   For run = 1 To 2
                       Answering(Sub() Click(myfrmMain_Start.TestdatenMenu))
                       Dim f = Application.OpenForms.OfType(Of frmHelp_Testdaten)().Single()
                       f.checkKleingarten.Checked = True
                       f.teMitglieder.Text = "2"
                       f.myOK.Button1.PerformClick()
                       f.Close()
                   Next
                   ' The meter type with the lowest ID is taken as the water meter type.
                   Dim water = CInt(Scalar("SELECT MIN(ID) FROM Zählertypen"))
                   ' No reading of a water meter may be below 100000. A second run must not give
                   ' water meters readings from another range.
                   Check.AreEqual(0, CInt(Scalar("SELECT count(*) FROM Zählerstände INNER JOIN Zähler ON Zählerstände.ZID = Zähler.ID WHERE Zähler.Zählertyp = " & water & " AND Zählerstände.Zählerstand < 100000")), "water readings below the water start value")
               End Sub)
    End Sub

    ''' <summary>Feldberechnungen: Test Funktion after Run Funktion tests the formula on the first
    ''' member again.</summary>
    Public Sub TestFeldberechnungTestAfterRun()
        InMain(Sub()
                   Open(False)
                   Dim msgs = WhileShown(Of frmST_Feldberechng)(Sub() Click(myfrmMain_Start.FunktionenMenu),
                       Sub(f)
                           ' Rows.Add returns the index of the new row. The formula goes into the
                           ' second cell, after True in the first.
                           Dim r = f.dgridFktn.Rows.Add(True, "[Ort] := Nachname")
                           f.dgridFktn.ClearSelection()
                           f.dgridFktn.Rows(r).Selected = True
                           f.btnRunFunktion.PerformClick()
                           ' The test comes right after the run in the same form. The captions
                           ' must show the run followed by the test, in that order.
                           f.btnTestFunktion.PerformClick()
                       End Sub)
                   Check.AreEqual("Berechnung ausführen;Feldfunktion testen", Captions(msgs), "run, then tested")
               End Sub)
    End Sub

    ''' <summary>Feldberechnungen: a formula run on all members with the given text of Ort before,
    ''' returns Ort of member 1 after, and the messages shown.</summary>
    Private Shared Function RunFormula(formula As String, Optional ort As String = Nothing) As String
        ' Ort of member 1 is changed only when a text is given. Otherwise its value from the new
        ' database stays in place.
        If ort IsNot Nothing Then GloADOConn.Execute("UPDATE Mitglieder SET Ort = '" & ort & "' WHERE MNr = 1")
        Dim msgs = WhileShown(Of frmST_Feldberechng)(Sub() Click(myfrmMain_Start.FunktionenMenu),
            Sub(f)
                Dim r = f.dgridFktn.Rows.Add(True, formula)
                f.dgridFktn.ClearSelection()
                f.dgridFktn.Rows(r).Selected = True
                f.btnRunFunktion.PerformClick()
            End Sub)
        ' Concatenating with "" turns a null Ort into an empty text. The result is Ort, a bar, and
        ' the captions joined with semicolons.
        Return "" & Scalar("SELECT Ort FROM Mitglieder WHERE MNr = 1") & "|" & Captions(msgs)
    End Function

    ''' <summary>Feldberechnungen: a formula that fails on the members' data is reported and
    ''' leaves the target field as it was.</summary>
    Public Sub TestFeldberechnungFailingFormulaKeepsTheField()
        InMain(Sub()
                   Open(False)
                   ' Multiplying a text by 2 fails on the data. Ort must keep "Bonn", and an error
                   ' message must follow the run's question.
                   Check.AreEqual("Bonn|Berechnung ausführen;Fehler in Feldberechnung", RunFormula("[Ort] := Nachname * 2", "Bonn"), "field kept")
               End Sub)
    End Sub

    ''' <summary>Feldberechnungen: a number of days subtracted from a date gives the earlier date.</summary>
    Public Sub TestFeldberechnungSubtractsDaysFromADate()
        InMain(Sub()
                   Open(False)
                   ' The date literal is month/day, so this is 11 January 2020.
                   GloADOConn.Execute("UPDATE Mitglieder SET Eintritt = #01/11/2020# WHERE MNr = 1")
                   ' Ten days before 11 January 2020 is 1 January 2020, written as 01.01.2020.
                   Check.AreEqual("01.01.2020|Berechnung ausführen", RunFormula("[Ort] := Eintritt - 10"), "ten days earlier")
               End Sub)
    End Sub

    ''' <summary>Feldberechnungen on the server: a text with a comma is stored as it is.</summary>
    Public Sub TestFeldberechnungKeepsTheCommaOfATextOnServer()
        InMain(Sub()
                   Open(True)
                   ' The comma and the space inside the quoted text must reach Ort unchanged, for
                   ' example "Mustermann, Max".
                   Check.AreEqual("Mustermann, Max|Berechnung ausführen", RunFormula("[Ort] := Nachname + ', ' + Vorname"), "text as computed")
               End Sub)
    End Sub
End Class
