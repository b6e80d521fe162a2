''' <summary>
''' The jobs of the Allgemein menu (Datenbank erforschen, Schreibschutz, Symbolleiste zurücksetzen,
''' Einstellungen), the Statistiken menu (1-4) and the Zähler menu (Zähler verwalten, Stände
''' erfassen, abrechnen, gespeicherte Abrechnungen), run through the main window's routines.
''' </summary>
Public Class StatJobsTests
    ''' <summary>The grid's rows as shown, "a|b;c|d".</summary>
    Private Shared Function GridText(g As DataGridView) As String
        ' Skips the grid's new-row placeholder and turns a DBNull cell into an empty string, so a
        ' row holding 1, DBNull and 2 reads "1||2" and an empty cell still keeps its separator.
        Return String.Join(";", g.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
            Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) If(IsDBNull(c.Value), "", CStr(c.Value))))))
    End Function

    ''' <summary>Numbers without trailing decimal zeros (the server keeps the column's scale).</summary>
    Private Shared Function Plain(s As String) As String
        ' The first pass cuts trailing zeros after a decimal comma and the second drops a comma
        ' left bare. "2,5000" becomes "2,5", and "100,0000" becomes "100," and then "100".
        ' "361,3925" and "1000" stay as they are. A value ends only before "|", ";" or the
        ' string's end, so this works on both GridText and Rows output.
        Return Text.RegularExpressions.Regex.Replace(Text.RegularExpressions.Regex.Replace(s, "(\d),(\d*?)0+(?=[|;]|$)", "$1,$2"), ",(?=[|;]|$)", "")
    End Function

    ''' <summary>Types text into a grid cell and ends the edit, as a user does.</summary>
    Private Shared Sub TypeInto(g As DataGridView, col As Integer, row As Integer, text As String)
        ' Setting CurrentCell first makes BeginEdit open the editor on that cell, and
        ' BeginEdit(True) selects its text so the new text replaces it. EndEdit then commits
        ' through the grid's own parsing and events, as a typed value would. A read-only cell gets
        ' no editing control, and the next line then fails.
        g.CurrentCell = g(col, row)
        g.BeginEdit(True)
        g.EditingControl.Text = text
        g.EndEdit()
    End Sub

    Private Shared Sub Raise(c As Control, method As String, e As EventArgs)
        ' Calls the protected On... method by reflection because the control has no public way to
        ' fire that event. The lookup uses the exact runtime type of e, so e must match the
        ' declared parameter, such as DataGridViewCellEventArgs for OnCellClick. With no match
        ' GetMethod returns Nothing and Invoke throws.
        c.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    ''' <summary>The only open window of type T.</summary>
    Private Shared Function Open(Of T As Form)() As T
        ' Single throws when no window or more than one window of T is open, so a test closes such
        ' a window before it opens the next one of the same type.
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function

    ''' <summary>Runs body; frmDatei_OpenFile gets the file name and OK, message boxes OK.</summary>
    Private Shared Sub ChoosingFile(body As Action, file As String)
        ' Ticking gets the dialog handler and the body; the handler fills each visible file dialog
        ' that has no result yet with the local file and presses its OK.
        Ticking(Sub()
                ' ToList copies the matches before any OK is pressed, since pressing OK can close
                ' a dialog and change OpenForms while it is being enumerated.
                For Each f In Application.OpenForms.OfType(Of frmDatei_OpenFile)().Where(Function(x) x.Visible AndAlso x.DialogResult = DialogResult.None).ToList()
                    f.radLocal.Checked = True
                    f.texDatabase.Text = file
                    f.MyOK.Button1.PerformClick()
                Next
                End Sub, body)
    End Sub

    ''' <summary>Adds a member with place, birthday, entry and account balance.</summary>
    Private Shared Sub AddMember(mnr As Integer, name As String, ort As String, geburtstag As Date, eintritt As Date, kto As Decimal)
        ' The recordset over all members is opened only to append one row; fields not set below
        ' keep whatever the table gives a new row.
        Dim rs As New ADODB.Recordset
        DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT * FROM Mitglieder", False)
        rs.AddNew()
        rs.Fields("MNr").Value = mnr
        rs.Fields("Nachname").Value = name
        rs.Fields("Ort").Value = ort
        rs.Fields("Geburtstag").Value = geburtstag
        rs.Fields("Eintritt").Value = eintritt
        rs.Fields("BeitragKTO").Value = kto
        ' Update writes the new row before Close releases the recordset.
        rs.Update()
        rs.Close()
    End Sub

    ' ------------------------------------------------------------------ Allgemein

    ''' <summary>Datenbank erforschen: the chosen file's tables with their keys and fields; a
    ''' double-click on a table shows its rows. Closed with its X, the database open before is the
    ''' current one again and stores the settings.</summary>
    Public Sub TestErforschenShowsTablesFieldsAndRows()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   ' The explored file is a copy of the open database, so afterwards the test can
                   ' tell whether db, the database open before, became current again rather than
                   ' the explored copy.
                   Dim other = Path.Combine(TempDir(), "Andere.accdb")
                   File.Copy(db, other)
                   ' Answering runs the call and returns the messages shown meanwhile as
                   ' "title|text" strings; here they are not checked.
                   Answering(Sub() CallMain("AccessTreeList"))
                   Dim f = Open(Of frmAllg_Struktur)()
                   ChoosingFile(Sub() f.btnOpen.PerformClick(), other)
                   ' Node 0 carries the explored file's path and node 2 holds its tables; the
                   ' count checks the whole table list of the copy.
                   Check.AreEqual(other, f.TreeView1.Nodes(0).Text, "database")
                   Dim tables = f.TreeView1.Nodes(2).Nodes.Cast(Of TreeNode)()
                   Check.AreEqual(37, tables.Count(), "tables")
                   Dim zaehler = tables.Single(Function(n) n.Text = "Zähler")
                   ' Each group node becomes name:children. The children are sorted, so the order
                   ' in which the window lists fields and relations does not matter. The groups
                   ' keep their own order: indexes, relations, then fields.
                   Check.AreEqual("INDIZES:ID|KEYS (Relationen zu...):Mitglieder,Zählertypen|FIELDS:ID; Typ:Ganzzahl 32 Bit,MNr; Typ:Ganzzahl 32 Bit,Zählername; Typ:Text; Länge:10,Zählertyp; Typ:Ganzzahl 32 Bit",
                                  String.Join("|", zaehler.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text & ":" & String.Join(",", n.Nodes.Cast(Of TreeNode)().Select(Function(x) x.Text).OrderBy(Function(x) x)))), "Zähler")
                   f.TreeView1.SelectedNode = tables.Single(Function(n) n.Text = "Mitglieder")
                   ' TreeView has no method that performs a double-click, so OnDoubleClick is
                   ' raised on the tree with the Mitglieder node selected; it must open exactly
                   ' one table window.
                   Raise(f.TreeView1, "OnDoubleClick", EventArgs.Empty)
                   Dim t = Open(Of frmAllg_DBTable)()
                   Check.AreEqual("Mitglieder", t.Text, "title")
                   ' Cell (0, 0) is read by column index and the second value by column name; both
                   ' come from member 1, the Mustermann row a new database holds.
                   Check.AreEqual("1|Mustermann", t.dgridTable(0, 0).Value & "|" & t.dgridTable("Nachname", 0).Value, "rows")
                   ' Closing through myCL must make db current again; the OptionPut/OptionGet
                   ' round trip then shows that settings are written again.
                   f.myCL.Button1.PerformClick()
                   Check.AreEqual(db, GloDBLocalOrServer, "open database current again")
                   OptionPut("Test", "x")
                   Check.AreEqual("x", OptionGet("Test"), "settings stored")
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>Schreibschutz: the file gets the read-only attribute and reopens read-only (the
    ''' program notes it and stores nothing); the second call clears it and the file is written again.</summary>
    Public Sub TestSchreibschutzOnAndOff()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   ' The reopening writes ACLRights with the value it holds already (the same second).
                   Do While Now.Millisecond > 200
                       Threading.Thread.Sleep(5)
                   Loop
                   OptionPut("ACLRights", TimeString)
                   Dim shown = Answering(Sub() CallMain("DBFileRO"))
                   ' Only the title part of each message is kept. The first message asks to set
                   ' the attribute and the second is titled with the reopened file's path, so
                   ' exactly two messages are expected.
                   Check.AreEqual("Dateiattribut ""Schreibschutz"" setzen.|" & db, String.Join("|", shown.Select(Function(s) Split(s, "|")(0))), "asked, then read-only noted")
                   Check.IsTrue((File.GetAttributes(db) And FileAttributes.ReadOnly) <> 0, "attribute set")
                   ' State 1 is ADO's open state: the connection must be open again on the same
                   ' file, now flagged read-only.
                   Check.IsTrue(GloDBFileRO AndAlso GloADOConn.State = 1 AndAlso GloDBLocalOrServer = db, "reopened read-only")
                   OptionPut("Test", "x")
                   ' In read-only mode OptionPut stores nothing, so OptionGet gives an empty
                   ' string.
                   Check.AreEqual("", OptionGet("Test"), "nothing stored")
                   shown = Answering(Sub() CallMain("DBFileRO"))
                   ' The second call shows only its question and no notice naming the file.
                   Check.AreEqual("Dateiattribut ""Schreibschutz"" löschen.", String.Join("|", shown.Select(Function(s) Split(s, "|")(0))), "asked")
                   Check.IsTrue((File.GetAttributes(db) And FileAttributes.ReadOnly) = 0 AndAlso Not GloDBFileRO, "attribute cleared")
                   OptionPut("Test", "x")
                   Check.AreEqual("x", OptionGet("Test"), "stored again")
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>On a server database there is no file to compact or protect: both say so and
    ''' leave the database open.</summary>
    Public Sub TestServerHasNoCompactOrReadOnly()
        InMain(Sub()
                   Dim d = NewServerDatabase()
                   Try
                       ' Both jobs go through the same checks: each must show the single message
                       ' about access rights on the server and leave GloDBLocalOrServer unchanged.
                       For Each job In {"AccessCompact", "DBFileRO"}
                           Dim shown = Answering(Sub() CallMain(job))
                           Check.AreEqual("Datenschutz|Auf dem Server müssen Sie die Zugriffsrechte für den Benutzer entsprechend einstellen.", String.Join(";", shown), job)
                           Check.AreEqual(d, GloDBLocalOrServer, job & " keeps the database")
                       Next
                   Finally
                       ' The third "/"-separated part of the server database string is used as the
                       ' database name. Finally drops it even when a check fails, so no test
                       ' database stays on the server.
                       DBExecuteCommand("DROP DATABASE `" & Split(d, "/")(2) & "`")
                       myfrmMain_Start.CloseDBase()
                   End Try
               End Sub)
    End Sub

    ''' <summary>Symbolleiste zurücksetzen: the stored toolbar flag is reset for the next start.</summary>
    Public Sub TestSymbolleisteZuruecksetzen()
        InMain(Sub()
                   ' The flag is set to "1" first, so reading "0" afterwards shows the job itself
                   ' wrote it to the settings store under Parameter.
                   SaveSetting(Application.ProductName, "Parameter", "Tools", "1")
                   Dim shown = Answering(Sub() CallMain("ToolsReset"))
                   Check.AreEqual("Symbolleiste zurücksetzen|Ausführung beim nächsten Programmstart", String.Join(";", shown), "message")
                   Check.AreEqual("0", GetSetting(Application.ProductName, "Parameter", "Tools", ""), "stored")
               End Sub)
    End Sub

    ''' <summary>Einstellungen: a new separator, autocompletion off and the Datenbankart function
    ''' switched off are stored by OK, shown again by the next opening, and the switched-off
    ''' function refuses to open.</summary>
    Public Sub TestEinstellungenStoredAndReadBack()
        InMain(Sub()
                   NewFileDatabase()
                   Answering(Sub() CallMain("Optionen"))
                   Dim f = Open(Of frmAllg_Einstellungen)()
                   f.teCSVChar.Text = "|"
                   f.checkAuto.Checked = False
                   f.checkRed4.Checked = True
                   ' OK runs inside Answering and must close and dispose the window; the
                   ' separator, the autocomplete flag and the FunktionenAus value that this
                   ' checkbox yields all land in the settings store.
                   Answering(Sub() f.myOK.Button1.PerformClick())
                   Check.IsTrue(f.IsDisposed, "closed by OK")
                   Check.AreEqual("|;False;8", GetSetting(Application.ProductName, "Parameter", "CSVChar", "") & ";" & GetSetting(Application.ProductName, "Parameter", "AutoComplete", "") & ";" & GetSetting(Application.ProductName, "Parameter", "FunktionenAus", ""), "stored")
                   ' A second opening must read the stored values back into the same controls.
                   Answering(Sub() CallMain("Optionen"))
                   f = Open(Of frmAllg_Einstellungen)()
                   Check.AreEqual("|;False;True", f.teCSVChar.Text & ";" & f.checkAuto.Checked & ";" & f.checkRed4.Checked, "read back")
                   f.Close()
                   ' With the function switched off, Datenbankart(True) must answer with a message
                   ' instead of opening.
                   Dim shown = Answering(Sub() myfrmMain_Start.Datenbankart(True))
                   Check.AreEqual("Datenbankart|Funktion ausgeschaltet", String.Join(";", shown), "switched off")
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>A password set in Einstellungen locks the next opening (no OK) until it is typed.</summary>
    Public Sub TestEinstellungenPasswordLocks()
        InMain(Sub()
                   NewFileDatabase()
                   Answering(Sub() CallMain("Optionen"))
                   Dim f = Open(Of frmAllg_Einstellungen)()
                   ' Both password boxes get the same text before OK stores it.
                   f.texPWD_1.Text = "geheim"
                   f.texPWD_2.Text = "geheim"
                   Answering(Sub() f.myOK.Button1.PerformClick())
                   Answering(Sub() CallMain("Optionen"))
                   f = Open(Of frmAllg_Einstellungen)()
                   ' The locked window hides OK and disables the font group.
                   Check.IsTrue(Not f.myOK.Visible AndAlso Not f.groupFont.Enabled, "locked")
                   ' Typing the password is enough to unlock; no button is pressed.
                   f.texPWD_1.Text = "geheim"
                   Check.IsTrue(f.myOK.Visible AndAlso f.groupFont.Enabled, "unlocked by the password")
                   f.Close()
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>Einstellungen opens when the stored background picture file is gone; the preview
    ''' stays empty.</summary>
    Public Sub TestEinstellungenOpenWithMissingPicture()
        InMain(Sub()
                   NewFileDatabase()
                   ' The path points into the temporary folder at a file that is never created.
                   GloScrBMP = Path.Combine(TempDir(), "Hintergrund.jpg")
                   Try
                       Dim shown = Answering(Sub() CallMain("Optionen"))
                       ' No message may appear for the absent picture.
                       Check.AreEqual("", String.Join(vbLf, shown), "messages")
                       Dim f = Open(Of frmAllg_Einstellungen)()
                       Check.IsTrue(f.picMuster.Image Is Nothing AndAlso f.teCSVChar.Text = ";", "settings shown, no preview")
                       f.Close()
                   Finally
                       ' Reset in Finally so later tests do not get the absent picture path.
                       GloScrBMP = ""
                   End Try
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ' ------------------------------------------------------------------ Statistiken

    ''' <summary>Statistik 1: members by a field's values, by year (Entwicklung), by years of
    ''' membership and by age; the chart shows the grid's rows.</summary>
    Public Sub TestStatistik1Mitglieder()
        InMain(Sub()
                   NewFileDatabase()
                   ' Two members in Bonn join the one that a new database holds: A entered ten
                   ' years ago and B five years ago.
                   AddMember(2, "A", "Bonn", #5/1/1980#, New Date(Year(Now) - 10, 1, 1), 0)
                   AddMember(3, "B", "Bonn", #5/1/1990#, New Date(Year(Now) - 5, 1, 1), 0)
                   Answering(Sub() myfrmMain_Start.Statistik1())
                   Dim f = Open(Of frmStati_Mitgl)()
                   Check.AreEqual("3", f.labMZahl.Text, "members")
                   f.radDatenfeld.Checked = True
                   f.coxField.SelectedItem = "Ort"
                   ' Grouping by Ort gives one row per place with its member count.
                   Check.AreEqual("Bonn|2;Musterstadt|1", GridText(f.dgridStatistic), "by place")
                   f.radEntwicklung.Checked = True
                   ' Entwicklung shows one row per year, eleven from the year A entered up to this
                   ' one.
                   Check.AreEqual(11, f.dgridStatistic.RowCount, "a row per year")
                   Check.AreEqual((Year(Now) - 10) & "|1;" & (Year(Now) - 5) & "|2;" & Year(Now) & "|3",
                                  String.Join(";", GridText(f.dgridStatistic).Split(";"c).Where(Function(r) {0, 5, 10}.Contains(CInt(Split(r, "|")(0)) - Year(Now) + 10))), "members each year")
                   f.radZugehörig.Checked = True
                   f.texDistance.Text = "5"
                   ' Years of membership fall into groups of 5: A counts in group 10, B in group 5
                   ' and the first member in group 0.
                   Check.AreEqual("0|1;5|1;10|1", GridText(f.dgridStatistic), "years of membership in steps of 5")
                   f.btnGrafic.PerformClick()
                   ' The chart gets one point per grid row, with the group as its axis label and
                   ' the count as its Y value.
                   Check.AreEqual("0=1;5=1;10=1", String.Join(";", myfrmGrafik.MSChart.Series(0).Points.Select(Function(p) p.AxisLabel & "=" & p.YValues(0))), "chart")
                   f.Close()
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>Statistik 2: dues and balances summed per account field, split by sign.</summary>
    Public Sub TestStatistik2Beitraege()
        InMain(Sub()
                   NewFileDatabase()
                   SollIstFillBoth(True)
                   AddMember(2, "A", "Bonn", #5/1/1980#, #1/1/2015#, 10)
                   AddMember(3, "B", "Bonn", #5/1/1990#, #1/1/2020#, -50)
                   ' Every member owes 30, so Summe BTG is 3 × 30 = 90. After the next update the
                   ' balances are 10, -50 and 0, which sum to -40 and put one member each above,
                   ' at and below zero.
                   GloADOConn.Execute("UPDATE Mitglieder SET BeitragBTG = 30")
                   GloADOConn.Execute("UPDATE Mitglieder SET BeitragKTO = 0 WHERE MNr = 1")
                   Answering(Sub() myfrmMain_Start.Statistik2())
                   Dim f = Open(Of frmStati_Beiträge)()
                   Check.AreEqual("Summe BTG|3|90;Summe KTO|3|-40;größer Null|1|10;gleich Null|1|0;kleiner Null|1|-50;kleiner BTG|1|-50",
                                  GridText(f.DataGrid).Replace(",00", ""), "sums and counts")
                   f.Close()
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>Statistik 3: the cross table of place against birth decade.</summary>
    Public Sub TestStatistik3Kreuztabelle()
        InMain(Sub()
                   NewFileDatabase()
                   AddMember(2, "A", "Bonn", #5/1/1980#, #1/1/2015#, 0)
                   AddMember(3, "B", "Bonn", #5/1/1990#, #1/1/2020#, 0)
                   AddMember(4, "C", "Köln", #5/1/1995#, #1/1/2020#, 0)
                   Answering(Sub() myfrmMain_Start.Statistik3())
                   Dim f = Open(Of frmStati_Pivot)()
                   f.coxFieldRow.SelectedItem = "Ort"
                   f.coxFieldCol.SelectedItem = "Geburtstag"
                   f.texDistance.Text = "10"
                   ' Steps of 10 put the birth years 1980, 1990 and 1995 into the columns 1980,
                   ' 1990 and 1990. Gesamt is the row total, and the first member falls into "<>".
                   Check.AreEqual("Datenfeldinhalt|Gesamt|<>|1980|1990", String.Join("|", f.dgridPivot.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.HeaderText)), "columns")
                   ' Empty cells are zero counts: Bonn has one each in 1980 and 1990, Köln one in
                   ' 1990, and Musterstadt one in "<>".
                   Check.AreEqual("Bonn|2||1|1;Köln|1|||1;Musterstadt|1|1||", GridText(f.dgridPivot), "counts")
                   f.Close()
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>Statistik 4: a position's bookings of this year counted and summed per member
    ''' field value, with the total row.</summary>
    Public Sub TestStatistik4Kassenbuch()
        InMain(Sub()
                   NewFileDatabase()
                   AddMember(2, "A", "Bonn", #5/1/1980#, #1/1/2015#, 0)
                   AddMember(3, "B", "Köln", #5/1/1990#, #1/1/2020#, 0)
                   ' Rows gives the Spenden position's ID as text, and CInt converts it below.
                   Dim pos = Rows("SELECT ID FROM [Position] WHERE NameI = 'Spenden'")
                   Dim rs As New ADODB.Recordset
                   DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT * FROM Kassenbuch", False)
                   ' Each tuple gives a member number, also used as Folge, and an amount. Member 2
                   ' books 10 and 5,5, and member 3 books 20, all dated today so they count for
                   ' this year.
                   For Each b In {(2, 10D), (2, 5.5D), (3, 20D)}
                       rs.AddNew()
                       rs.Fields("Abschnitt").Value = GloKBAbschnitt
                       rs.Fields("Folge").Value = b.Item1
                       rs.Fields("Datum").Value = Today
                       rs.Fields("Position").Value = CInt(pos)
                       rs.Fields("Konto").Value = 1
                       rs.Fields("Betrag").Value = b.Item2
                       rs.Fields("MNr").Value = b.Item1
                       rs.Update()
                   Next
                   rs.Close()
                   Answering(Sub() myfrmMain_Start.Statistik4())
                   Dim f = Open(Of frmKB_Statistik)()
                   Dim shown = Answering(Sub()
                                             f.coxMitglieder.SelectedItem = "Ort"
                                             f.coxKBuch.SelectedItem = "Spenden"
                                             f.btnStart.PerformClick()
                                         End Sub)
                   Check.AreEqual("", String.Join(";", shown), "messages")
                   ' The Replace calls cut four trailing zeros, so "15,5000" becomes "15,5" and
                   ' "20,0000" becomes "20". Bonn has 2 bookings totalling 15,5, Köln 1 of 20, and
                   ' the sum row has 3 bookings and 35,5.
                   Check.AreEqual("Bonn|2|15,5;Köln|1|20;Summe:|3|35,5", GridText(f.dgridStati).Replace(",0000", "").Replace("0000", ""), "per place")
                   f.Close()
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ' ------------------------------------------------------------------ Zähler

    ''' <summary>A water tariff (2,50 per unit, 0,10 per day, factor 1,07) on a new database.</summary>
    Private Shared Sub WaterTariff()
        ' Inside SQL the numbers use a decimal point, independent of the comma the grids show.
        DBExecuteCommand("INSERT INTO Zählertypen (Typ, PreisProEinheit, PreisProTag, Steuer) VALUES ('Wasser', 2.5, 0.1, 1.07)", False, False)
    End Sub

    ''' <summary>Zähler verwalten: a new meter for the chosen member, renamed in the grid.</summary>
    Private Shared Sub NewMeter(name As String)
        Answering(Sub() myfrmMain_Start.Objekte())
        Dim f = Open(Of frmZähler_Mitglieder)()
        ' btnNeu creates the meter for the selected member, so row 0 is selected first.
        f.DataGridMitgl.Rows(0).Selected = True
        Answering(Sub() f.btnNeu.PerformClick())
        ' The new meter sits in row 0, and column 3 holds its name.
        TypeInto(f.DataGridZhl, 3, 0, name)
        ' TestZaehlerVerwalten shows the name is stored even though the window is left through
        ' mybtnCancel.
        f.mybtnCancel.Button1.PerformClick()
    End Sub

    ''' <summary>Zählerstände erfassen: readings typed for the first meter, saved by OK.</summary>
    Private Shared Sub Readings(ParamArray dateAndValue() As Object)
        Answering(Sub() myfrmMain_Start.Zählerstände())
        Dim f = Open(Of frmZähler_Stände)()
        ' The selection is cleared first, so only the first meter stays selected.
        f.gridZähler.ClearSelection()
        f.gridZähler.Rows(0).Selected = True
        ' Arguments come in pairs of date and value; an odd count fails at i + 1.
        For i = 0 To dateAndValue.Length - 1 Step 2
            f.DatePicker.Value = CDate(dateAndValue(i))
            ' The row that btnNewRow appends takes the picker's date, and the value is typed into
            ' column 3 of that last row.
            f.btnNewRow.PerformClick()
            TypeInto(f.gridStände, 3, f.gridStände.RowCount - 1, CStr(dateAndValue(i + 1)))
        Next
        ' OK must save without showing any message.
        Dim shown = Answering(Sub() f.mybtnOK.Button1.PerformClick())
        Check.AreEqual("", String.Join(";", shown), "messages on OK")
    End Sub

    Public Sub TestZaehlerVerwalten()
        InMain(Sub()
                   NewFileDatabase()
                   WaterTariff()
                   NewMeter("W-17")
                   ' The stored meter has member 1, tariff type 1 and the typed name.
                   Check.AreEqual("1|1|W-17", Rows("SELECT MNr, Zählertyp, Zählername FROM Zähler"), "meter stored")
                   Answering(Sub() myfrmMain_Start.Objekte())
                   Dim f = Open(Of frmZähler_Mitglieder)()
                   Check.AreEqual("1|1|Wasser|W-17", GridText(f.DataGridZhl), "shown")
                   f.DataGridMitgl.Rows(0).Selected = True
                   Dim shown = Answering(Sub() f.btnNeu.PerformClick())
                   ' A member gets one meter per tariff type, so with the only type used up btnNeu
                   ' refuses.
                   Check.AreEqual("Neuen Zähler einrichten|Es sind alle Zähler eingerichtet.", String.Join(";", shown), "one meter per type")
                   f.mybtnCancel.Button1.PerformClick()
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    Public Sub TestZaehlerstaendeErfassen()
        InMain(Sub()
                   NewFileDatabase()
                   WaterTariff()
                   NewMeter("W-17")
                   Readings(#1/1/2024#, "100", #12/31/2024#, "220,5")
                   Check.AreEqual("01.01.2024|100|False;31.12.2024|220,5|False",
                                  String.Join(";", Rows("SELECT Ablesedatum, Zählerstand, abgerechnet FROM Zählerstände ORDER BY Ablesedatum").Split(";"c).Select(Function(r) Split(r, "|")).Select(Function(p) CDate(p(0)).ToShortDateString() & "|" & CDec(p(1)) & "|" & p(2))), "readings")
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>Zähler abrechnen: the open reading of 31.12. chosen, billed against the first one
    ''' with the tariff ((120,5 × 2,50 + 365 × 0,10) × 1,07 = 361,39), saved, taken over into the
    ''' member's Wasserkosten with the readings marked billed, and listed again under
    ''' gespeicherte Abrechnungen.</summary>
    Private Shared Sub Abrechnen()
                   ' Needs a new database opened by the caller, which also closes it; the file and
                   ' server tests share these steps and checks.
                   WaterTariff()
                   NewMeter("W-17")
                   Readings(#1/1/2024#, "100", #12/31/2024#, "220,5")
                   Answering(Sub() myfrmMain_Start.Zählerabrechnung())
                   Dim a = Open(Of frmZähler_Abrechnung)()
                   ' The time part is cut so the reading dates compare as plain days.
                   Check.AreEqual("1|01.01.2024|Wasser|0|1|1;1|31.12.2024|Wasser|1|0|1", GridText(a.DGridDatum).Replace(" 00:00:00", ""), "dates, open and billed")
                   ' Setting CurrentCell raises no CellClick, so OnCellClick is raised for column
                   ' 3 of the 31.12. row to choose that reading.
                   a.DGridDatum.CurrentCell = a.DGridDatum(3, 1)
                   Raise(a.DGridDatum, "OnCellClick", New DataGridViewCellEventArgs(3, 1))
                   Check.AreEqual(1, a.gridZähler.SelectedRows.Count, "meter chosen")
                   Answering(Sub() a.btnSTART.PerformClick())
                   Dim l = Open(Of frmZähler_Abrechnungsliste)()
                   ' 220,5 - 100 = 120,5 units. From 01.01. to 31.12.2024 is 365 days. (120,5 ×
                   ' 2,5 + 365 × 0,1) × 1,07 = 337,75 × 1,07 = 361,3925.
                   Dim billed = "1|Mustermann|Max|Wasser|1|W-17|01.01.2024|31.12.2024|100|220,5|120,5|365|2,5|0,1|1,07|361,3925"
                   ' Plain strips trailing zeros so the amounts match whatever scale the columns
                   ' keep.
                   Check.AreEqual(billed & "|False", Plain(GridText(l.DGridAbrechnungen).Replace(" 00:00:00", "")), "billing")

                   ' Without the member field "Wasserkosten" nothing is taken over.
                   Dim shown = Answering(Sub() l.btnÜbernehmen.PerformClick())
                   Check.IsTrue(shown.Single().StartsWith("Verbrauchskosten übernehmen|Die Datenübernahme ist nicht möglich."), String.Join(";", shown))
                   shown = Answering(Sub() l.btnSavDel.PerformClick())
                   Check.AreEqual("Abrechnung speichern|Die Abrechnung ist in der Datenbank gespeichert.", String.Join(";", shown), "saved")
                   ' The saved billing dates are kept to compare later with the list of saved
                   ' billings.
                   Dim saved = Rows("SELECT Datum FROM Zählerabrechnung")
                   ' The server's currency columns keep two decimals, Access's four.
                   Check.AreEqual("1|Wasser|120,5|365|361,39", Plain(Rows("SELECT ZMNr, Zählertyp, Verbrauch, Tage, ROUND(Kosten, 2) FROM Zählerabrechnung")), "stored")
                   ' The currency field is added through ADOX on the open connection; after that
                   ' the same button takes the costs over.
                   Dim cat As New ADOX.Catalog With {.ActiveConnection = GloADOConn}
                   DBAddFieldToTable(cat, cat.Tables("Mitglieder"), "Wasserkosten", ADOX.DataTypeEnum.adCurrency, 0, True, False)
                   shown = Answering(Sub() l.btnÜbernehmen.PerformClick())
                   Check.IsTrue(shown.Single().StartsWith("Abrechnungen übernehmen|Die Abrechnungen wurden übernommen."), String.Join(";", shown))
                   ' The cost is rounded to two decimals so both backends compare as 361,39.
                   Check.AreEqual(361.39D, Math.Round(CDec(Rows("SELECT Wasserkosten FROM Mitglieder WHERE MNr = 1")), 2), "costs taken over")
                   Check.AreEqual("True;True", String.Join(";", Rows("SELECT abgerechnet FROM Zählerstände ORDER BY Ablesedatum").Split(";"c).Select(Function(v) CBool(v))), "readings billed")
                   ' The list is closed before LetzteAbrechnung because Open expects a single list
                   ' window.
                   l.Close()

                   Answering(Sub() myfrmMain_Start.LetzteAbrechnung())
                   l = Open(Of frmZähler_Abrechnungsliste)()
                   ' The combo lists one entry per saved billing, matching the dates Rows read
                   ' before.
                   Check.AreEqual(saved, String.Join(";", l.CoBox.Items.Cast(Of Object)()), "saved billings")
                   l.CoBox.SelectedIndex = 0
                   ' The stored cost reads 361,3925 or 361,39 depending on the backend's currency
                   ' scale; replacing "3925" with "39" on both sides makes them equal.
                   Check.AreEqual(billed.Replace("3925", "39") & "|False", Plain(GridText(l.DGridAbrechnungen).Replace(" 00:00:00", "").Replace("3925", "39")), "listed again")
                   ' A list loaded from saved billings offers to delete the table.
                   Check.AreEqual("Tabelle löschen", l.btnSavDel.Text, "offers deleting")
                   shown = Answering(Sub() l.btnSavDel.PerformClick())
                   ' An empty Rows result means no row is left.
                   Check.AreEqual("", Rows("SELECT * FROM Zählerabrechnung"), "deleted")
                   l.Close()
    End Sub

    Public Sub TestZaehlerAbrechnenOnFile()
        InMain(Sub()
                   NewFileDatabase()
                   Abrechnen()
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    Public Sub TestZaehlerAbrechnenOnServer()
        InMain(Sub()
                   Dim d = NewServerDatabase()
                   Try
                       Abrechnen()
                   Finally
                       ' The server database is dropped in Finally even when Abrechnen fails.
                       DBExecuteCommand("DROP DATABASE `" & Split(d, "/")(2) & "`")
                       myfrmMain_Start.CloseDBase()
                   End Try
               End Sub)
    End Sub

    ''' <summary>Zähler abrechnen: a billing saved and then deleted with the same button is gone.</summary>
    Public Sub TestZaehlerAbrechnungDeletedRightAfterSaving()
        InMain(Sub()
                   NewFileDatabase()
                   WaterTariff()
                   NewMeter("W-17")
                   Readings(#1/1/2024#, "100", #12/31/2024#, "220,5")
                   Answering(Sub() myfrmMain_Start.Zählerabrechnung())
                   Dim a = Open(Of frmZähler_Abrechnung)()
                   a.DGridDatum.CurrentCell = a.DGridDatum(3, 1)
                   Raise(a.DGridDatum, "OnCellClick", New DataGridViewCellEventArgs(3, 1))
                   Answering(Sub() a.btnSTART.PerformClick())
                   Dim l = Open(Of frmZähler_Abrechnungsliste)()
                   Answering(Sub() l.btnSavDel.PerformClick())
                   ' Concatenating with "" turns the count into text whatever type Scalar returns.
                   Check.AreEqual("1", "" & Scalar("SELECT count(*) FROM Zählerabrechnung"), "saved")
                   ' Right after saving, the same button offers "Abrechnung löschen".
                   Check.AreEqual("Abrechnung löschen", l.btnSavDel.Text, "offers deleting")
                   Answering(Sub() l.btnSavDel.PerformClick())
                   Check.AreEqual("", Rows("SELECT * FROM Zählerabrechnung"), "deleted")
                   l.Close()
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>Statistik 2: the amount column and the chart are named after the account field
    ''' without its suffix KTO.</summary>
    Public Sub TestStatistik2HeaderAndChartTitle()
        InMain(Sub()
                   NewFileDatabase()
                   SollIstFillBoth(True)
                   Answering(Sub() myfrmMain_Start.Statistik2())
                   Dim f = Open(Of frmStati_Beiträge)()
                   ' Column 2 carries the name of BeitragKTO without its suffix.
                   Check.AreEqual("Anzahl|Beitrag", f.DataGrid.Columns(1).HeaderText & "|" & f.DataGrid.Columns(2).HeaderText, "headers")
                   ' Column 2 is selected before the chart is drawn, and the chart title must name
                   ' the same account.
                   f.DataGrid.Columns(2).Selected = True
                   f.btnGrafic.PerformClick()
                   Check.IsTrue(myfrmGrafik.MSChart.Titles(0).Text.StartsWith("Konto: Beitrag;"), myfrmGrafik.MSChart.Titles(0).Text)
                   ' Both windows are closed so the next test finds neither open.
                   myfrmGrafik.Close()
                   f.Close()
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>Statistik 1 on the server: members by year (Entwicklung), by years of membership
    ''' and by age, as on a file.</summary>
    Public Sub TestStatistik1MitgliederOnServer()
        InMain(Sub()
                   NewServerDatabase()
                   AddMember(2, "A", "Bonn", #5/1/1980#, New Date(Year(Now) - 10, 1, 1), 0)
                   AddMember(3, "B", "Bonn", #5/1/1990#, New Date(Year(Now) - 5, 1, 1), 0)
                   Answering(Sub() myfrmMain_Start.Statistik1())
                   Dim f = Open(Of frmStati_Mitgl)()
                   ' The changes run inside Answering, so any message they raise is captured and
                   ' must be none.
                   Dim shown = Answering(Sub()
                                             f.radEntwicklung.Checked = True
                                             Check.AreEqual((Year(Now) - 10) & "|1;" & (Year(Now) - 5) & "|2;" & Year(Now) & "|3",
                                                            String.Join(";", GridText(f.dgridStatistic).Split(";"c).Where(Function(r) {0, 5, 10}.Contains(CInt(Split(r, "|")(0)) - Year(Now) + 10))), "members each year")
                                             f.radZugehörig.Checked = True
                                             f.texDistance.Text = "5"
                                             Check.AreEqual("0|1;5|1;10|1", GridText(f.dgridStatistic), "years of membership in steps of 5")
                                             f.radAlter.Checked = True
                                             f.texDistance.Text = "10"
                                         End Sub)
                   ' Age in full years, rounded up to a multiple of 10: 35,4 years gives (35 + 9)
                   ' \ 10 × 10 = 40, and exactly 40 years also gives 40.
                   Dim decade = Function(born As Date) ((Int((Now - born).TotalDays / 365.25) + 9) \ 10) * 10
                   ' The first row has an empty group and holds the first member, and B and A
                   ' follow in their age groups.
                   Check.AreEqual("|1;" & decade(#5/1/1990#) & "|1;" & decade(#5/1/1980#) & "|1", GridText(f.dgridStatistic), "age in steps of 10")
                   Check.AreEqual("", String.Join(vbLf, shown), "messages")
                   f.Close()
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>Statistik 4 on the server: this year's bookings of a position per member field
    ''' value, as on a file.</summary>
    Public Sub TestStatistik4KassenbuchOnServer()
        InMain(Sub()
                   NewServerDatabase()
                   AddMember(2, "A", "Bonn", #5/1/1980#, #1/1/2015#, 0)
                   Dim pos = Rows("SELECT ID FROM [Position] WHERE NameI = 'Spenden'")
                   ' AddRow takes field and value pairs: one booking of 10 for member 2, dated
                   ' today.
                   AddRow("Kassenbuch", "Abschnitt", GloKBAbschnitt, "Folge", 2, "Datum", Today, "Position", CInt(pos), "Konto", 1, "Betrag", 10D, "MNr", 2)
                   Answering(Sub() myfrmMain_Start.Statistik4())
                   Dim f = Open(Of frmKB_Statistik)()
                   Dim shown = Answering(Sub()
                                             f.coxMitglieder.SelectedItem = "Ort"
                                             f.coxKBuch.SelectedItem = "Spenden"
                                             f.btnStart.PerformClick()
                                         End Sub)
                   Check.AreEqual("", String.Join(";", shown), "messages")
                   ' Plain turns "10,00" into "10" whatever scale the server keeps.
                   Check.AreEqual("Bonn|1|10;Summe:|1|10", Plain(GridText(f.dgridStati)), "per place")
                   f.Close()
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub

    ''' <summary>Statistiken 1-4 and the meter billing list print on the printer after a preview,
    ''' and a preview after printing shows the pages instead of printing them.</summary>
    Public Sub TestStatistikenPrintAfterAndBeforePreview()
        InMain(Sub()
                   NewFileDatabase()
                   SollIstFillBoth(True)
                   For Each s In {"Statistik1", "Statistik2", "Statistik3", "Statistik4"}
                       ' The window is opened by a function so PrintsInBothOrders can open it
                       ' itself; the last form in OpenForms is taken as the one just opened.
                       Dim open = Function() As Form
                                      Answering(Sub() CallByName(myfrmMain_Start, s, CallType.Method))
                                      Dim f = Application.OpenForms.Cast(Of Form)().Last()
                                      ' The pivot needs a row field and a column field before it
                                      ' shows anything to print.
                                      If TypeOf f Is frmStati_Pivot Then CType(f, frmStati_Pivot).coxFieldRow.SelectedItem = "Ort" : CType(f, frmStati_Pivot).coxFieldCol.SelectedItem = "Geburtstag"
                                      Return f
                                  End Function
                       ' Every window must give the same result both for printing after a preview
                       ' and for a preview after printing.
                       Check.AreEqual("1|1;1|1", PrintsInBothOrders(open), s)
                   Next
                   WaterTariff()
                   NewMeter("W-17")
                   Readings(#1/1/2024#, "100", #12/31/2024#, "220,5")
                   Check.AreEqual("1|1;1|1", PrintsInBothOrders(Function()
                                                                    Answering(Sub() myfrmMain_Start.Zählerabrechnung())
                                                                    Dim a = Open(Of frmZähler_Abrechnung)()
                                                                    a.DGridDatum.CurrentCell = a.DGridDatum(3, 1)
                                                                    Raise(a.DGridDatum, "OnCellClick", New DataGridViewCellEventArgs(3, 1))
                                                                    Answering(Sub() a.btnSTART.PerformClick())
                                                                    ' The billing window is closed so only the list is
                                                                    ' left to print.
                                                                    a.Close()
                                                                    Return Open(Of frmZähler_Abrechnungsliste)()
                                                                End Function), "Zähler abrechnen")
                   myfrmMain_Start.CloseDBase()
               End Sub)
    End Sub
End Class
