' Builds a meter billing list for members: each meter reading is paired with an earlier reading,
' and the form computes consumption, days and cost from the meter type's prices. The results go
' into a 17-column DataTable that backs the grid. From there a run can be saved under a timestamp
' key in Zählerabrechnung, reloaded or deleted, added to or taken back from per-type cost columns
' of Mitglieder, flagged as billed, printed or exported to Excel. ShowAbrechnungsliste must fill
' the table before the other actions have rows to work on. The save button's caption acts as the
' mode, NewTable marks a fresh unsaved calculation, and GloAbrechnungsdatum carries the run key
' between saving, choosing a run and deleting it.
Imports ADODB
Imports System.Drawing.Printing
Imports System.Drawing.Text


Public Class frmZähler_Abrechnungsliste

    ''' <summary>
    ''' Shared data behind the grid; every method reads and writes its columns by position (0 MNr
    ''' through 16 abgerechnet), so the column order is a contract.
    ''' </summary>
    Private DTable As DataTable = New DataTable
    ''' <summary>
    ''' True after ShowAbrechnungsliste builds a new calculation for a member list; closing then
    ''' asks for confirmation until the run is saved.
    ''' </summary>
    Private NewTable As Boolean
    ''' <summary>
    ''' Print helper that holds font, page metrics and the optional file output for the printout.
    ''' </summary>
    Private MyPrint As clsPrintText = New clsPrintText
    ''' <summary>
    ''' Set by BeginPrint so the first PrintPage call resets its static row and page counters.
    ''' </summary>
    Private PrintInit As Boolean

    ''' <summary>
    ''' Restores location, print font and page settings under the "AB" keys; FormClosing writes them
    ''' back under the same keys.
    ''' </summary>
    Private Sub frmZähler_Abrechnungsliste_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SetHelpTopic(Me, "MenuZähler_Abrechnungen")
        SetControlFont(Me)

        Dim col As Short
        OptionGetLocation(Me, "")

        MyPrint.MyFontGet("AB")
        OptionGetDoc(PrintDocument1, "AB")

        ' Order fixed: 0 MNr, 1-2 names, 3 type, 4 meter ID, 5 meter name, 6-7 old/new date, 8-9
        ' old/new reading, 10 consumption, 11 days, 12 price per unit, 13 price per day, 14 tax
        ' factor, 15 cost, 16 billed flag.
        With DTable.Columns
            .Add(New DataColumn("MNr"))
            .Add(New DataColumn("Nachname"))
            .Add(New DataColumn("Vorname"))
            .Add(New DataColumn("Typ"))
            .Add(New DataColumn("ZID"))
            .Add(New DataColumn("Zähler"))
            .Add(New DataColumn("DatumAlt", Type.GetType("System.DateTime")))
            .Add(New DataColumn("DatumNeu", Type.GetType("System.DateTime")))
            .Add(New DataColumn("StandAlt", Type.GetType("System.Decimal")))
            .Add(New DataColumn("StandNeu", Type.GetType("System.Decimal")))
            .Add(New DataColumn("Verbrauch", Type.GetType("System.Decimal")))
            .Add(New DataColumn("Tage", Type.GetType("System.Int16")))
            .Add(New DataColumn("PreisProEinheit", Type.GetType("System.Decimal")))
            .Add(New DataColumn("PreisProTag", Type.GetType("System.Decimal")))
            .Add(New DataColumn("Steuer", Type.GetType("System.Decimal")))
            .Add(New DataColumn("Kosten", Type.GetType("System.Decimal")))
            .Add(New DataColumn("abgerechnet", Type.GetType("System.Boolean")))
        End With

        DGridAbrechnungen.DataSource = DTable
        With Me.DGridAbrechnungen
            ' Prices and cost are shown as currency; readings and consumption use one decimal.
            .Columns(12).DefaultCellStyle.Format = "c"
            .Columns(13).DefaultCellStyle.Format = "c"
            .Columns(15).DefaultCellStyle.Format = "c"
            .Columns(8).DefaultCellStyle.Format = "n1"
            .Columns(9).DefaultCellStyle.Format = "n1"
            .Columns(10).DefaultCellStyle.Format = "n1"
            For Each col In {0, 3, 4, 5, 6, 7, 11, 14}
                .Columns(col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Next col

            For Each col In {8, 9, 9, 10, 12, 13, 15}
                .Columns(col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next col
        End With

        ' Runs after binding, because SetColWidth needs the grid's columns to exist.
        SetColWidth()

        ComboFill()

    End Sub


    Private Sub frmZähler_Abrechnungsliste_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        MyPrint.MyFontPut("AB")
        OptionPutDoc(PrintDocument1, "AB")
        OptionPutLocation(Me, "")

    End Sub

    ''' <summary>
    ''' MNrNr(0) is a switch: 0 means elements 1 and up are member numbers to bill for one meter
    ''' type and reading date; nonzero means list all readings of that one member.
    ''' </summary>
    Friend Sub ShowAbrechnungsliste(Zählertyp As Integer, Abrechnungsdatum As Date, MNrNr() As Integer)
        Dim strSelect1 As String
        Dim strSelect2 As String
        Dim RecSet1 As Recordset = New Recordset
        Dim RecSet2 As Recordset = New Recordset
        Dim NewRow As DataRow


        DTable.Clear()

        ' An array holding only the switch element has no members, so the table stays empty and
        ' the form is not shown.
        If CShort(UBound(MNrNr)) = 0 Then Exit Sub
        ' The mapping below reads fields by position: MNr 0, names 1-2, the Zählertypen columns
        ' from 3 (4 type name, 5-7 prices and tax), then meter ID 8, meter name 9, date 10,
        ' reading 11, billed 12.
        strSelect1 = "SELECT Mitglieder.MNr, Nachname, Vorname, Zählertypen.*, Zähler.ID, Zähler.Zählername, Zählerstände.Ablesedatum, " _
            & "Zählerstände.Zählerstand, Zählerstände.abgerechnet " _
            & "FROM Zählertypen INNER JOIN ((Mitglieder INNER JOIN Zähler ON Mitglieder.MNr = Zähler.MNr) INNER JOIN " _
            & "Zählerstände ON Zähler.ID = Zählerstände.ZID) ON Zählertypen.ID = Zähler.Zählertyp "

        ' Starts at 1 because element 0 is the switch, not a member.
        For n As Short = 1 To UBound(MNrNr)
            If MNrNr(0) = 0 Then
                strSelect2 = strSelect1 & "WHERE Zählertypen.ID=" & Zählertyp _
                    & " AND Ablesedatum = " & If(GloServerSelected, "'" & DBDateToDBaseNorm(Abrechnungsdatum, True) & "'", DBDateToDBaseNorm(Abrechnungsdatum, False)) & " AND Mitglieder.MNr = " & MNrNr(n) _
                    & " ORDER BY Mitglieder.Nachname;"
                NewTable = True
            Else
                ' Member mode ignores type and date and sorts by reading; NewTable stays False, so
                ' closing does not warn.
                strSelect2 = strSelect1 & "WHERE Mitglieder.MNr = " & MNrNr(0) & " ORDER BY Zählerstand;"
                NewTable = False
            End If

            DBOpenADODBRecordSet(False, GloADOConn, RecSet1, strSelect2, False)
            ' No readings for this member: skip straight to closing the recordset and go on with
            ' the next member.
            If CShort(RecSet1.RecordCount) <= 0 Then GoTo Folgemonat

            Do
                NewRow = DTable.NewRow

                ' Copies the new reading's data; old date and reading (6, 8) are filled from the
                ' meter's history below.
                NewRow.Item(0) = RecSet1.Fields(0).Value
                NewRow.Item(1) = RecSet1.Fields(1).Value
                NewRow.Item(2) = RecSet1.Fields(2).Value
                NewRow.Item(3) = RecSet1.Fields(4).Value
                NewRow.Item(4) = RecSet1.Fields(8).Value
                NewRow.Item(5) = RecSet1.Fields(9).Value
                NewRow.Item(7) = RecSet1.Fields(10).Value
                NewRow.Item(9) = RecSet1.Fields(11).Value
                NewRow.Item(12) = RecSet1.Fields(5).Value
                NewRow.Item(13) = RecSet1.Fields(6).Value
                NewRow.Item(14) = RecSet1.Fields(7).Value

                ' All readings of this meter, highest first, so walking forward goes back in time
                ' by reading value.
                strSelect2 = "SELECT * FROM Zählerstände WHERE ZID = " & RecSet1.Fields(8).Value & " ORDER BY Zählerstand DESC"
                DBOpenADODBRecordSet(False, GloADOConn, RecSet2, strSelect2, False)

                ' With a single reading there is no earlier one, and the fallback below applies.
                If RecSet2.RecordCount > 1 Then
                    Do Until RecSet2.EOF
                        If RecSet2!Zählerstand = RecSet1!Zählerstand Then Exit Do
                        RecSet2.MoveNext()
                    Loop
                    ' Steps from the current reading to the next lower one; if the current reading
                    ' is the lowest, this reaches EOF and old values stay empty.
                    RecSet2.MoveNext()
                    ' Walks down to the first reading already flagged as billed; if none is
                    ' flagged, the lowest reading is taken.
                    Do Until RecSet2.EOF
                        If RecSet2!abgerechnet = True Then Exit Do
                        RecSet2.MoveNext()
                        If RecSet2.EOF Then
                            RecSet2.MovePrevious()
                            Exit Do
                        End If
                    Loop
                    If Not RecSet2.EOF Then
                        NewRow.Item(6) = RecSet2!Ablesedatum
                        NewRow.Item(8) = RecSet2!Zählerstand
                    End If
                End If

                'alter Zählerstand NULL und Anzahl der Tage bis zur Abrechnung ermitteln
                RecSet2.Close()
                ' No earlier reading: old equals new, so consumption and days both come out 0 and
                ' only a zero cost is left.
                If NewRow.Item(8) Is DBNull.Value Then
                    NewRow.Item(6) = NewRow.Item(7)
                    NewRow.Item(8) = NewRow.Item(9)
                End If

                ' Cost = (consumption × price per unit + days × price per day) × tax factor.
                ' Example: 1250.5 − 1200.5 = 50 units at 0.30 gives 15, plus 365 days at 0.10
                ' gives 36.5; 51.5 × 1.19 = 61.285.
                If NewRow.Item(9) IsNot DBNull.Value Then
                    NewRow.Item(10) = NewRow.Item(9) - NewRow.Item(8)
                    NewRow.Item(11) = DateDiff(DateInterval.Day, NewRow.Item(6), NewRow.Item(7))
                    NewRow.Item(15) = (NewRow.Item(10) * NewRow.Item(12) + NewRow.Item(11) * NewRow.Item(13)) * NewRow.Item(14)
                End If
                NewRow.Item(16) = RecSet1!abgerechnet

                DTable.Rows.Add(NewRow)
                RecSet1.MoveNext()
            Loop Until RecSet1.EOF
Folgemonat:
            RecSet1.Close()
        Next

        ' The title shows the row count, and the caption puts the button into save mode.
        Me.Text = DTable.Rows.Count & " Abrechnungen"
        Me.btnSavDel.Text = "Abrechnung speichern"

        Me.Show()

    End Sub

    Private Sub btnSavDel_Click(sender As Object, e As EventArgs) Handles btnSavDel.Click

        Dim r As Short
        Dim c As Short
        Dim RSet As Recordset = New Recordset

        DBOpenADODBRecordSet(False, GloADOConn, RSet, "SELECT * FROM Zählerabrechnung", False)

        ' The button caption is also the mode. Only a caption containing "speichern" saves;
        ' "Abrechnung löschen" deletes the run just saved, "Tabelle löschen" the run chosen in CoBox.
        If InStr(btnSavDel.Text, "speichern") > 0 Then
            'Abrechnung speichern ------------------------
            Dim Zeitstempel As String = Format(Date.Now, "dd.MM.yyyy HH:mm:ss")

            With DGridAbrechnungen

                For r = 0 To .RowCount - 1

                    RSet.AddNew()
                    ' The run key is the 19-character timestamp text. Reloading and deleting a chosen
                    ' run match on Left(CoBox.Text, 19), so this format and that length must stay in
                    ' step.
                    RSet.Fields(0).Value = Zeitstempel
                    ' Kept as the run key so the delete branch can find the rows just written.
                    GloAbrechnungsdatum = RSet.Fields(0).Value
                    RSet.Fields(1).Value = .Item(0, r).Value

                    ' Grid columns 3-16 go to table fields 2-15, and the names (1, 2) are not
                    ' stored; empty cells leave the field unset.
                    For c = 3 To .ColumnCount - 1
                        If Not .Item(c, r).Value Is DBNull.Value Then
                            RSet.Fields(c - 1).Value = .Item(c, r).Value
                        End If
                    Next

                    RSet.UpdateBatch(AffectEnum.adAffectAll)
                Next

            End With

            MessageBox.Show("Die Abrechnung ist in der Datenbank gespeichert.", "Abrechnung speichern", MessageBoxButtons.OK, MessageBoxIcon.Information)

            btnSavDel.Text = "Abrechnung löschen"
            ' Saved now, so closing no longer asks.
            NewTable = False

        Else

            ProgBar.Visible = True
            Do Until RSet.EOF
                ' Matches the run key from the last save or from the run chosen in CoBox.
                If RSet.Fields(0).Value = GloAbrechnungsdatum Then
                    ' gefunden --------
                    RSet.Delete()
                    RSet.Update()
                    ' After a delete, the scan restarts from the first record; r counts only
                    ' non-matching steps.
                    RSet.MoveFirst()
                Else
                    'nicht gefunden --------
                    RSet.MoveNext()
                    r += 1
                    ' The bar wraps every 100 steps because the total is not known in advance.
                    ProgBar.Value = r Mod 100
                End If
            Loop
            ProgBar.Visible = False

            MessageBox.Show("Die in der Datenbank gespeicherte Abrechnung ist gelöscht.", "Abrechnung löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)

            btnSavDel.Text = "Abrechnung speichern"
        End If

        ' Refreshes the list of stored runs so a new run appears or a deleted one disappears.
        ComboFill()

        RSet.Close()

    End Sub

    ''' <summary>
    ''' When NewTable is set, the close prompt defaults to No, so closing by default keeps the
    ''' unsaved calculation open.
    ''' </summary>
    Private Sub myCL_MyClick() Handles myCL.MyClick

        If NewTable Then
            If MessageBox.Show("Die Abrechnung wurde nicht gespeichert." &
                                vbCrLf & vbCrLf & "Ist das richtig?",
                                "Bearbeitung beenden", MessageBoxButtons.YesNo,
                                MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then Me.Close()
        Else
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Posts each row's cost into the member's column named after the meter type plus "kosten",
    ''' adding it, or subtracting it when checkRollBack is ticked, then sets the billed flags to
    ''' match.
    ''' </summary>
    Private Sub btnÜbernehmen_Click(sender As Object, e As EventArgs) Handles btnÜbernehmen.Click

        Dim Mnr As Integer
        Dim c As Short
        Dim r As Short
        Dim rollBack As Boolean
        Dim RSetM As Recordset
        Dim RSetZ As Recordset
        Dim Kosten As Decimal
        Dim NewKosten As Decimal
        Dim Info As String
        Dim Existiert As Boolean
        Dim LastFeldName As String = ""

        If DTable.Rows.Count = 0 Then Exit Sub

        ' Mitglieder auf Datenfelder "Zählertyp + kosten" prüfen
        RSetM = New Recordset
        DBOpenADODBRecordSet(False, GloADOConn, RSetM, "SELECT * FROM Mitglieder", False)

        For r = 0 To DTable.Rows.Count - 1
            ' The column check runs again only when the type differs from the previous row.
            If LastFeldName <> DTable.Rows(r).Item(3) & "kosten" Then
                LastFeldName = DTable.Rows(r).Item(3) & "kosten"
                Existiert = False

                ' The loop starts at field 1, so field 0 is never compared.
                For c = 1 To RSetM.Fields.Count - 1
                    If RSetM.Fields(c).Name = LastFeldName Then
                        Existiert = True
                    End If
                Next

                ' Aborts before any member is changed if any required cost column is missing.
                If Not Existiert Then
                    Info = "Die Datenübernahme ist nicht möglich." & vbCrLf & vbCrLf _
                        & "Bitte legen Sie mit ""Stammdaten"" > ""Datenfelder"" ein Datenfeld:" & vbCrLf _
                        & LastFeldName & " vom Datentyp ""Währung"" an."
                    MessageBox.Show(Info, "Verbrauchskosten übernehmen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    RSetM.Close()
                    Exit Sub
                End If
            End If
        Next
        RSetM.Close()

        'Daten übernehmen -----------------------------------------------------------
        rollBack = checkRollBack.Checked

        RSetZ = New Recordset

        ProgBar.Visible = True

        For r = 0 To DTable.Rows.Count - 1
            Mnr = DTable.Rows(r).Item(0)
            LastFeldName = DTable.Rows(r).Item(3) & "kosten"
            NewKosten = DTable.Rows(r).Item(15)

            ' Opens only the member's key and cost column for this row.
            DBOpenADODBRecordSet(False, GloADOConn, RSetM, "SELECT MNr, " & LastFeldName & " FROM Mitglieder WHERE MNr = " & Mnr, False)

            ' An empty cost column counts as 0.
            If RSetM.Fields(1).Value Is DBNull.Value Then
                Kosten = 0
            Else
                Kosten = RSetM.Fields(1).Value
            End If

            ' Example: stored 20.00 plus new 61.29 gives 81.29; taking back 61.29 from 61.29 gives
            ' 0.
            If rollBack Then
                Kosten = Kosten - NewKosten
            Else
                Kosten = Kosten + NewKosten
            End If

            ' A total of 0 is stored as NULL, not 0.
            If Kosten = 0 Then
                RSetM.Fields(1).Value = System.DBNull.Value
            Else
                RSetM.Fields(1).Value = Kosten
            End If

            RSetM.Update()

            RSetM.Close()

            ' Example: row index 4 of 10 gives (4 + 1) / 10 × 100 = 50.
            ProgBar.Value = (r + 1) / DTable.Rows.Count * 100

        Next

        btnSavDel.Text = "Abrechnung speichern"

        ProgBar.Visible = False

        ' Billed flags follow the direction: set when adding costs, cleared when taking them back.
        If rollBack Then
            Markieren(False)
        Else
            Markieren(True)
        End If


        Info = "Die Abrechnungen wurden übernommen." & vbCrLf & vbCrLf
        Info &= "Die Zähler wurden markiert als: """

        'DATENBANK MANIPULIEREN -----------------------

        If rollBack = True Then
            Markieren(False)
            Info &= "NICHT "
        Else
            Markieren(True)
        End If

        Info &= "abgerechnet""."

        MessageBox.Show(Info, "Abrechnungen übernehmen", MessageBoxButtons.OK, MessageBoxIcon.Information)

        ' aktualisieren
        If myfrmDB_DataGrid IsNot Nothing Then myfrmDB_DataGrid.AdapterFill()
        If myfrmDB_Maske IsNot Nothing Then myfrmDB_Maske.RequeryFieldValues()

        ComboFill()

    End Sub

    ''' <summary>
    ''' Lists each distinct run key stored in Zählerabrechnung; the placeholder text is replaced
    ''' when there are no runs.
    ''' </summary>
    Private Sub ComboFill()
        Dim RSet As Recordset = New Recordset

        CoBox.Text = "Bitte Datum wählen ..."
        DBOpenADODBRecordSet(True, GloADOConn, RSet, "SELECT Datum FROM Zählerabrechnung GROUP BY Datum;", False)

        If RSet.RecordCount = 0 Then CoBox.Text = "Keine Abrechnung gespeichert."

        CoBox.Items.Clear()

        Do Until RSet.EOF
            CoBox.Items.Add(RSet.Fields(0).Value)
            RSet.MoveNext()
        Loop

        RSet.Close()

    End Sub

    Private Sub CoBox_TextChanged(sender As Object, e As EventArgs) Handles CoBox.TextChanged

        Dim c As Short
        Dim RSet As Recordset = New Recordset
        Dim NewRow As DataRow

        ' Reacts only to a chosen list entry, not to the placeholder texts set by ComboFill.
        If Me.CoBox.SelectedIndex < 0 Then Exit Sub

        ' The first 19 characters are the timestamp run key written by the save branch.
        GloAbrechnungsdatum = Strings.Left(CoBox.Text, 19)
        Call Mid(CoBox.Text, 21)
        'Momentan nur alle Felder QueryZähler("")
        DBOpenADODBRecordSet(False, GloADOConn, RSet, GetQueryZähler(""), False)
        DTable.Clear()

        Do Until RSet.EOF
            NewRow = DTable.NewRow
            For c = 0 To 2
                NewRow.Item(c) = RSet.Fields(c).Value
            Next

            ' Query fields 3 and 4 are skipped; fields 5-18 fill table columns 3-16.
            For c = 3 To 16
                NewRow.Item(c) = RSet.Fields(c + 2).Value
            Next

            DTable.Rows.Add(NewRow)
            RSet.MoveNext()
        Loop

        RSet.Close()

        Me.Text = DTable.Rows.Count & " Abrechnungen gespeichert am: " & Me.CoBox.Text
        ' In this mode the delete branch removes the chosen run.
        btnSavDel.Text = "Tabelle löschen"

    End Sub

    ''' <summary>
    ''' Only a checked option button has an effect; with neither checked, nothing changes.
    ''' </summary>
    Private Sub btnMarkieren_Click(sender As Object, e As EventArgs) Handles btnMarkieren.Click

        If radTRUE.Checked Then Markieren(True)
        If radFALSE.Checked Then Markieren(False)

    End Sub

    ''' <summary>
    ''' Sets the billed flag on every stored reading of each row's meter after the old date up to
    ''' the new date, then mirrors it in column 16.
    ''' </summary>
    Private Sub Markieren(abgerechnet As Boolean)
        Dim r As Short
        Dim ZID As Integer
        Dim DatumAlt As String
        Dim DatumNeu As String
        Dim SQLString As String
        Dim RecSet As Recordset = New Recordset

        For r = 0 To DTable.Rows.Count - 1
            ZID = DTable.Rows(r).Item(4)
            ' Server connections get the date quoted as a string; otherwise the normalised literal
            ' is used as returned.
            DatumAlt = If(GloServerSelected, "'" & DBDateToDBaseNorm(DTable.Rows(r).Item(6), True) & "'", DBDateToDBaseNorm(DTable.Rows(r).Item(6), False))
            DatumNeu = If(GloServerSelected, "'" & DBDateToDBaseNorm(DTable.Rows(r).Item(7), True) & "'", DBDateToDBaseNorm(DTable.Rows(r).Item(7), False))
            ' The old date is excluded, so the previously billed reading keeps its flag. When old
            ' equals new (no earlier reading), the range is empty and only the table row changes.
            SQLString = "SELECT * FROM Zählerstände WHERE ZID = " & ZID _
                & " AND (Ablesedatum > " & DatumAlt _
                & " AND Ablesedatum <= " & DatumNeu & ");"

            DBOpenADODBRecordSet(False, GloADOConn, RecSet, SQLString, False)

            Do Until RecSet.EOF
                RecSet.Fields("abgerechnet").Value = abgerechnet
                RecSet.UpdateBatch(AffectEnum.adAffectAll)
                RecSet.MoveNext()
            Loop

            RecSet.Close()

            DTable.Rows(r).Item(16) = abgerechnet

        Next

        ' The table now differs from any stored run, so the button returns to save mode.
        btnSavDel.Text = "Abrechnung speichern"
    End Sub


    Private Sub DGridAbrechnungen_Resize(sender As Object, e As EventArgs) Handles DGridAbrechnungen.Resize

        SetColWidth()

    End Sub

    Private Sub SetColWidth()
        ' A resize can fire before Load binds the table, when there are no columns yet.
        If DGridAbrechnungen.Columns.Count = 0 Then Exit Sub
        ' Seventeen equal columns less 3 pixels each; for example, a width of 1020 gives 60 − 3 =
        ' 57.
        Dim CWidth As Short = (DGridAbrechnungen.Width) / 17 - 3
        For n As Short = 0 To 16
            DGridAbrechnungen.Columns(n).Width = CWidth
        Next
    End Sub

    Private Sub btnPageSetUp_Click(sender As Object, e As EventArgs) Handles btnPageSetUp.Click
        PrintPageSetupDialog(PrintDocument1)
    End Sub

    Private Sub btnFont_Click(sender As Object, e As EventArgs) Handles btnFont.Click
        MyPrint.MyFontDialog()
    End Sub

    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click

        PrintDocument1.PrinterSettings.PrintRange = Printing.PrintRange.AllPages

        ' In file mode, the preview run writes through MyPrint's file, which must be opened before
        ' and closed after.
        If checkDatei.Checked Then
            If MyPrint.FileOpen() Then
                PrintPreviewDialog1.ShowDialog()
                MyPrint.FileClose()
            End If
        Else
            PrintPreviewDialog1.ShowDialog()
        End If

    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            PrintDialog1.Document.PrintController = New Printing.StandardPrintController      ' to the printer, whatever controller a preview or the print dialog left on the document
            ' Prints one copy per Print call. Each call raises BeginPrint again, so each copy
            ' restarts at row 0 and page 1. The user's copy count is restored afterwards.
            Dim Kopien As Short = PrintDialog1.PrinterSettings.Copies
            PrintDialog1.PrinterSettings.Copies = 1
            For n = 1 To Kopien
                PrintDialog1.Document.Print()
            Next
            PrintDialog1.PrinterSettings.Copies = Kopien
        End If
    End Sub

    Private Sub checkDatei_CheckStateChanged(sender As Object, e As EventArgs) Handles checkDatei.CheckStateChanged
        ' Direct printing is blocked in file mode; output then goes only through the preview.
        btnPrint.Enabled = Not checkDatei.Checked
    End Sub

    Private Sub PrintDocument1_BeginPrint(sender As Object, e As PrintEventArgs) Handles PrintDocument1.BeginPrint
        PrintInit = True
    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Static, so the row index and page number carry over between PrintPage calls of one print
        ' job.
        Static PageRowMax As Short
        Static F As Short
        Static r As Short

        If Me.DGridAbrechnungen.Rows.Count = 0 Then Exit Sub
        '--------------------------------------------------

        MyPrint.e = e
        MyPrint.PrintToFile = checkDatei.Checked

        If PrintInit Then
            MyPrint.PrintDoc = PrintDocument1

            r = 0
            F = 1
            ' Each record takes four lines (a blank line and three data lines). Example: 1000 / 20
            ' = 50 lines, 50 \ 4 = 12, minus 1 gives 11 records per page.
            PageRowMax = ((MyPrint.DocH \ MyPrint.LineH) \ 4) - 1

            PrintInit = False
        End If

        MyPrint.NewPage()
        MyPrint.OType = ""

        With Me.DGridAbrechnungen
            MyPrint.FStyle = FontStyle.Bold
            ' The header row spans date (10 characters wide), centred title (the rest of the
            ' width) and page number (10 characters wide).
            MyPrint.RectW = MyPrint.ChrW * 10
            MyPrint.TAlign = "Left"
            MyPrint.Print(Today.ToShortDateString)

            MyPrint.RectW = MyPrint.DocW - MyPrint.ChrW * 20
            MyPrint.TAlign = "Center"
            MyPrint.Print(Text)

            MyPrint.RectW = MyPrint.ChrW * 10
            MyPrint.TAlign = "Right"
            MyPrint.Print("Seite " & Str(F))

            MyPrint.DrawL(MyPrint.MarginL, MyPrint.MarginT + MyPrint.ChrH, MyPrint.DocW, 0)

            ' Six columns of one sixth of the page; the three header lines label the three data
            ' lines of each record.
            MyPrint.RectW = MyPrint.DocW / 6
            MyPrint.NewLine(2)

            MyPrint.FStyle = FontStyle.Bold
            MyPrint.TAlign = "Left"
            MyPrint.Print(.Columns(1).HeaderText)
            MyPrint.Print(.Columns(3).HeaderText)
            MyPrint.TAlign = "Right"
            MyPrint.Print(.Columns(6).HeaderText)
            MyPrint.Print(.Columns(8).HeaderText)
            MyPrint.Print(.Columns(12).HeaderText)
            MyPrint.Print(.Columns(15).HeaderText)

            MyPrint.NewLine(1)
            MyPrint.TAlign = "Left"
            MyPrint.Print(.Columns(2).HeaderText)
            MyPrint.Print(.Columns(4).HeaderText)
            MyPrint.TAlign = "Right"
            MyPrint.Print(.Columns(7).HeaderText)
            MyPrint.Print(.Columns(9).HeaderText)
            MyPrint.Print(.Columns(13).HeaderText)
            MyPrint.Print(.Columns(16).HeaderText)

            MyPrint.NewLine(1)
            MyPrint.TAlign = "Left"
            MyPrint.Print(.Columns(0).HeaderText)
            MyPrint.Print(.Columns(5).HeaderText)
            MyPrint.TAlign = "Right"
            MyPrint.Print(.Columns(11).HeaderText)
            MyPrint.Print(.Columns(10).HeaderText)
            MyPrint.Print(.Columns(14).HeaderText)

            MyPrint.FStyle = FontStyle.Regular
            ' Pages break when r reaches a multiple of PageRowMax; with 11, rows 0-10 fill page 1.
            Do
                MyPrint.NewLine(2)
                MyPrint.OType = ""

                MyPrint.TAlign = "Left"
                MyPrint.FStyle = FontStyle.Bold
                MyPrint.Print(.Item(1, r).Value)
                MyPrint.FStyle = FontStyle.Regular
                MyPrint.Print(.Item(3, r).Value)

                MyPrint.TAlign = "Right"
                MyPrint.OType = "Date"
                MyPrint.Print(.Item(6, r).Value)
                MyPrint.OType = "Decimal"
                MyPrint.Print(.Item(8, r).Value)
                MyPrint.Print(.Item(12, r).Value)
                MyPrint.OType = "Currency"
                MyPrint.FStyle = FontStyle.Bold
                MyPrint.Print(.Item(15, r).Value)
                MyPrint.OType = ""

                MyPrint.NewLine(1)

                ' Bold is still set from the cost cell, so the first name prints bold like the
                ' surname.
                MyPrint.TAlign = "Left"
                MyPrint.Print(.Item(2, r).Value)
                MyPrint.FStyle = FontStyle.Regular
                MyPrint.Print(.Item(4, r).Value)

                MyPrint.TAlign = "Right"
                MyPrint.OType = "Date"
                MyPrint.Print(.Item(7, r).Value)
                MyPrint.OType = "Decimal"
                MyPrint.Print(.Item(9, r).Value)
                MyPrint.OType = "Currency"
                MyPrint.Print(.Item(13, r).Value)
                MyPrint.FStyle = FontStyle.Bold
                MyPrint.OType = ""
                ' Prints the billed flag as "ja" or "nein".
                If .Item(16, r).Value Then
                    MyPrint.Print("ja")
                Else
                    MyPrint.Print("nein")
                End If
                MyPrint.FStyle = FontStyle.Regular

                MyPrint.NewLine(1)
                MyPrint.TAlign = "Left"
                MyPrint.Print(.Item(0, r).Value)
                MyPrint.Print(.Item(5, r).Value)

                MyPrint.TAlign = "Right"
                MyPrint.OType = "Integer"
                MyPrint.Print(.Item(11, r).Value)
                MyPrint.OType = "Decimal"
                MyPrint.Print(.Item(10, r).Value)
                MyPrint.Print(.Item(14, r).Value)

                r += 1

            Loop Until (r Mod PageRowMax) = 0 Or r = .Rows.Count

            F += 1

            ' Another page is requested while rows remain.
            If r < .Rows.Count Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If

        End With

        ' In file mode, each finished page is also written to the file.
        If checkDatei.Checked Then MyPrint.FileWrite()

    End Sub

    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click

        Dim xlWks As Microsoft.Office.Interop.Excel.Worksheet = Nothing

        Dim SQLString = GetQueryZähler("")

        ' If both boxes are ticked, the later assignment wins.
        If chPlusAdresse.Checked Then SQLString = GetQueryZähler("+")
        If chPlusDS.Checked Then SQLString = GetQueryZähler("++")

        If SQLString = "" Then Exit Sub

        If StartExcelFailed(xlWks) Then Exit Sub

        ExportQueryToExcelSheet(SQLString, xlWks, Me.Text)
        ' Drops the worksheet reference once the export is done.
        xlWks = Nothing

    End Sub


End Class
