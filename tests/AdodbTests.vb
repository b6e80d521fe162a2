''' <summary>
''' Datei > "Datenbank neu anlegen" / "Datenbank öffnen" and Allgemein > "reparieren/komprimieren"
''' on both mappings of the ADODB/ADOX/JRO stand-in: a local database file (SQLite for Jet) and a
''' database on the MariaDB server; and the error paths DBOpenMyADODBConn and DBaseOpen check.
''' </summary>
Public Class AdodbTests
    ''' <summary>A member as the program adds one: DBOpenADODBRecordSet, AddNew, the fields, Update.</summary>
    Private Shared Sub AddMember(mnr As Integer, name As String)
        ' The member gets today as entry date and Merker False, so the queries below that filter
        ' on Merker = True see only the rows a test sets itself.
        AddRow("Mitglieder", "MNr", mnr, KEYFIELDNAMES(KF_EIN), Today, KEYFIELDNAMES(KF_NAC), name, "Merker", False)
    End Sub

    ''' <summary>
    ''' Gives the surname of member mnr read through GloADOConn. It gives "" when no row matches, so
    ''' a missing member fails the check with a readable message and not with an exception.
    ''' </summary>
    Private Shared Function MemberName(mnr As Integer) As String
        Dim rs As New ADODB.Recordset
        DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT * FROM Mitglieder WHERE MNr = " & mnr)
        ' EOF right after opening means no row has this MNr.
        Dim n = If(rs.EOF, "", CStr(rs.Fields(KEYFIELDNAMES(KF_NAC)).Value))
        rs.Close()
        Return n
    End Function

    ''' <summary>
    ''' Each call binds a new catalog to whatever connection is global at that moment, so one test
    ''' can look at the tables and later count the views it has just made.
    ''' </summary>
    Private Shared Function Catalog() As ADOX.Catalog
        Dim cat As New ADOX.Catalog
        cat.ActiveConnection = GloADOConn
        Return cat
    End Function

    ''' <summary>All tables, the relations as real foreign keys, the seed member, and a new member
    ''' that is counted in the status bar and read back.</summary>
    Private Shared Sub CheckNewDatabase(server As Boolean)
        ' The same checks serve the file and the server mapping; the flag only has to agree with
        ' which one was opened.
        Check.AreEqual(server, GloServerSelected, "server selected")
        ' State is an Integer, so the enum is cast before the comparison.
        Check.AreEqual(CInt(ADODB.ObjectStateEnum.adStateOpen), GloADOConn.State, "connection open")
        Dim cat = Catalog()
        ' Each of the six names has to be there with Type "TABLE", that is as a plain table.
        For Each t In {"Mitglieder", "Optionen", "Abschnitt", "Kassenbuch", "Zählerstände", "GruppeCombotexte"}
            Check.AreEqual("TABLE", cat.Tables(t).Type, t)
        Next
        ' Only foreign keys count, and their related table names are lower-cased, so the check
        ' does not depend on how a mapping spells them.
        Dim kbKeys = cat.Tables("Kassenbuch").Keys.Cast(Of ADOX.Key)().Where(Function(k) k.Type = ADOX.KeyTypeEnum.adKeyForeign).Select(Function(k) k.RelatedTable.ToLower()).ToList()
        ' The message lists every related table found, so a failure shows which relation is
        ' missing.
        Check.IsTrue(kbKeys.Contains("abschnitt") AndAlso kbKeys.Contains("konto") AndAlso kbKeys.Contains("position"), "relations of Kassenbuch: " & String.Join(",", kbKeys))
        ' "1" is the seed member that the new database starts with.
        Check.AreEqual("1", myfrmMain_Start.StatusZeile.Items("StatusMCount").Text, "members after DBaseNew")
        Check.AreEqual("Mustermann", MemberName(1), "seed member")

        AddMember(2, "Zöllner")
        ' The count is refreshed explicitly before it is read again; the check expects it to go
        ' from 1 to 2.
        myfrmMain_Start.SetStatusbar(True)
        Check.AreEqual("2", myfrmMain_Start.StatusZeile.Items("StatusMCount").Text, "members after AddNew")
        Check.AreEqual("Zöllner", MemberName(2), "member read back")

        ' The relation holds: a cash-book entry for a section that does not exist is refused.
        Dim failed = False
        Try
            ' Any exception counts as refused. The error text is not checked, so the file's error
            ' and the server's error both pass.
            GloADOConn.Execute("INSERT INTO Kassenbuch (Abschnitt) VALUES (4711)")
        Catch ex As Exception
            failed = True
        End Try
        Check.IsTrue(failed, "foreign key enforced")
    End Sub

    Public Sub TestNewFileDatabaseOpensWithTablesRelationsAndMembers()
        InMain(Sub()
                   ' NewFileDatabase gives the path, and opening it leaves that same path in
                   ' GloDBLocalOrServer.
                   Dim db = NewFileDatabase()
                   Check.AreEqual(db, GloDBLocalOrServer, "opened")
                   CheckNewDatabase(False)
                   ' The member is in the file itself: read through a second connection.
                   Dim other As New ADODB.Connection
                   ' A second, separate connection to the same path sees the row only if the first
                   ' connection has written it to the file.
                   DBOpenMyADODBConn(other, db)
                   Dim rs = other.Execute("SELECT Nachname FROM Mitglieder WHERE MNr = 2")
                   Check.AreEqual("Zöllner", rs(0).Value, "in the file")
                   rs.Close()
                   other.Close()
                   ' The database is closed at the end, so nothing from this test stays open.
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    Public Sub TestNewServerDatabaseOpensWithTablesRelationsAndMembers()
        InMain(Sub()
                   Dim d = NewServerDatabase()
                   Check.AreEqual(d, GloDBLocalOrServer, "opened")
                   CheckNewDatabase(True)
                   ' Row 0 of the array holds the names and row 1 the SQL texts. Columns with an
                   ' empty name are not counted.
                   Dim q = ViewsAndQueries("")
                   Dim n = Enumerable.Range(0, q.GetLength(1)).Count(Function(i) q(0, i) <> "")
                   Check.IsTrue(n > 0, "sample views made")
                   ' Each named view must also exist in the server's catalog, with no more and no
                   ' fewer.
                   Check.AreEqual(n, Catalog().Views.Count, "views in the catalog")
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>The Access forms the program's SQL uses run on the file: #dates#, True, [names],
    ''' &amp;, LIKE with a class, TOP, the VB functions, an Access query used as a table.</summary>
    Public Sub TestAccessSqlRunsOnFile()
        InMain(Sub()
                   NewFileDatabase()
                   AddMember(2, "Ärger")
                   AddMember(3, "Meier")
                   ' Access dates are month first: #03/07/2021# is 7 March, which is why
                   ' Month(Eintritt) gives 3 below.
                   GloADOConn.Execute("UPDATE Mitglieder SET [Merker] = True, [" & KEYFIELDNAMES(KF_EIN) & "] = #03/07/2021# WHERE MNr = 3")
                   Dim rs As New ADODB.Recordset
                   ' Traced: only member 3 has Merker True. Its entry on 7 March 2021 lies before
                   ' the date limit, and "Meier" starts with M, inside [A-M]. TOP 1 after ORDER BY
                   ' MNr DESC gives Meier, with "Meier, 3" as Text and 2021 as J.
                   DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT TOP 1 MNr, Nachname & ', ' & Month(Eintritt) AS Text, Year(Eintritt) AS J FROM Mitglieder " &
                                        "WHERE Merker = True AND Eintritt < #12/31/2021 10:00:00# AND Nachname LIKE '[A-M]%' ORDER BY MNr DESC")
                   Check.AreEqual(1, rs.RecordCount, "rows")
                   Check.AreEqual("Meier, 3", rs("Text").Value, "text")
                   ' CLng evens out whichever integer type the year comes back as.
                   Check.AreEqual(2021L, CLng(rs("J").Value), "year")
                   rs.Close()
                   ' Jet compares text without case; ä sorts with a.
                   DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT Nachname FROM Mitglieder WHERE Nachname = 'ärger' OR MNr = 1 ORDER BY Nachname")
                   Check.AreEqual("Ärger", rs(0).Value, "first")
                   rs.Close()
                   ' QuerySave stores the SQL under the name Merker, and the text has to come back
                   ' unchanged.
                   QuerySave("Merker", "SELECT * FROM Mitglieder WHERE Merker = True")
                   Check.AreEqual("SELECT * FROM Mitglieder WHERE Merker = True", ViewsAndQueries("")(1, 1), "query text kept")
                   ' The saved query is used in FROM like a table. Its count of 1 is member 3, the
                   ' only one set to Merker True above.
                   DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT count(*) FROM Merker")
                   Check.AreEqual(1L, CLng(rs(0).Value), "query as table")
                   rs.Close()
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>Externe Tabellen verwalten: a table of another file copied (SELECT INTO ... IN)
    ''' and linked (ADOX "Jet OLEDB:Create Link"); the link reads the other file as it is now.</summary>
    Public Sub TestExternalTableCopiedAndLinked()
        InMain(Sub()
                   NewFileDatabase()
                   Dim other = Path.Combine(TempDir(), "Andere.accdb")
                   Dim cat As New ADOX.Catalog
                   ' Catalog.Create makes a second, empty database file. Its open connection is
                   ' then used to build and fill the source table.
                   cat.Create(DBGetConnectionString(other))
                   Dim conn = CType(cat.ActiveConnection, ADODB.Connection)
                   conn.Execute("CREATE TABLE Adressen (ID INTEGER PRIMARY KEY, Ort VARCHAR(30))")
                   conn.Execute("INSERT INTO Adressen VALUES (1, 'Köln')")
                   ' The menu is built from the open database's catalog, and its last entry opens
                   ' the form for external tables.
                   myfrmMain_Start.Menu_ExterneTabellen(Catalog())
                   myfrmMain_Start.ExterneTabellenMenu.DropDownItems.Cast(Of ToolStripItem)().Last().PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmEX_Tables)().Single()
                   ' Answering collects every message shown while the actions run; none is
                   ' expected.
                   Dim shown = Answering(Sub()
                                             f.laDBtoLink.Text = other
                                             ' The form's non-public list filler is called by
                                             ' reflection, so the tables of the path just typed
                                             ' are listed without a file dialog.
                                             f.GetType().GetMethod("ListTableNamesFill", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing)
                                             f.listAuswahl.SelectedItem = "Adressen"
                                             ' First pass: the link box is unchecked and no new
                                             ' name is given, so the table is copied; it appears
                                             ' as "#Adressen".
                                             f.checkLink.Checked = False
                                             f.btnCopyOrLink.PerformClick()
                                             ' Selecting Nothing first makes the next selection of
                                             ' "Adressen" a change again for the second pass,
                                             ' which links it under the name Verlinkt.
                                             f.listAuswahl.SelectedItem = Nothing
                                             f.listAuswahl.SelectedItem = "Adressen"
                                             f.texNewName.Text = "Verlinkt"
                                             f.checkLink.Checked = True
                                             f.btnCopyOrLink.PerformClick()
                                         End Sub)
                   Check.AreEqual(0, shown.Count, String.Join(vbLf, shown))
                   Check.AreEqual("#Adressen,#Verlinkt (LINK)", String.Join(",", f.listLinked.Items.Cast(Of String)()), "listed")
                   ' The source changes only after both imports: the copy must still hold Köln,
                   ' while the link reads Bonn from the other file.
                   conn.Execute("UPDATE Adressen SET Ort = 'Bonn'")
                   conn.Close()
                   Dim rs = GloADOConn.Execute("SELECT [#Adressen].Ort, [#Verlinkt].Ort FROM [#Adressen], [#Verlinkt]")
                   Check.AreEqual("Köln|Bonn", rs(0).Value & "|" & rs(1).Value, "copy keeps, link follows")
                   rs.Close()
                   f.Close()
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>Statistik 3: Jet's crosstab (TRANSFORM ... PIVOT) of members by decade of entry
    ''' (YEAR(..)\10)*10 and salutation; empty cells stay empty as in Access.</summary>
    Public Sub TestPivotCountsMembersByDecadeAndSalutation()
        InMain(Sub()
                   NewFileDatabase()
                   ' Traced with decades: 1995 and 1999 give 1990 and 2003 gives 2000. The seed
                   ' member, moved to 2021 below, gives 2020. So 1990 has 2 members (1 Frau, 1
                   ' Herr), and 2000 and 2020 have 1 each.
                   For Each m In {"2|05/01/1995|Herr", "3|01/01/1999|Frau", "4|01/01/2003|Herr"}
                       Dim p = m.Split("|"c)
                       ' The dates are Access dates, month first; only their year matters for the
                       ' decades.
                       GloADOConn.Execute("INSERT INTO Mitglieder (MNr, Eintritt, Nachname, Anrede) VALUES (" & p(0) & ", #" & p(1) & "#, 'N', '" & p(2) & "')")
                   Next
                   GloADOConn.Execute("UPDATE Mitglieder SET Eintritt = #01/01/2021# WHERE MNr = 1")
                   myfrmMain_Start.Statistik3()
                   Dim f = Application.OpenForms.OfType(Of frmStati_Pivot)().Single()
                   f.texDistance.Text = "10"
                   f.coxFieldRow.SelectedItem = "Eintritt"
                   f.coxFieldCol.SelectedItem = "Anrede"
                   ' Six toggles leave the box as it was before.
                   For i = 1 To 6
                       f.chRowHeight.Checked = Not f.chRowHeight.Checked
                   Next
                   Dim grid = f.dgridPivot
                   ' "Herr/Frau" is the seed member's salutation; in the 2020 row it is the only
                   ' column with a count.
                   Check.AreEqual("Datenfeldinhalt,Gesamt,Frau,Herr,Herr/Frau", String.Join(",", grid.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.HeaderText)), "columns")
                   ' DBNull cells become "", so an empty crosstab cell shows up as an empty field
                   ' between the bars.
                   Dim rows = grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(If(TypeOf c.Value Is DBNull, "", c.Value)))))
                   Check.AreEqual("1990|2|1|1|;2000|1||1|;2020|1|||1", String.Join(";", rows), "rows")
                   f.Close()
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    Public Sub TestCompactWritesCompactedCopyAndReopens()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   ' Members 2 to 400 are added and all but member 2 are deleted again. The file
                   ' keeps the space of the deleted rows, which compacting gives back.
                   For i = 2 To 400
                       GloADOConn.Execute("INSERT INTO Mitglieder (MNr, Eintritt, Nachname) VALUES (" & i & ", #01/01/2020#, 'Name')")
                   Next
                   GloADOConn.Execute("DELETE FROM Mitglieder WHERE MNr > 2")
                   ' The size before compacting is kept to compare with the _alt file and with the
                   ' new file.
                   Dim before = New FileInfo(db).Length
                   Dim shown = Answering(Sub() CallMain("AccessCompact"))
                   Check.IsTrue(shown.Any(Function(s) s.Contains("Die Datenbank ist komprimiert und nicht verschlüsselt.")), String.Join(vbLf, shown))
                   ' This is the expected name of the kept original: the database name with _alt
                   ' before the dot of the extension.
                   Dim old = db.Replace(".", "_alt.")
                   ' The original is kept byte for byte, so its length equals the size measured
                   ' before.
                   Check.IsTrue(File.Exists(old) AndAlso New FileInfo(old).Length = before, "old file kept as _alt")
                   Check.IsTrue(New FileInfo(db).Length < before, "compacted copy is smaller")
                   Check.AreEqual(db, GloDBLocalOrServer, "reopened")
                   OpenBehindCheck()
                   ' Members 1 and 2 are the only ones left after the DELETE.
                   Check.AreEqual("2", myfrmMain_Start.StatusZeile.Items("StatusMCount").Text, "members in the copy")
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>Reparieren/komprimieren of the open database in a folder whose name has a dot:
    ''' the original is kept as _alt beside it and the compacted copy is reopened.</summary>
    Public Sub TestCompactInFolderWithDotReopens()
        InMain(Sub()
                   ' The folder name has a dot of its own, so only the dot of the file name may
                   ' get _alt, and the kept file must lie in this folder.
                   Dim dir = Path.Combine(TempDir(), "Verein.2024")
                   Directory.CreateDirectory(dir)
                   Dim db = Path.Combine(dir, "Verein.accdb")
                   ' The new database is made at a path chosen here, and Answering takes every
                   ' dialog this raises.
                   Answering(Sub() CallMain("DBaseNewAccess", db))
                   OpenBehindCheck()
                   Dim shown = Answering(Sub() CallMain("AccessCompact"))
                   Check.IsTrue(shown.Any(Function(s) s.Contains("Die Datenbank ist komprimiert und nicht verschlüsselt.")), String.Join(vbLf, shown))
                   Check.IsTrue(File.Exists(Path.Combine(dir, "Verein_alt.accdb")), "old file kept as _alt")
                   Check.AreEqual(db, GloDBLocalOrServer, "reopened")
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>A file with a database password: DBOpenMyADODBConn asks for it; no answer leaves
    ''' the connection closed and the name empty; the right password opens the file.</summary>
    Public Sub TestWrongFilePasswordAsksAndStaysClosed()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   ' Sets the password "geheim" on a file that had none; the second argument is
                   ' the old, empty password.
                   GloADOConn.Execute("ALTER Database Password geheim ``")
                   ' The file is closed so that the next open has to supply the password.
                   myfrmMain_Start.CloseDBase()
                   Dim conn As New ADODB.Connection
                   Dim name = db
                   GloAccessPwd = "falsch"
                   ' The wrong password is stored, and accept:=False declines the password prompt.
                   ' The name is passed by reference and comes back cleared.
                   Dim shown = Answering(Sub() DBOpenMyADODBConn(conn, name), accept:=False)
                   Check.AreEqual(1, shown.Count, "asked once: " & String.Join(vbLf, shown))
                   Check.AreEqual("", name, "name cleared")
                   ' 0 is the closed state, 1 the open one.
                   Check.AreEqual(0, conn.State, "closed")
                   GloAccessPwd = "geheim"
                   DBOpenMyADODBConn(conn, db)
                   Check.AreEqual(1, conn.State, "opened with the password")
                   conn.Close()
                   ' The global password is reset so later tests open their files without one.
                   GloAccessPwd = ""
               End Sub)
    End Sub

    Public Sub TestWrongServerPasswordIsReported()
        InMain(Sub()
                   GloMySQLPwd = ""
                   ' A server descriptor with a wrong password, which the server denies.
                   GloDBLocalOrServer = ServerDescriptor("mysql", "falsch")
                   Dim shown = Answering(Sub() myfrmMain_Start.DBaseOpen())
                   ' Two messages in this order: the connection's error with the server's "Access
                   ' denied" text, then the failure to open the database.
                   Check.AreEqual(2, shown.Count, String.Join(vbLf, shown))
                   Check.IsTrue(shown(0).StartsWith("Fehler in der ADODB-Connection|") AndAlso shown(0).Contains("Access denied"), shown(0))
                   Check.IsTrue(shown(1).StartsWith("Fehler beim Öffnen der Datenbank|"), shown(1))
                   ' A failed open leaves no database name and a closed connection.
                   Check.AreEqual("", GloDBLocalOrServer, "nothing open")
                   Check.AreEqual(0, GloADOConn.State, "closed")
                   ' The global server password is reset for later tests.
                   GloMySQLPwd = ""
               End Sub)
    End Sub

    Public Sub TestMissingFileIsReported()
        InMain(Sub()
                   Dim db = Path.Combine(TempDir(), "Fehlt.accdb")
                   GloDBLocalOrServer = db
                   Dim shown = Answering(Sub() myfrmMain_Start.DBaseOpen())
                   ' DBaseOpen finds the file missing before any connection is tried, reports it
                   ' once, and leaves no database name.
                   Check.IsTrue(shown.Count = 1 AndAlso shown(0).Contains("existiert nicht."), String.Join(vbLf, shown))
                   Check.AreEqual("", GloDBLocalOrServer, "nothing open")
                   ' Past that check the provider fails as Jet does.
                   Dim conn As New ADODB.Connection
                   Dim number = 0
                   shown = Answering(Sub()
                                         Try
                                             ' Calling the connection directly skips that
                                             ' existence check, so the provider's own error comes
                                             ' up as an exception, with Err.Number set.
                                             DBOpenMyADODBConn(conn, db)
                                         Catch ex As Exception
                                             number = Err.Number
                                         End Try
                                     End Sub)
                   Check.AreEqual(-2147467259, number, "Err.Number")
                   Check.IsTrue(shown.Count = 1 AndAlso shown(0).Contains("wurde nicht gefunden"), String.Join(vbLf, shown))
               End Sub)
    End Sub
End Class
