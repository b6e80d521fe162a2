''' <summary>
''' The program's own members of issue 3 reached from their jobs: Stammdaten > Datenfelder
''' (FieldsToGrid), the sample views of a new database (ViewsSampleText), the cash-book mask's
''' combos (ComboFillPosiKonten), Daten importieren (ShowFields), Neuer Spalteninhalt
''' (coxFields_SelectedIndexChanged), the toolbar toggle (FreeClick), statistics' field types
''' (GetFieldType) and the hidden strings (cls3Des).
''' </summary>
Public Class CoreTests
    ''' <summary>
    ''' Gives a grid cell as text, with DBNull as "", so rows can be joined and compared as strings.
    ''' </summary>
    Private Shared Function Cell(g As DataGridView, col As Integer, row As Integer) As String
        Return CStr(If(IsDBNull(g.Item(col, row).Value), "", g.Item(col, row).Value))
    End Function

    Public Sub TestDatenfelderListsTheFieldsOfMitglieder()
        InMain(Sub()
                   NewFileDatabase()
                   Dim names As New List(Of String), rows As New List(Of String)
                   ' The form is opened by the first lambda and inspected in the second while it
                   ' is shown. The lists are filled there and checked after it has closed.
                   WhileShown(Of frmST_DBFields)(
                       Sub() myfrmMain_Start.Datenfelder(),
                       Sub(f)
                           Dim rs As New ADODB.Recordset
                           DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT * FROM Mitglieder")
                           ' The recordset gives the fields of Mitglieder in table order, and the
                           ' grid's name column must list them in that same order.
                           For i = 0 To rs.Fields.Count - 1
                               names.Add(rs.Fields(i).Name)
                           Next
                           rs.Close()
                           For r = 0 To f.dgridFields.Rows.Count - 1
                               ' Each grid row is read as four cells: index, field name, type name
                               ' and length.
                               rows.Add(String.Join("|", Enumerable.Range(0, 4).Select(Function(c) Cell(f.dgridFields, c, r))))
                           Next
                       End Sub)
                   Check.AreEqual(String.Join(",", names), String.Join(",", rows.Select(Function(r) r.Split("|"c)(1))), "field names in table order")
                   Check.AreEqual("0|MNr|Ganzzahl 32 Bit|", rows(0), "key row")
                   Check.AreEqual("1|Eintritt|Datum/Uhrzeit|", rows(1), "date row")
                   ' The row is found by the field's index, so the check does not depend on where
                   ' Nachname stands. Only text fields have a length, here 16.
                   Check.AreEqual(names.IndexOf("Nachname") & "|Nachname|Text|16", rows(names.IndexOf("Nachname")), "text row with its length")
                   Check.AreEqual(names.IndexOf("BeitragBTG") & "|BeitragBTG|Währung|", rows(names.IndexOf("BeitragBTG")), "currency row")
               End Sub)
    End Sub

    Public Sub TestNewServerDatabaseGetsTheSampleViews()
        InMain(Sub()
                   NewServerDatabase()
                   Dim q = ViewsAndQueries("")
                   ' Row 0 of the array holds the names; empty columns are dropped before sorting.
                   Dim names = Enumerable.Range(0, q.GetLength(1)).Select(Function(i) q(0, i)).ToArray()
                   Check.AreEqual("BeispielGruppen,BeispielKassenbuchEinnahmen,BeispielMitgliederAktuell,BeispielMitgliederEhemalig",
                                  String.Join(",", names.Where(Function(n) n <> "").OrderBy(Function(n) n)), "views")
                   Dim rs As New ADODB.Recordset
                   DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT * FROM BeispielMitgliederAktuell")
                   ' The seed member Mustermann counts as current, so the "former" view comes back
                   ' empty.
                   Check.AreEqual("Mustermann", CStr(rs.Fields(KEYFIELDNAMES(KF_NAC)).Value), "the sample member is current")
                   rs.Close()
                   DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT * FROM BeispielMitgliederEhemalig")
                   Check.AreEqual(0, rs.RecordCount, "and not former")
                   rs.Close()
               End Sub)
    End Sub

    Public Sub TestMusterButtonAddsSampleQueriesToAFileDatabase()
        InMain(Sub()
                   NewFileDatabase()
                   SollIstFillBoth(True)
                   Dim listed As New List(Of String)
                   Dim shown = WhileShown(Of frmMG_Query)(
                       Sub() MGQueryStart("Mitglieder"),
                       Sub(f)
                           ' The message title must be "Beispiele eintragen" with no
                           ' "fehlgeschlagen" in its text.
                           f.btnMuster.PerformClick()
                           listed.AddRange(f.lisStoredQueries.Items.Cast(Of String)())
                       End Sub)
                   Check.IsTrue(shown.Any(Function(m) m.StartsWith("Beispiele eintragen|") AndAlso Not m.Contains("fehlgeschlagen")), String.Join(vbLf, shown))
                   ' The list shows only the queries on Mitglieder.
                   Check.AreEqual("BeispielMitgliederAktuell,BeispielMitgliederEhemalig", String.Join(",", listed.OrderBy(Function(n) n)), "listed")
                   Dim kb = ViewsAndQueries("Kassenbuch")
                   ' The last column of the Kassenbuch array holds the cash-book sample made by
                   ' the same button.
                   Check.AreEqual("SELECT * FROM Kassenbuch WHERE [Betrag] > 0 ORDER BY [Abschnitt], [Folge]", kb(1, UBound(kb, 2)), "cash-book sample")
               End Sub)
    End Sub

    Public Sub TestKassenbuchMaskeOffersThePlanPositionsAndAccounts()
        InMain(Sub()
                   NewFileDatabase()
                   ' Opening the mask shows no message at all.
                   Dim shown = Answering(Sub() myfrmMain_Start.KBMaske())
                   Check.AreEqual(0, shown.Count, String.Join(vbLf, shown))
                   With myfrmKB_Maske
                       ' Sum, comment and page-break rows of the plan take no bookings; Sparkasse is
                       ' no account of this section's plan.
                       Check.AreEqual("Anfangskassenstand,Beitrag KTO,Spenden,Miete,Energiekosten,Versicherungen,Porto,Rundschreiben,Telefon",
                                      String.Join(",", .coxPosition.Items.Cast(Of String)()), "positions")
                       ' The preselected texts come from the last booking.
                       Check.AreEqual("Anfangskassenstand", .coxPosition.Text, "position of the last booking")
                       Check.AreEqual("Girokonto", String.Join(",", .coxKonto.Items.Cast(Of String)()), "accounts")
                       Check.AreEqual("Girokonto", .coxKonto.Text, "account of the last booking")
                   End With
               End Sub)
    End Sub

    Public Sub TestKassenbuchStatistikOffersAllPositionsByName()
        InMain(Sub()
                   NewFileDatabase()
                   Answering(Sub() myfrmMain_Start.Statistik4())
                   Dim f = Application.OpenForms.OfType(Of frmKB_Statistik)().Single()
                   ' Every position of the table, not only this section's plan, sorted by name.
                   Check.AreEqual("Anfangskassenstand,Beitrag KTO,Energiekosten,Miete,Porto,Rundschreiben,Spenden,Telefon,Versicherungen",
                                  String.Join(",", f.coxKBuch.Items.Cast(Of String)()), "positions")
                   Check.AreEqual("Anfangskassenstand", f.coxKBuch.Text, "without a saved choice the first")
               End Sub)
    End Sub

    Public Sub TestJahresuebersichtChartsTheSelectedRows()
        InMain(Sub()
                   NewFileDatabase()
                   Answering(Sub() myfrmMain_Start.MonateShow())
                   Dim f = Application.OpenForms.OfType(Of frmKB_Jahresübersicht)().Single()
                   ' With only row 0 selected, the chart must have exactly one series.
                   f.dgridInfo.ClearSelection()
                   f.dgridInfo.Rows(0).Selected = True
                   f.btnGraf.PerformClick()
                   Dim chart = myfrmGrafik.MSChart
                   Check.AreEqual(1, CInt(chart.Series.Count), "one series per selected row")
                   Dim points As New List(Of Integer)
                   For Each p In chart.Series(0).Points
                       points.Add(CInt(p.YValues(0)))
                   Next
                   ' The columns after the first are read with Val, so an empty cell counts as 0.
                   ' The points must match them one for one.
                   Dim cells = Enumerable.Range(1, f.dgridInfo.Columns.Count - 1).Select(Function(c) CInt(Val("" & f.dgridInfo(c, 0).Value))).ToList()
                   Check.AreEqual(String.Join(";", cells), String.Join(";", points), "the row's average and months")
                   ' The first point carries the header of column 1 as its label.
                   Check.AreEqual(f.dgridInfo.Columns(1).HeaderText, CStr(chart.Series(0).Points(0).AxisLabel), "labelled by column")
               End Sub)
    End Sub

    Public Sub TestImportShowsFieldCheckAndImportsMatchingFields()
        InMain(Sub()
                   Dim db = NewFileDatabase()
                   ' The source: a copy of the file with a table of other layout.
                   Dim source = Path.Combine(TempDir(), "Alt.accdb")
                   ' The source is a copy of the new file, so it has a Mitglieder table identical
                   ' to the target, which is listed first with every check "i.O.".
                   File.Copy(db, source)
                   Dim conn As New ADODB.Connection
                   conn.Open(DBGetConnectionString(source))
                   ' Altdaten is built to hit each check: Nachname is 40 long against 16 in the
                   ' target, Ort is a number against text, and Hobby has no target field.
                   conn.Execute("CREATE TABLE Altdaten (Nachname VARCHAR(40), Ort INTEGER, Hobby VARCHAR(10))")
                   conn.Execute("INSERT INTO Altdaten VALUES ('Langnamigeborene-Meier', 5, 'Schach')")
                   ' Altnummern brings its own numbers: 3 is still free and 1 is taken by the seed
                   ' member.
                   conn.Execute("CREATE TABLE Altnummern (MNr INTEGER, Nachname VARCHAR(40))")
                   conn.Execute("INSERT INTO Altnummern VALUES (3, 'Neumann')")
                   conn.Execute("INSERT INTO Altnummern VALUES (1, 'Doppelmann')")
                   conn.Close()

                   CallMain("ImportDBase")
                   Dim f = Application.OpenForms.OfType(Of frmDatei_DatenImport)().Single()
                   f.radAccess.Checked = True
                   Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                   ' The private file field and list filler are reached by reflection, so no file
                   ' dialog has to be answered.
                   GetType(frmDatei_DatenImport).GetField("ImportFile", flags).SetValue(f, source)
                   GetType(frmDatei_DatenImport).GetMethod("listAuswahlFill", flags).Invoke(f, Nothing)
                   Check.AreEqual("MNr|i.O.|i.O.|i.O.", String.Join("|", Enumerable.Range(0, 4).Select(Function(c) Cell(f.dgridFields, c, 0))), "Mitglieder is chosen first")
                   f.listAuswahl.SelectedItem = "Altdaten"
                   CallForm(f, "listAuswahlClick")
                   Dim rows = Enumerable.Range(0, f.dgridFields.Rows.Count).Select(Function(r) String.Join("|", Enumerable.Range(0, 4).Select(Function(c) Cell(f.dgridFields, c, r)))).ToList()
                   ' Traced: Nachname fits in type but "wird gekürzt", Ort has the "falsch" type,
                   ' and Hobby "fehlt!" in the target, with its other cells left empty.
                   Check.AreEqual("Nachname|i.O.|i.O.|wird gekürzt;Ort|i.O.|falsch|i.O.;Hobby|fehlt!||", String.Join(";", rows), "field check")

                   Dim shown = Answering(Sub() f.btnOK.Button1.PerformClick())
                   Check.IsTrue(shown.Contains("Datenimport|FERTIG!"), String.Join(vbLf, shown))
                   Dim rs As New ADODB.Recordset
                   DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT * FROM Mitglieder ORDER BY MNr")
                   ' The table holds the seed member plus the one Altdaten row.
                   Check.AreEqual(2, rs.RecordCount, "one member imported")
                   rs.MoveLast()
                   ' "Langnamigeborene-Meier" is cut to the target's 16 characters, which leaves
                   ' "Langnamigeborene".
                   Check.AreEqual("Langnamigeborene", CStr(rs.Fields("Nachname").Value), "name cut to the field")
                   Check.IsTrue(IsDBNull(rs.Fields("Ort").Value), "a field of other type is left out")
                   Check.AreEqual(Today, CDate(rs.Fields("Eintritt").Value), "entry date defaults to today")
                   rs.Close()
                   ' Own numbers: a free one is kept, a taken one gets a number after it.
                   f.listAuswahl.SelectedItem = "Altnummern"
                   CallForm(f, "listAuswahlClick")
                   Answering(Sub() f.btnOK.Button1.PerformClick())
                   ' Traced: numbers 1 to 3 are taken after Neumann keeps 3, so Doppelmann's 1
                   ' becomes 4.
                   Check.AreEqual("3|Neumann;4|Doppelmann", TestEnv.Rows("SELECT MNr, Nachname FROM Mitglieder WHERE MNr > 2 ORDER BY MNr"), "numbers")
               End Sub)
    End Sub

    Public Sub TestNeuerSpalteninhaltFollowsTheFieldType()
        InMain(Sub()
                   NewFileDatabase()
                   myfrmMain_Start.DBTabelle("Mitglieder")
                   ' The grid's column button opens the form for a new column content.
                   myfrmDB_DataGrid.btnColVal.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmMG_ColVal)().Single()
                   f.radPlus.Checked = True
                   f.coxFields.SelectedItem = "Ermäßigung"
                   f.TextBox1.Text = "5"
                   ' Plus mode adds the 5 to the first member's Ermäßigung. The preview shows the
                   ' result with two decimals and a decimal comma.
                   Check.AreEqual("5,00", f.laNew.Text, "currency is added and shown with cents")
                   f.coxFields.SelectedItem = KEYFIELDNAMES(KF_ORT)
                   f.TextBox1.Text = "Muster"
                   Check.AreEqual("stadt", f.laNew.Text, "text is replaced, here by the empty text")
               End Sub)
    End Sub

    Public Sub TestNeuerSpalteninhaltKeepsTheValueForTextThatIsNoNumber()
        InMain(Sub()
                   NewFileDatabase()
                   myfrmMain_Start.DBTabelle("Mitglieder")
                   myfrmDB_DataGrid.btnColVal.PerformClick()
                   Dim f = Application.OpenForms.OfType(Of frmMG_ColVal)().Single()
                   f.radErsetzen.Checked = True
                   f.coxFields.SelectedItem = "BeitragKTO"
                   Dim old = f.laOld.Text
                   Check.AreEqual("-120,00", old, "the first member's account")
                   ' "1x" is no number, so replace mode leaves the preview at the old value.
                   f.TextBox1.Text = "1x"
                   Check.AreEqual(old, f.laNew.Text, "preview keeps the value")
                   f.myOK.Button1.PerformClick()
                   ' The grid is read at row 1, in the column of the chosen field, after OK has
                   ' applied the change.
                   myfrmDB_DataGrid.ItemRow = 1
                   myfrmDB_DataGrid.ItemCol = f.coxFields.SelectedIndex
                   ' The value is formatted with two decimals, so it compares with the label text.
                   Check.AreEqual(old, Format(CDec(myfrmDB_DataGrid.ItemValue), "#0.00"), "value kept")
               End Sub)
    End Sub

    Public Sub TestToolArrangeTogglesTheButtonsBehindIt()
        InMain(Sub()
                   Dim items = myfrmMain_Start.Tools.Items.Cast(Of ToolStripItem)().ToList()
                   ' Every item that follows ToolArrange on the strip is toggled.
                   Dim behind = items.Skip(items.FindIndex(Function(i) i.Name = "ToolArrange") + 1).ToList()
                   Dim arrange = items.Single(Function(i) i.Name = "ToolArrange")
                   ' Mono's PerformClick does not reach the strip's ItemClicked, so the handler is
                   ' called as a click on the item calls it.
                   Dim click = Sub() CallMain("Tools_ItemClicked", myfrmMain_Start.Tools, New ToolStripItemClickedEventArgs(arrange))
                   click()
                   ' Available, not Visible, is checked; it is false after the first click and
                   ' true again after the second.
                   Check.IsTrue(behind.All(Function(i) Not i.Available), "first click hides them")
                   click()
                   Check.IsTrue(behind.All(Function(i) i.Available), "second click shows them")
               End Sub)
    End Sub

    Public Sub TestStatisticsGroupByFieldType()
        InMain(Sub()
                   NewFileDatabase()
                   ' Dates are grouped by year into steps of the given size, currency by value
                   ' steps, and text fields stay as they are in brackets.
                   Check.AreEqual("(YEAR(Geburtstag)\10)*10", AddDiffToField("Geburtstag", 10), "date: by years")
                   Check.AreEqual("([BeitragKTO]\5)*5", AddDiffToField("BeitragKTO", 5), "currency: by steps")
                   Check.AreEqual("[Ort]", AddDiffToField("Ort", 5), "text: as it is")
               End Sub)
    End Sub

    ''' <summary>Text for a quoted SQL string: every apostrophe is doubled, also the last of two.</summary>
    Public Sub TestDoubleQuoteDoublesTrailingApostrophes()
        ' "ab''" has two trailing apostrophes, and each one is doubled, which gives four.
        Check.AreEqual("ab''''", DoubleQuote("ab''"), "ab''")
    End Sub

    ''' <summary>A number longer than its format keeps all its digits (integer box stepped up from
    ''' 9999).</summary>
    Public Sub TestDecRightKeepsLongerNumber()
        ' The format "0000" has four digits, but 10000 keeps all five.
        Check.AreEqual("10000", Dec_Right(10000, "0000"), "10000")
    End Sub

    Public Sub TestHiddenStringsStayHidden()
        ' cls3Des decodes nothing: Decrypt catches its CryptographicException and gives "".
        Check.AreEqual("", Decrypt("Ip1WvUu3xFylYchk1fnhz0UFMYdIn7MQ"), "Decrypt")
        Check.AreEqual("", GloAppName, "GloAppName")
    End Sub
End Class
