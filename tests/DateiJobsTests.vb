''' <summary>
''' The Datei menu's jobs run as a user runs them: the menu item, the file dialog frmDatei_OpenFile
''' filled and confirmed, the questions answered, then the files, the database and the status bar
''' read back; on a local database file and, where the code has a server branch, on MariaDB.
''' </summary>
Public Class DateiJobsTests
    ''' <summary>
    ''' Runs body answering its dialogs: frmDatei_OpenFile gets target (a file name or a server
    ''' descriptor host/port/database/user/password) and OK, Mono's fileDialog the name target, a
    ''' message box Yes/OK (or No/Cancel), another dialog goes to handler or its accept button.
    ''' Returns "caption|text" of each message box.
    ''' </summary>
    Private Shared Function Dialogs(body As Action, Optional target As String = "", Optional accept As Boolean = True, Optional fileDialog As FileDialog = Nothing, Optional handler As Action(Of Form) = Nothing) As List(Of String)
        Dim shown As New List(Of String)
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim pending As Form = Nothing
        ' A dialog's OK may open a message box of its own: the click is posted, so that this tick
        ' ends and the next one answers that box, and the dialog is skipped until its click is done.
        Dim post = Sub(f As Form, click As Action)
                       pending = f
                       f.BeginInvoke(New MethodInvoker(Sub()
                                                           click()
                                                           pending = Nothing
                                                       End Sub))
                   End Sub
        Ticking(Sub()
                    Dim fileForm = If(fileDialog Is Nothing, Nothing, GetType(FileDialog).GetField("form", flags).GetValue(fileDialog))
                    For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot myfrmMain_Start AndAlso x IsNot pending AndAlso x.Modal AndAlso x.Visible AndAlso (x.DialogResult = DialogResult.None OrElse x Is fileForm)).ToList()
                        If f Is fileForm Then
                            ' Mono's own file dialog: the name typed in, then its Open/Save button.
                            CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(fileDialog), ComboBox).Text = target
                            post(f, AddressOf CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(fileDialog), Button).PerformClick)
                        ElseIf TypeOf f Is frmDatei_OpenFile Then
                            With CType(f, frmDatei_OpenFile)
                                Dim p = Split(target, "/")
                                If p.Length = 5 Then
                                    .radServer.Checked = True
                                    .texHost.Text = p(0) : .texPort.Text = p(1) : .texDatabase.Text = p(2) : .texUser.Text = p(3) : .texPasswd.Text = p(4)
                                    .checkStore.Checked = True
                                Else
                                    .radLocal.Checked = True
                                    .texDatabase.Text = target
                                End If
                                post(f, AddressOf .MyOK.Button1.PerformClick)
                            End With
                        ElseIf AnswerBox(f, shown, accept) Then
                            ' a message box, answered
                        ElseIf handler IsNot Nothing Then
                            handler(f)
                        ElseIf accept AndAlso f.AcceptButton IsNot Nothing Then
                            f.AcceptButton.PerformClick()
                        Else
                            f.DialogResult = DialogResult.Cancel
                        End If
                    Next
                End Sub, body)
        Return shown
    End Function

    ''' <summary>The second column of the row of sql whose first column is key (looked up here, so
    ''' the SQL holds no values).</summary>
    Private Shared Function Lookup(sql As String, key As Object, Optional conn As ADODB.Connection = Nothing) As Object
        Dim rs As New ADODB.Recordset
        DBOpenADODBRecordSet(True, If(conn, GloADOConn), rs, sql, False)
        Lookup = Nothing
        Do While Not rs.EOF
            If CStr(rs.Fields(0).Value) = CStr(key) Then Lookup = rs.Fields(1).Value
            rs.MoveNext()
        Loop
        rs.Close()
    End Function

    ''' <summary>A menu item of Datei clicked while the menus are as after an open database.</summary>
    Private Shared Function Menu(item As ToolStripItem, Optional target As String = "", Optional accept As Boolean = True) As List(Of String)
        Return Dialogs(Sub() item.PerformClick(), target, accept)
    End Function

    ''' <summary>Datei > Datenbank öffnen: the open file is closed after the question, the chosen one
    ''' opened and shown in the status bar; leaving the program puts it first in the recent files,
    ''' and on the next start the recent file's entry 1 opens the one before it.</summary>
    Public Sub TestOpenChosenFileAndRecentFile()
        Dim first = "", other = ""
        InMain(Sub() first = NewFileDatabase())
        InMain(Sub()
                   other = Path.Combine(TempDir(), "Zweite.accdb")
                   File.Copy(first, other)
                   NewFileDatabase()
                   CallMain("SetMenueEnabled", True)
                   Dim shown = Menu(myfrmMain_Start.FileOpenMenu, other)
                   Check.AreEqual("Datenbank schließen", Captions(shown), "close question")
                   Check.AreEqual(other, GloDBLocalOrServer, "chosen file")
                   OpenBehindCheck()
                   Check.AreEqual(other, myfrmMain_Start.StatusZeile.Items("StatusDatenbank").Text, "status bar")
                   Check.AreEqual("1", myfrmMain_Start.StatusZeile.Items("StatusMCount").Text, "members")
               End Sub)
        InMain(Sub()
                   ' A file gone meanwhile and a second entry of one are dropped from the list.
                   Dim missing = Path.Combine(TempDir(), "Fehlt.accdb")
                   SaveSetting(Application.ProductName, "Dateinamen", "2", missing)
                   SaveSetting(Application.ProductName, "Dateinamen", "3", first)
                   Dim files = myfrmMain_Start.GetRegistryFiles()
                   Check.AreEqual(other & "|" & first, files(0) & "|" & files(1), "recent files")
                   Check.IsTrue(Not files.Contains(missing) AndAlso files.Count(Function(x) x = first) = 1, String.Join(";", files))
                   ' As Start_Load lists them after its check: one item per recent file, named by its index.
                   For i = 0 To UBound(files)
                       myfrmMain_Start.DateiMenu.DropDownItems.Add(files(i)).Name = CStr(i)
                   Next
                   Menu(myfrmMain_Start.DateiMenu.DropDownItems("1"))
                   Check.AreEqual(first, GloDBLocalOrServer, "recent file 1 opened")
                   OpenBehindCheck()
                   Check.AreEqual(first, myfrmMain_Start.StatusZeile.Items("StatusDatenbank").Text, "status bar")
               End Sub)
    End Sub

    ''' <summary>Datei > Datenbank schließen: connection closed, status bar and menus cleared.</summary>
    Public Sub TestCloseClearsStatusAndMenus()
        InMain(Sub()
                   NewFileDatabase()
                   CallMain("SetMenueEnabled", True)
                   Menu(myfrmMain_Start.FileCloseMenu)
                   Check.AreEqual("", GloDBLocalOrServer, "no database")
                   Check.AreEqual(0, CInt(GloADOConn.State), "connection closed")
                   Check.AreEqual("", myfrmMain_Start.StatusZeile.Items("StatusDatenbank").Text & myfrmMain_Start.StatusZeile.Items("StatusMCount").Text, "status bar")
                   Check.IsTrue(Not myfrmMain_Start.FileCloseMenu.Enabled AndAlso Not myfrmMain_Start.MitgliederMenu.Enabled, "menus off")
               End Sub)
    End Sub

    ''' <summary>Datei > Datenbank kopieren on a file: the copy is written and opened instead.</summary>
    Public Sub TestCopyFileOpensTheCopy()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   CallMain("SetMenueEnabled", True)
                   Dim copy = Path.Combine(TempDir(), "Kopie.accdb")
                   Menu(myfrmMain_Start.FileCopyMenu, copy)
                   Check.AreEqual(copy, GloDBLocalOrServer, "copy opened")
                   Check.AreEqual(1, CInt(GloADOConn.State), "connection open")
                   Check.AreEqual("Mustermann", Lookup("SELECT MNr, Nachname FROM Mitglieder", 1), "members copied")
                   Check.IsTrue(File.Exists(db), "original kept")
               End Sub)
    End Sub

    ''' <summary>Datei > Datenbank kopieren on the server: the clone is a new database with the
    ''' members and is opened instead.</summary>
    Public Sub TestCopyServerClonesDatabase()
        InMain(Sub()
                   Dim d = NewServerDatabase()
                   CallMain("SetMenueEnabled", True)
                   Dim clone = ServerDescriptor(Split(d, "/")(2) & "_k")
                   Try
                       Menu(myfrmMain_Start.FileCopyMenu, clone)
                       Check.AreEqual(clone, GloDBLocalOrServer, "clone opened")
                       Check.AreEqual("Mustermann", Lookup("SELECT MNr, Nachname FROM Mitglieder", 1), "members cloned")
                   Finally
                       Drop(d, clone)
                   End Try
               End Sub)
    End Sub

    ''' <summary>Datei > Datenbank kopieren across the kinds: a file copied onto the server, that
    ''' server database copied back into a new file; each copy is opened with the members.</summary>
    Public Sub TestCopyFileToServerAndBack()
        InMain(Sub()
                   NewFileDatabase()
                   CallMain("SetMenueEnabled", True)
                   Dim d = ServerDescriptor("cyvivan_test_" & Guid.NewGuid().ToString("N").Substring(0, 8))
                   Try
                       Check.AreEqual("Datenbank kopieren", Captions(Menu(myfrmMain_Start.FileCopyMenu, d)), "only the question")
                       Check.IsTrue(GloDBLocalOrServer = d AndAlso GloServerSelected, "server copy opened")
                       Check.AreEqual("Mustermann", Lookup("SELECT MNr, Nachname FROM Mitglieder", 1), "members on the server")
                       OpenBehindCheck()
                       CallMain("SetMenueEnabled", True)
                       Dim back = Path.Combine(TempDir(), "Zurück.accdb")
                       Check.AreEqual("Datenbank kopieren", Captions(Menu(myfrmMain_Start.FileCopyMenu, back)), "only the question")
                       Check.IsTrue(GloDBLocalOrServer = back AndAlso Not GloServerSelected, "file copy opened")
                       Check.AreEqual("Mustermann", Lookup("SELECT MNr, Nachname FROM Mitglieder", 1), "members in the file")
                   Finally
                       Drop(d)
                   End Try
               End Sub)
    End Sub

    ''' <summary>Datei > Datenbank neu anlegen with a database open: its copy is opened without the
    ''' members and bookings, the original keeps them.</summary>
    Public Sub TestNewFromOpenDatabaseIsEmptyCopy()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   CallMain("SetMenueEnabled", True)
                   Dim neu = Path.Combine(TempDir(), "Neu.accdb")
                   Check.AreEqual("Datenbank kopieren", Captions(Menu(myfrmMain_Start.FileNewMenu, neu)), "only the question")
                   Check.AreEqual(neu, GloDBLocalOrServer, "new one opened")
                   Check.AreEqual(0, CInt(Scalar("SELECT COUNT(*) FROM Mitglieder")), "no members")
                   Check.AreEqual(1, CInt(Scalar("SELECT COUNT(*) FROM Abschnitt")), "one section left")
                   Dim other As New ADODB.Connection
                   DBOpenMyADODBConn(other, db)
                   Check.AreEqual(1, CInt(Scalar("SELECT COUNT(*) FROM Mitglieder", other)), "original kept")
                   other.Close()
               End Sub)
    End Sub

    ''' <summary>A backup copy (name with "#date") is opened after its own question; on closing it
    ''' becomes the current database when wished, the current one is kept as a new backup.</summary>
    Public Sub TestBackupCopyOpenedAndPromotedOnClose()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   CallMain("SetMenueEnabled", True)
                   Dim backup = Path.Combine(Path.GetDirectoryName(db), "Verein#2026-0101-1200.accdb")
                   File.Copy(db, backup)
                   Dim conn As New ADODB.Connection
                   DBOpenMyADODBConn(conn, backup)
                   Dim rs As New ADODB.Recordset
                   DBOpenADODBRecordSet(False, conn, rs, "SELECT * FROM Mitglieder", False)
                   rs.Fields("Nachname").Value = "Sicherung"
                   rs.Update()
                   rs.Close()
                   conn.Close()
                   Dim written = File.GetLastWriteTime(db)
                   Try
                       Check.AreEqual("Datenbank öffnen;Datenbank schließen", Captions(Menu(myfrmMain_Start.FileOpenMenu, backup)), "questions")
                       Check.AreEqual(backup, GloDBLocalOrServer, "backup opened")
                       CallMain("SetMenueEnabled", True)
                       Check.AreEqual("Datensicherung;Datensicherung", Captions(Menu(myfrmMain_Start.FileCloseMenu)), "question and report")
                   Finally
                       ' Leaving the program would ask the question once more.
                       If GloDBLocalOrServer <> "" Then Dialogs(Sub() myfrmMain_Start.CloseDBase(), accept:=False)
                   End Try
                   Dim kept = Path.Combine(Path.GetDirectoryName(db), "Verein#" & Format(written, "yyyy-MMdd-HHmm") & ".accdb")
                   Check.IsTrue(Not File.Exists(backup) AndAlso File.Exists(kept), String.Join(", ", Directory.GetFiles(Path.GetDirectoryName(db))))
                   DBOpenMyADODBConn(conn, db)
                   Check.AreEqual("Sicherung", Lookup("SELECT MNr, Nachname FROM Mitglieder", 1, conn), "backup is current")
                   conn.Close()
               End Sub)
    End Sub

    ''' <summary>A backup copy whose current database file is gone becomes the current database on
    ''' closing when wished.</summary>
    Public Sub TestBackupCopyPromotedWhenCurrentFileIsMissing()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   myfrmMain_Start.CloseDBase()
                   Dim backup = Path.Combine(Path.GetDirectoryName(db), "Verein#2026-0101-1200.accdb")
                   File.Move(db, backup)
                   Try
                       Menu(myfrmMain_Start.FileOpenMenu, backup)
                       Check.AreEqual(backup, GloDBLocalOrServer, "backup opened")
                       CallMain("SetMenueEnabled", True)
                       Check.AreEqual("Datensicherung;Datensicherung", Captions(Menu(myfrmMain_Start.FileCloseMenu)), "question and report")
                   Finally
                       If GloDBLocalOrServer <> "" Then Dialogs(Sub() myfrmMain_Start.CloseDBase(), accept:=False)
                   End Try
                   Check.IsTrue(File.Exists(db) AndAlso Not File.Exists(backup), String.Join(", ", Directory.GetFiles(Path.GetDirectoryName(db))))
               End Sub)
    End Sub

    ''' <summary>Datensicherung lists only the backups of the open database, not those of another
    ''' database whose name starts with the same name.</summary>
    Public Sub TestBackupListsOnlyOwnCopies()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   Dim dir = Path.GetDirectoryName(db)
                   File.Copy(db, Path.Combine(dir, "Verein#2026-0101-1200.accdb"))
                   File.Copy(db, Path.Combine(dir, "Verein2#2026-0102-1300.accdb"))
                   GloSicherKopien = 5
                   Try
                       Dim shown = Answering(Sub() CallMain("Datensicherung", #1/1/2026 12:05:00 PM#))
                       Check.IsTrue(shown.Count = 1 AndAlso shown(0).Contains("01.01.2026 12:00") AndAlso Not shown(0).Contains("02.01.2026"), String.Join(vbLf, shown))
                   Finally
                       GloSicherKopien = 0
                   End Try
                   Check.IsTrue(File.Exists(Path.Combine(dir, "Verein2#2026-0102-1300.accdb")), "other database's backup kept")
               End Sub)
    End Sub

    ''' <summary>Copying a file database into the other file format (.accdb to .mdb) is refused: no
    ''' file, the loaded database stays open.</summary>
    Public Sub TestCopyToOtherFormatRefused()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   CallMain("SetMenueEnabled", True)
                   Dim target = Path.Combine(TempDir(), "Kopie.mdb")
                   Menu(myfrmMain_Start.FileCopyMenu, target)
                   Check.IsTrue(Not File.Exists(target) AndAlso GloDBLocalOrServer = db AndAlso GloADOConn.State = 1, "refused")
               End Sub)
    End Sub

    ''' <summary>Drops the server databases of the descriptors, through information_schema.</summary>
    Private Shared Sub Drop(ParamArray descriptors() As String)
        Dim admin As New ADODB.Connection
        DBOpenMyADODBConn(admin, ServerDescriptor("information_schema"))
        For Each d In descriptors
            admin.Execute("DROP DATABASE IF EXISTS `" & Split(d, "/")(2) & "`")
        Next
        admin.Close()
    End Sub

    ''' <summary>Datei > Datenbank löschen: answered No nothing happens; Yes deletes the file, or
    ''' drops the server database.</summary>
    Public Sub TestDeleteFileAndServerDatabase()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   CallMain("SetMenueEnabled", True)
                   Menu(myfrmMain_Start.FileDeleteMenu, accept:=False)
                   Check.IsTrue(File.Exists(db) AndAlso GloDBLocalOrServer = db, "kept on No")
                   Menu(myfrmMain_Start.FileDeleteMenu)
                   Check.IsTrue(Not File.Exists(db) AndAlso GloDBLocalOrServer = "", "file deleted")
                   Dim d = NewServerDatabase()
                   CallMain("SetMenueEnabled", True)
                   Menu(myfrmMain_Start.FileDeleteMenu)
                   Check.AreEqual("", GloDBLocalOrServer, "closed")
                   Dim other As New ADODB.Connection
                   DBOpenMyADODBConn(other, ServerDescriptor("information_schema"))
                   Check.AreEqual(Nothing, Lookup("SELECT SCHEMA_NAME, SCHEMA_NAME FROM SCHEMATA", Split(d, "/")(2), other), "dropped")
                   other.Close()
               End Sub)
    End Sub

    ''' <summary>Datei > Daten importieren, text file of members: the file with the given lines is
    ''' chosen, split at its separator, its header names link the fields, and Start adds the
    ''' members with no message (or with message boxes of the given captions). Returns the import
    ''' window.</summary>
    Private Shared Function ImportText(lines As String, Optional captionsShown As String = Nothing) As frmDatei_TextImport
        Dim csv = Path.Combine(TempDir(), "Mitglieder.csv")
        File.WriteAllText(csv, lines, New Text.UTF8Encoding(False))
        myfrmMain_Start.ImportMenu.PerformClick()
        Dim f = Application.OpenForms.OfType(Of frmDatei_DatenImport)().Single()
        f.radText.Checked = True
        f.radDB.Checked = True
        Dialogs(Sub() f.btnOK.Button1.PerformClick(), csv, fileDialog:=f.OpenFileDialog1)
        Dim t = Application.OpenForms.OfType(Of frmDatei_TextImport)().Single()
        Check.AreEqual(CStr(Asc(";")), t.laFldSep.Text, "separator found")
        t.radUTF8.Checked = True
        CallForm(t, "radCodierung_Click", t.radUTF8, EventArgs.Empty)
        For i = 1 To 3
            t.tabSteps.SelectedIndex = i
            CallForm(t, "tabSteps_Click", t.tabSteps, EventArgs.Empty)
        Next
        t.chFirstRecord.Checked = True
        Dim shown = Dialogs(Sub() t.btnStart.PerformClick())
        If captionsShown Is Nothing Then Check.AreEqual("", String.Join(vbLf, shown), "messages") Else Check.AreEqual(captionsShown, Captions(shown), String.Join(vbLf, shown))
        Return t
    End Function

    ''' <summary>Datei > Daten importieren, text file of members into a database file: names,
    ''' addresses and birthdays are imported.</summary>
    Public Sub TestTextImportAddsMembers()
        InMain(Sub()
                   NewFileDatabase()
                   CallMain("SetMenueEnabled", True)
                   Dim t = ImportText("Nachname;Vorname;Straße;Postleitzahl;Ort;Geburtstag;Hobby" & vbCrLf &
                                      "Müller;Anna;Hauptstr. 1;12345;Berlin;01.02.1970;Schach" & vbCrLf &
                                      "Schulz;Bernd;Ringweg 7;54321;Köln;;Lesen" & vbCrLf)
                   Dim rs As New ADODB.Recordset
                   DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT * FROM Mitglieder ORDER BY MNr")
                   Dim rows As New List(Of String)
                   Do While Not rs.EOF
                       If rs("MNr").Value > 1 Then rows.Add(rs("MNr").Value & "|" & rs("Nachname").Value & "|" & rs("Vorname").Value & "|" & rs("Straße").Value & "|" & rs("Postleitzahl").Value & "|" & rs("Ort").Value & "|" & rs("Geburtstag").Value)
                       rs.MoveNext()
                   Loop
                   rs.Close()
                   Check.AreEqual("2|Müller|Anna|Hauptstr. 1|12345|Berlin|" & CDate("01.02.1970") & ";3|Schulz|Bernd|Ringweg 7|54321|Köln|", String.Join(";", rows), "members imported")
                   t.Close()
               End Sub)
    End Sub

    ''' <summary>Datei > Daten importieren, a birthday that is no date: the import says so, leaves
    ''' that field empty and goes on with the other fields and members.</summary>
    Public Sub TestTextImportReportsUnreadableDateAndGoesOn()
        InMain(Sub()
                   NewFileDatabase()
                   CallMain("SetMenueEnabled", True)
                   Dim t = ImportText("Nachname;Vorname;Ort;Geburtstag;Hobby" & vbCrLf &
                                      "Müller;Anna;Berlin;01.02.1970;Schach" & vbCrLf &
                                      "Schulz;Bernd;Köln;unbekannt;Lesen" & vbCrLf &
                                      "Meier;Carl;Bonn;03.04.1980;Golf" & vbCrLf, "Fehler beim Datenimport")
                   Check.AreEqual("Müller|Berlin|" & CDate("01.02.1970") & ";Schulz|Köln|;Meier|Bonn|" & CDate("03.04.1980"),
                                  Rows("SELECT Nachname, Ort, Geburtstag FROM Mitglieder WHERE MNr > 1 ORDER BY MNr"), "members imported")
                   Check.IsTrue(t.tabSteps.SelectedIndex = 3, "step 4")
                   t.tabSteps.SelectedIndex = 2
                   CallForm(t, "tabSteps_Click", t.tabSteps, EventArgs.Empty)
                   Check.IsTrue(t.tabSteps.SelectedIndex = 2 AndAlso t.dgridLeft.Visible, "step 3 open again after the import")
                   t.Close()
               End Sub)
    End Sub

    ''' <summary>Datei > Daten exportieren, members: as text to a file (after the editor and the
    ''' question), and into a new database file with a table Mitglieder.</summary>
    Public Sub TestExportMembersToTextAndNewDatabase()
        InMain(Sub()
                   NewFileDatabase()
                   CallMain("SetMenueEnabled", True)
                   myfrmMain_Start.ExportMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmDatei_DatenExport)().Single()
                   f.radDB.Checked = True
                   f.radNew.Checked = True
                   f.radDFormTXT.Checked = True
                   Dim txt = Path.Combine(TempDir(), "Mitglieder.txt")
                   Dim shown = Dialogs(Sub() f.btnOK.Button1.PerformClick(), txt, fileDialog:=f.SaveFileDialog1)
                   Check.AreEqual("Serienbriefdatei|Daten speichern?", String.Join(vbLf, shown), "question")
                   Dim lines = File.ReadAllLines(txt, GloEncoding)
                   Check.IsTrue(lines.Length = 2 AndAlso lines(0).StartsWith("MNr" & GloCSVChar & KEYFIELDNAMES(KF_EIN)) AndAlso lines(1).StartsWith("1" & GloCSVChar) AndAlso lines(1).Contains(GloCSVChar & "Mustermann" & GloCSVChar), String.Join(vbLf, lines))

                   f.radDFormMDB.Checked = True
                   Dim mdb = Path.Combine(TempDir(), "Export.accdb")
                   shown = Dialogs(Sub() f.btnOK.Button1.PerformClick(), mdb, fileDialog:=f.SaveFileDialog1)
                   Check.AreEqual("", String.Join(vbLf, shown), "messages")
                   Dim other As New ADODB.Connection
                   DBOpenMyADODBConn(other, mdb)
                   Check.AreEqual("Mustermann", Lookup("SELECT MNr, Nachname FROM Mitglieder", 1, other), "member in the new file")
                   Check.AreEqual(CInt(Scalar("SELECT COUNT(*) FROM Mitglieder")), CInt(Scalar("SELECT COUNT(*) FROM Mitglieder", other)), "all members")
                   other.Close()
                   f.Close()
               End Sub)
    End Sub

    Private Shared Sub RightClick(c As Control)
        Raise(c, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 2, 2, 0))
    End Sub

    ''' <summary>Datei > Standarddrucker festlegen: the CUPS printer PDF is listed and chosen as the
    ''' default; a printer that does not exist is refused with the message.</summary>
    Public Sub TestSetPrinterChoosesDefault()
        InMain(Sub()
                   Dim f As frmDatei_Printer = Nothing
                   Dim shown = Dialogs(Sub()
                                           myfrmMain_Start.DruckerMenu.PerformClick()
                                           f = Application.OpenForms.OfType(Of frmDatei_Printer)().Single()
                                           f.comboPrinter.SelectedIndex = -1
                                           f.comboPrinter.SelectedItem = "PDF"
                                       End Sub)
                   Check.AreEqual("", String.Join(vbLf, shown), "messages")
                   Check.IsTrue(File.ReadAllText(Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".cups", "lpoptions")).Contains("Default PDF"), "default printer")
                   shown = Dialogs(Sub() f.WindowsStandardDrucker("Gibtsnicht"))
                   Check.AreEqual("Standarddrucker|Zuordnung fehlgeschlagen", String.Join(vbLf, shown), "unknown printer")
                   f.MyOK.Button1.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Datei > Drucken (eigene Liste): a new list of members (frmDruck_Neu), a field's font
    ''' changed (frmDruck_FieldProps), the list stored, printed to a text file, shown in the preview
    ''' and printed on the default printer.</summary>
    Public Sub TestDruckListeDesignStorePrint()
        InMain(Sub()
                   NewFileDatabase()
                   CallMain("SetMenueEnabled", True)
                   myfrmMain_Start.DruckLMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmDruck)().Single()
                   ' The shown choices and OK/Cancel lie inside the height that Load gives the window.
                   Dim inView = False
                   Dialogs(Sub() f.btnNeu.PerformClick(), handler:=Sub(d)
                                                                       With CType(d, frmDruck_Neu)
                                                                           inView = .Panel1.Bottom <= .ClientSize.Height AndAlso .Controls.OfType(Of Panel)().All(Function(p) p Is .Panel1 OrElse Not p.Visible OrElse p.Bottom <= .Panel1.Top)
                                                                           .myOK.Button1.PerformClick()
                                                                       End With
                                                                   End Sub)
                   Check.IsTrue(inView, "choices and buttons in view")
                   Check.IsTrue(f.picListe.ObjektExist(), "list designed")
                   ' The first field in larger bold type (right mouse button: frmDruck_FieldProps).
                   Dim feld = AllControls(f.picListe).OfType(Of Label)().First(Function(l) l.Name = "La 1")
                   Dialogs(Sub() RightClick(feld), handler:=Sub(d)
                                                               With CType(d, frmDruck_FieldProps)
                                                                   .texFeld.Font = New Font(.texFeld.Font.FontFamily, 14, FontStyle.Bold)
                                                                   .mybOK.Button1.PerformClick()
                                                               End With
                                                           End Sub)
                   Check.IsTrue(CStr(feld.Tag).Contains(";FSize=14;FBold=True;"), CStr(feld.Tag))
                   ' A line placed on the sheet with the line tool, its pen 3 wide (frmDruck_LineProps);
                   ' the sheet's frame as an ellipse (frmDruck_GrafProps).
                   f.picBlatt.ObjType = "LinH"
                   Raise(f.picBlatt.picCont, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 300, 0))
                   f.picBlatt.ObjType = ""
                   Dim linie = AllControls(f.picBlatt).OfType(Of PictureBox)().First(Function(b) ("" & b.Tag).StartsWith("LinH"))
                   Dialogs(Sub() RightClick(linie), handler:=Sub(d)
                                                                With CType(d, frmDruck_LineProps)
                                                                    .updownPen.Value = 3
                                                                    .mybOK.Button1.PerformClick()
                                                                End With
                                                            End Sub)
                   Check.IsTrue(CStr(linie.Tag).Contains(";PWidt=3;"), CStr(linie.Tag))
                   Dim rahmen = AllControls(f.picBlatt).OfType(Of PictureBox)().First(Function(b) ("" & b.Tag).StartsWith("RaRe"))
                   Dialogs(Sub() RightClick(rahmen), handler:=Sub(d)
                                                                 With CType(d, frmDruck_GrafProps)
                                                                     .radEllipse.Checked = True
                                                                     .mybOK.Button1.PerformClick()
                                                                 End With
                                                             End Sub)
                   Check.IsTrue(CStr(rahmen.Tag).StartsWith("RaRu;"), CStr(rahmen.Tag))
                   f.texStoredListen.Text = "Testliste"
                   Dim shown = Dialogs(Sub() f.btnListSpeichern.PerformClick())
                   Check.AreEqual("Listenbeschreibung speichern|Gespeichert unter: Testliste", String.Join(vbLf, shown), "stored")
                   Dim stored = CStr(Lookup("SELECT Name, Liste FROM Listen", "Testliste"))
                   Check.IsTrue(stored.StartsWith("[Daten]") AndAlso stored.Contains(";FSize=14;FBold=True;") AndAlso stored.Contains("LinH;") AndAlso stored.Contains("RaRu;"), stored)
                   Check.IsTrue(f.lisStoredListen.Items.Contains("Testliste"), "listed")

                   Dim txt = Path.Combine(TempDir(), "Liste.txt")
                   shown = Dialogs(Sub() f.btnTextFile.PerformClick(), txt, fileDialog:=f.SaveFileDialog1)
                   Check.AreEqual(txt & "|Fertig!", String.Join(vbLf, shown), "written")
                   Check.IsTrue(File.ReadAllText(txt, GloEncoding).Contains("Mustermann"), File.ReadAllText(txt, GloEncoding))

                   Dim pages = 0
                   AddHandler f.PrintDocument1.PrintPage, Sub(s, e) pages += 1
                   Dim ticks = 0
                   ' The preview draws its pages once it is shown; it is closed when they are there.
                   Dialogs(Sub() f.btnPreview.PerformClick(), handler:=Sub(d)
                                                                          ticks += 1
                                                                          If pages > 0 OrElse ticks > 100 Then d.Close()
                                                                      End Sub)
                   Check.AreEqual(1, pages, "preview page")
                   ' The print dialog is confirmed; the status window while printing is left alone.
                   Dialogs(Sub() f.btnPrint.PerformClick(), handler:=Sub(d) If d.AcceptButton IsNot Nothing Then d.AcceptButton.PerformClick())
                   Check.AreEqual(2, pages, "printed page")
                   f.MyCL.Button1.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Datei > Programm beenden: the main window closes, the open database with it.</summary>
    Public Sub TestProgrammendeClosesWindowAndDatabase()
        InMain(Sub()
                   NewFileDatabase()
                   myfrmMain_Start.ProgEndMenu.PerformClick()
                   Check.IsTrue(Not myfrmMain_Start.Visible, "window closed")
                   Check.AreEqual("", GloDBLocalOrServer, "database closed")
               End Sub)
    End Sub

    ''' <summary>Datei > Daten importieren, Kassenbuch from another database file: the bookings
    ''' keep their section, position and account by name, and their VAT rate and statement number;
    ''' the sample booking without these two is imported too. The table chosen in the list is read;
    ''' a member text of four words is looked up and reported as not found.</summary>
    Public Sub TestImportKassenbuchFromDatabaseFile()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   CallMain("SetMenueEnabled", True)
                   Dim source = Path.Combine(TempDir(), "Alt.accdb")
                   File.Copy(db, source)
                   Dim conn As New ADODB.Connection
                   DBOpenMyADODBConn(conn, source)
                   conn.Execute("UPDATE Abschnitt SET NameI = 'Alt'")
                   conn.Execute("SELECT * INTO KassenbuchAlt FROM Kassenbuch")
                   conn.Execute("INSERT INTO KassenbuchAlt (Abschnitt, Folge, Datum, [Position], Verwendungszweck, Steuersatz, Betrag, Konto, Auszugsnummer) VALUES (1, 2, #03/01/2026#, 3, 'Spende Müller', 19, 25, 2, 7)")
                   conn.Close()
                   myfrmMain_Start.ImportMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmDatei_DatenImport)().Single()
                   f.radAccess.Checked = True
                   f.radKB.Checked = True
                   Dialogs(Sub() f.btnOK.Button1.PerformClick(), source, fileDialog:=f.OpenFileDialog1)
                   f.listAuswahl.SelectedItem = "KassenbuchAlt"
                   CallForm(f, "listAuswahl_Click", f.listAuswahl, EventArgs.Empty)
                   Dim shown = Dialogs(Sub() f.btnOK.Button1.PerformClick())
                   Check.AreEqual("Datenimport|FERTIG!", String.Join(vbLf, shown), "messages")
                   Check.AreEqual("Alt|Anfangskassenstand|Girokonto|0|0|Übertrag vom Vorjahr;Alt|Spenden|Sparkasse|19|7|Spende Müller",
                                  Rows("SELECT Abschnitt.NameI, [Position].NameI, Konto.NameI, Kassenbuch.Steuersatz, Kassenbuch.Auszugsnummer, Kassenbuch.Verwendungszweck FROM ((Kassenbuch INNER JOIN Abschnitt ON Kassenbuch.Abschnitt = Abschnitt.ID) INNER JOIN [Position] ON Kassenbuch.[Position] = [Position].ID) INNER JOIN Konto ON Kassenbuch.Konto = Konto.ID WHERE Abschnitt.NameI = 'Alt' ORDER BY Kassenbuch.Folge"), "imported")
                   Dim records(1) As KBRecord
                   records(1) = New KBRecord With {.Abschnitt = "Alt", .Datum = Today, .Position = "Spenden", .Konto = "Sparkasse", .Betrag = 5D, .Mitglied = "von Muster Max Otto"}
                   shown = Dialogs(Sub() f.ReadKBRecords(records))
                   Check.IsTrue(shown.Count = 2 AndAlso shown(0).EndsWith("Nicht gefunden.") AndAlso shown(1) = "Datenimport|FERTIG!", String.Join(vbLf, shown))
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>Datei > E-Mails versenden preselects the template last used under Stammdaten >
    ''' E-Mail-Vorlagen.</summary>
    Public Sub TestEMailsVersendenPreselectsStoredTemplate()
        InMain(Sub()
                   NewFileDatabase()
                   CallMain("SetMenueEnabled", True)
                   myfrmMain_Start.MailVorlagenMenu.PerformClick()
                   Dim v = Application.OpenForms.OfType(Of frmST_EMail)().Single()
                   v.texStoredEMail.Text = "Einladung"
                   v.texBetreff.Text = "Jahresfest"
                   Dialogs(Sub() v.btnEMailSave.PerformClick())
                   v.myOK.Button1.PerformClick()
                   myfrmMain_Start.MailSendenMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmDatei_EMail)().Single()
                   Check.AreEqual("Einladung", CStr(f.lisStoredEMails.SelectedItem), "preselected")
                   f.Close()
               End Sub)
    End Sub

    ''' <summary>Datei > Exceldatei von GAUDEAM importieren, for the club kind that the registration
    ''' line names (Start_Load sets GloDravidor and GloWingolf from it after its check): a new
    ''' database gets the member table the form needs, file A is read and "kopieren" adds its
    ''' members. A file B read after it empties no filled column; a wrong file as A is refused.</summary>
    Public Sub TestGaudeamCopyAddsMembers()
        Dim xlsx = Path.Combine(TempDir(), "Alles.xlsx")
        Dim fileB = Path.Combine(TempDir(), "Postadressen.xlsx")
        Using book As New ClosedXML.Excel.XLWorkbook()
            Dim sheets = {book.Worksheets.Add("Persönliche Daten"), book.Worksheets.Add("Bundesdaten"), book.Worksheets.Add("Adressen")}
            For Each cell In {"A1=ID", "B1=MNr", "C1=Nachname", "D1=Vorname", "E1=Verstorben?", "F1=Straße", "G1=Ort", "A2=101", "B2=5", "C2=Müller", "D2=Hans",
                              "A3=102", "B3=6", "C3=Schmidt", "D3=Maximilian-Alexander-Friedrich", "F3=Weg an der Kirche 3", "G3=Frankfurt an der Oder"}
                sheets(0).Cell(Split(cell, "=")(0)).SetValue(Split(cell, "=")(1))
            Next
            For Each cell In {"A1=ID", "F1=Status", "L1=Mitglied seit", "A2=101", "B2=Bonn", "F2=Philister"}
                sheets(1).Cell(Split(cell, "=")(0)).SetValue(Split(cell, "=")(1))
            Next
            sheets(2).Cell("A1").SetValue("ID")
            book.SaveAs(xlsx)
        End Using
        Using book As New ClosedXML.Excel.XLWorkbook()
            Dim sheet = book.Worksheets.Add("Postadressen")
            For Each cell In {"A1=ID", "B1=Leibbursch", "A2=101", "B2=Meier"}
                sheet.Cell(Split(cell, "=")(0)).SetValue(Split(cell, "=")(1))
            Next
            book.SaveAs(fileB)
        End Using
        Try
            InMain(Sub()
                       GloDravidor = True
                       GloWingolf = GloDravidor
                       NewFileDatabase()
                       CallMain("SetMenueEnabled", True)
                       CallMain("GaudeamImport")
                       Dim f = Application.OpenForms.OfType(Of frmDatei_Gaudeam)().Single()
                       Check.IsTrue(Not f.laNoWingolf.Visible, "member table fits")
                       f.CheckPhilisterverein.Checked = False
                       Check.AreEqual("Falsche Exceltabelle|Bitte die Exceldatei 'Alles' auswählen.", String.Join(vbLf, Dialogs(Sub() f.btnReadFileA.PerformClick(), fileB, fileDialog:=f.OpenFileDialogExcel)), "file B as A")
                       Dialogs(Sub() f.btnReadFileA.PerformClick(), xlsx, fileDialog:=f.OpenFileDialogExcel)
                       Dialogs(Sub() f.btnReadFileB.PerformClick(), fileB, fileDialog:=f.OpenFileDialogExcel)
                       Dialogs(Sub() f.btnCopy.PerformClick())
                       Check.AreEqual("5|Müller|Hans||;6|Schmidt|Maximilian-Alexander|Weg an der Kirche 3|Frankfurt ", Rows("SELECT MNr, Nachname, Vorname, Straße, Ort FROM Mitglieder ORDER BY MNr"), "members copied")
                       f.Close()
                   End Sub)
        Finally
            GloDravidor = False
            GloWingolf = False
        End Try
    End Sub

    ''' <summary>Datei > Daten importieren, text file of members into a server database: dates,
    ''' amounts and yes/no go into the server's columns as into a file's.</summary>
    Public Sub TestTextImportAddsMembersOnServer()
        InMain(Sub()
                   NewServerDatabase()
                   CallMain("SetMenueEnabled", True)
                   Dim t = ImportText("Nachname;Eintritt;Geburtstag;BeitragBTG;Merker" & vbCrLf &
                                      "Müller;01.03.2020;01.02.1970;12,50;WAHR" & vbCrLf &
                                      "Schulz;15.06.2021;;7;nein" & vbCrLf)
                   Dim rs As New ADODB.Recordset
                   DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT * FROM Mitglieder WHERE MNr > 1 ORDER BY MNr")
                   Dim rows As New List(Of String)
                   Do While Not rs.EOF
                       rows.Add(rs("Nachname").Value & "|" & CDate(rs("Eintritt").Value).ToShortDateString() & "|" & rs("Geburtstag").Value & "|" & Format(CDec(rs("BeitragBTG").Value), "0.00") & "|" & CBool(rs("Merker").Value))
                       rs.MoveNext()
                   Loop
                   rs.Close()
                   Check.AreEqual("Müller|01.03.2020|" & CDate("01.02.1970") & "|12,50|True;Schulz|15.06.2021||7,00|False", String.Join(";", rows), "members imported")
                   t.Close()
               End Sub)
    End Sub

    ''' <summary>A server database in the status bar without its password; Datei > Datenbank
    ''' kopieren on the server: every view of the source is in the clone, none is reported as
    ''' faulty.</summary>
    Public Sub TestCopyServerClonesViewsAndShowsNoPassword()
        InMain(Sub()
                   Dim d = NewServerDatabase()
                   Check.AreEqual(Left(d, InStrRev(d, "/") - 1), myfrmMain_Start.StatusZeile.Items("StatusDatenbank").Text, "status bar")
                   CallMain("SetMenueEnabled", True)
                   Dim clone = ServerDescriptor(Split(d, "/")(2) & "_k")
                   Dim views = "SELECT TABLE_NAME FROM information_schema.VIEWS WHERE TABLE_SCHEMA = '"
                   Try
                       Dim sourceViews = Rows(views & Split(d, "/")(2) & "' ORDER BY TABLE_NAME")
                       Dim shown = Menu(myfrmMain_Start.FileCopyMenu, clone)
                       Check.AreEqual("Datenbank kopieren", Captions(shown), String.Join(vbLf, shown))
                       Check.AreEqual(sourceViews, Rows(views & Split(clone, "/")(2) & "' ORDER BY TABLE_NAME"), "views cloned")
                   Finally
                       Drop(d, clone)
                   End Try
               End Sub)
    End Sub

    ''' <summary>Datei > Drucken (eigene Liste): text and a frame placed on the sheet with their
    ''' toolbar tools on the drawing area, the frame made "Bild aus Datei" without a file (frmDruck_GrafProps and the
    ''' sheet draw the placeholder), the text deleted with the Löschen tool; Seite einrichten with
    ''' OK and no change keeps the margins.</summary>
    Public Sub TestDruckToolsPlaceDeleteAndPageSetup()
        InMain(Sub()
                   NewFileDatabase()
                   CallMain("SetMenueEnabled", True)
                   myfrmMain_Start.DruckLMenu.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmDruck)().Single()
                   Dim tool = Sub(b As ToolBarButton)
                                  Raise(f.Tools, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
                                  GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.Tools, {New ToolBarButtonClickEventArgs(b)})
                              End Sub
                   tool(f.ToolBarButton2)
                   Raise(f.picBlatt.picCont, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 40, 40, 0))
                   tool(f.ToolBarButton4)
                   Raise(f.picBlatt.picCont, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 100, 200, 0))
                   Dim text = AllControls(f.picBlatt).OfType(Of Label)().FirstOrDefault(Function(l) ("" & l.Tag).StartsWith("Text"))
                   Dim rahmen = AllControls(f.picBlatt).OfType(Of PictureBox)().FirstOrDefault(Function(b) ("" & b.Tag).StartsWith("RaRe"))
                   Check.IsTrue(text IsNot Nothing AndAlso rahmen IsNot Nothing, "text and frame placed")
                   Check.AreEqual(f.picBlatt.ClientSize, f.picBlatt.picCont.Size, "the drawing area fills the sheet")
                   Dim drawn = False
                   Dim paint = New PaintEventArgs(Graphics.FromImage(New Bitmap(100, 100)), New Rectangle(0, 0, 100, 100))
                   Dialogs(Sub() RightClick(rahmen), handler:=Sub(d)
                                                                 With CType(d, frmDruck_GrafProps)
                                                                     .radBildDatei.Checked = True
                                                                     Try : Raise(.picGrafik, "OnPaint", paint) : drawn = True : Catch : End Try
                                                                     .mybOK.Button1.PerformClick()
                                                                 End With
                                                             End Sub)
                   Check.IsTrue(drawn, "placeholder drawn in the properties")
                   Check.IsTrue(CStr(rahmen.Tag).StartsWith("BiRe;"), CStr(rahmen.Tag))
                   Raise(rahmen, "OnPaint", paint)
                   tool(f.ToolBarButton8)
                   Dim shown = Dialogs(Sub() Raise(text, "OnClick"))
                   Check.AreEqual("Objekt löschen|Wirklich?", String.Join(vbLf, shown), "asked")
                   Check.IsTrue(Not text.Visible, "text deleted")

                   Dim before = f.PrintDocument1.DefaultPageSettings.Margins.ToString()
                   Dialogs(Sub() f.btnPageSetUp.PerformClick())
                   Check.AreEqual(before, f.PrintDocument1.DefaultPageSettings.Margins.ToString(), "margins")
                   f.MyCL.Button1.PerformClick()
               End Sub)
    End Sub

    ''' <summary>Datei > Datenbank neu anlegen as the first database of a session (no field numbers
    ''' known yet), a file and a server database: the new member mask offers the Anrede list
    ''' Herrn, Frau, Firma.</summary>
    Public Sub TestNewDatabaseMaskOffersAnrede()
        InMain(Sub()
                   For Each server In {False, True}
                       Array.Clear(GloKeyF, 0, GloKeyF.Length)
                       If server Then
                           myfrmMain_Start.CloseDBase()
                           NewServerDatabase()
                       Else
                           Menu(myfrmMain_Start.FileNewMenu, Path.Combine(TempDir(), "Neu.accdb"))
                           OpenBehindCheck()
                       End If
                       AsAfterOpen(externalTables:=False)
                       myfrmMain_Start.DBMaskeMenu.PerformClick()
                       Dim f = Application.OpenForms.OfType(Of frmMG_Maske)().Single()
                       Dim anrede = AllControls(f).OfType(Of ComboBox)().FirstOrDefault(Function(c) Val(c.Tag) = GloKeyF(KF_ANR))
                       Check.AreEqual("|Herrn|Frau|Firma", If(anrede Is Nothing, "", String.Join("|", anrede.Items.Cast(Of Object)())), "Anrede, server " & server)
                       Answering(Sub() f.btnCancel.Button1.PerformClick(), accept:=False)
                   Next
               End Sub)
    End Sub

    ''' <summary>Datei > Drucken (eigene Liste) prints on the printer after a preview, and a preview
    ''' after printing shows the pages.</summary>
    Public Sub TestDruckListePrintAfterAndBeforePreview()
        InMain(Sub()
                   NewFileDatabase()
                   CallMain("SetMenueEnabled", True)
                   Check.AreEqual("1|1;1|1", PrintsInBothOrders(Function()
                                                                    myfrmMain_Start.DruckLMenu.PerformClick()
                                                                    Dim f = Application.OpenForms.OfType(Of frmDruck)().Single()
                                                                    Dialogs(Sub() f.btnNeu.PerformClick(), handler:=Sub(d) CType(d, frmDruck_Neu).myOK.Button1.PerformClick())
                                                                    Return f
                                                                End Function), "Vorschau, Drucken; Drucken, Vorschau")
               End Sub)
    End Sub
End Class
