' Collects a member's payments or donations into the work table Zuwendungen, then turns them into
' a semicolon-separated mail-merge file. The table is emptied when the form loads, and rows come
' from three sources, one per tab: the collection runs picked in the Einzugsparameter grid, the
' Kassenbuch bookings of one Position over a range of Abschnitte, or a SEPA XML or DTAUS debit
' file. Test runs the chosen source with zufügen False, which only counts matches into
' laCountSingle and so enables Add. Add repeats the run with inserts and resets the count. The
' editor button builds the text with DataCollection, shows it, and can write it to the chosen
' file.
Imports System.IO
Imports MySql.Data.MySqlClient

Public Class frmKB_Spenden
    Inherits System.Windows.Forms.Form

    Private SpendRSet As New ADODB.Recordset
    Private PrintFile As System.IO.StreamWriter
    Private OleDBAdapter As New OleDb.OleDbDataAdapter
    Private MySQLAdapter As New MySqlDataAdapter
    Private MyDataset As New DataSet

    ''' <summary>
    ''' Holds all Abschnitt rows ordered by NameI descending for the form's lifetime. ComboFill
    ''' reads names from it and AddPosition turns the selected names back into IDs, so it must stay
    ''' open until FormClosing.
    ''' </summary>
    Private adoRSetAB As New ADODB.Recordset             'RecordSet Abschnitte

    ''' <summary>
    ''' Runs parallel to FieldsName, one entry per Mitglieder column. A 1 puts the column in the
    ''' output list liAusgeben and a 0 leaves it in liDBFields.
    ''' </summary>
    Private FieldsMarker() As Int16
    Private FieldsName() As String
    ''' <summary>
    ''' Records the mode passed to DetailRechnung.
    ''' </summary>
    Private Rechnung As Boolean
    ''' <summary>
    ''' Output text built by DataCollection and read afterwards by btnEditor_Click, which shows and
    ''' saves it.
    ''' </summary>
    Private SerienbriefDaten As String = ""

    ''' <summary>
    ''' Switches the form between detailed invoices (Detail True) and donation receipts before
    ''' showing it. It changes the captions, the default file name and the check-box defaults.
    ''' </summary>
    Friend Sub DetailRechnung(ByVal Detail As Boolean)
        Dim Haeder1 As String
        Rechnung = Detail
        If Detail Then
            Haeder1 = "Zahlungen"
            Me.Text = "Detaillierte Rechnung mit Zahlungseingängen"
        Else
            Haeder1 = "Zuwendungen"
            Me.Text = "Zuwendungsbestätigungen(Spendenbescheinigungen)"
        End If
        Me.laHaeder1.Text = Haeder1 + " aus folgenden Quellen entnehmen:"
        Me.laHaeder3.Text = "Ausgewählte " + Haeder1 + " in Datei ausgeben:"
        Me.laCount.Text = Haeder1 + ":"
        ' Only the file name uses a separate word in invoice mode: Detail True gives "Rechnung
        ' Details.txt", while receipts reuse Haeder1 and give "Zuwendungen.txt", both in the
        ' database folder.
        If Detail Then
            Haeder1 = "Rechnung Details"
        End If
        Me.texFName.Text = PathNameShort(PathName(GloDBLocalOrServer) + Haeder1) + ".txt"
        ' Receipts default to star padding and amounts in words, and leave out members without
        ' payments. Invoices invert all three.
        Me.checkStern.Checked = Not Detail
        Me.checkText.Checked = Not Detail
        Me.checkOhneZahlungen.Checked = Detail
        Me.Show()
    End Sub

    ''' <summary>
    ''' Restores saved settings, fills the Position and book lists, and prepares the field lists. It
    ''' also empties Zuwendungen, so each opening of the form starts a fresh collection.
    ''' </summary>
    Private Sub frmKB_Spenden_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetHelpTopic(Me, "MenuKBuch_Spenden")
        SetControlFont(Me)
        Dim toolTip1 As New ToolTip

        toolTip1.SetToolTip(liDBFields, "Datenfelder des Mitgliedsdatensatzes")
        toolTip1.SetToolTip(liAusgeben, "Ausgewählte Datenfelder")
        toolTip1.SetToolTip(btnEditor, "... anzeigen und in Datei speichern.")

        Dim I As Int16
        OptionGetLocation(Me, "")
        myMaxZeil.MyText = OptionGet("KB_Spenden_MaxZ")
        ' A missing option falls back to 20 payment columns per letter.
        If myMaxZeil.MyText = "" Then myMaxZeil.MyText = "20"

        Dim adoRSet As New ADODB.Recordset                   'RecordSet damit
        Dim adoRSetPos As New ADODB.Recordset             'RecordSet Positionen
        ' Name, first name, street, postcode and city are marked as output fields below, so all
        ' five key fields must be known. Otherwise the form stays unfilled.
        If GloKeyF(KF_NAC) < 0 Or GloKeyF(KF_VOR) < 0 Or GloKeyF(KF_STR) < 0 _
        Or GloKeyF(KF_PLZ) < 0 Or GloKeyF(KF_ORT) < 0 Then Exit Sub


        'Abschnitte----------------------------------------------------------------

        Dim haus As String
        Dim posName As String

        ' Takes the Positions in the budget plan of the current Abschnitt, in the plan's Folge
        ' order, for the list on the Kassenbuch tab.
        haus = "SELECT * FROM Haushaltsplan " _
        & "WHERE (Abschnitt=" & GloKBAbschnitt & ") ORDER BY Folge;"
        DBOpenADODBRecordSet(True, GloADOConn, adoRSet, haus, False)

        listPos.Items.Clear()
        DBOpenADODBRecordSet(True, GloADOConn, adoRSetPos, "SELECT * FROM [Position]", False)
' Loops over the plan rows with labels. The first row is read before EOF is tested.
Bezeichnung:
        posName = ID_to_Name(adoRSetPos, adoRSet.Fields("Position").Value)
        ' Position names starting with "#" or "." are not offered for selection.
        If Microsoft.VisualBasic.Left(posName, 1) <> "#" And Microsoft.VisualBasic.Left(posName, 1) <> "." Then _
            listPos.Items.Add(posName)
        adoRSet.MoveNext()
        If adoRSet.EOF Then GoTo Ende
        GoTo Bezeichnung

Ende:
        adoRSet.Close()
        adoRSetPos.Close()
        ' Kept open in the field adoRSetAB, unlike the other record sets here, which are closed at
        ' once.
        DBOpenADODBRecordSet(False, GloADOConn, adoRSetAB, "SELECT * FROM Abschnitt " _
        & "ORDER BY NameI DESC", False)
        'Füllen der Abschnittslisten
        ComboFill(coxBücherVon)
        ComboFill(coxBücherBis)
        'Aufschlagen der Bücher
        listPos.SelectedIndex = Val(OptionGet("KB_Spenden_PosInd"))
        coxBücherVon.SelectedIndex = Val(OptionGet("KB_Spenden_VonInd"))
        coxBücherBis.SelectedIndex = Val(OptionGet("KB_Spenden_BisInd"))


        ' Shows how many members the current selection query returns.
        radAuswahlSet()

        Dim Fields As String()

        'Initialisierung der Feldernamen und Marker----------------
        DBOpenADODBRecordSet(True, GloADOConn, adoRSet, "SELECT * FROM Mitglieder", False)
        ' Both arrays are sized to the Mitglieder column count, so the marker index equals the
        ' column index.
        ReDim FieldsMarker(adoRSet.Fields.Count - 1)
        ReDim FieldsName(adoRSet.Fields.Count - 1)
        For I = 0 To adoRSet.Fields.Count - 1
            FieldsName(I) = adoRSet.Fields(I).Name
        Next I
        adoRSet.Close()
        ' The stored list has the form " 3, 7,0", as written in FormClosing. Val ignores the
        ' leading blanks. Only indices from 1 to the last column are taken, so the closing 0 and
        ' column 0 are never marked from here.
        Fields = Split(OptionGet("KB_Spenden_Fields"), ",")
        For I = 0 To UBound(Fields)
            If Val(Fields(I)) > 0 And Val(Fields(I)) <= UBound(FieldsMarker) Then FieldsMarker(Fields(I)) = 1
        Next I

        ' Salutation and title are marked when their key fields exist (index above 0). The five
        ' required address fields are marked unconditionally.
        If GloKeyF(KF_ANR) > 0 Then FieldsMarker(GloKeyF(KF_ANR)) = 1
        If GloKeyF(KF_TIT) > 0 Then FieldsMarker(GloKeyF(KF_TIT)) = 1


        FieldsMarker(GloKeyF(KF_NAC)) = 1
        FieldsMarker(GloKeyF(KF_VOR)) = 1
        FieldsMarker(GloKeyF(KF_STR)) = 1
        FieldsMarker(GloKeyF(KF_PLZ)) = 1
        FieldsMarker(GloKeyF(KF_ORT)) = 1
        ' liDBFields has no selection at this point, so this call only builds both lists from the
        ' markers.
        FillFieldLists(liDBFields)

        ' Clears the work table, so every count and output row comes from additions made in this
        ' form session.
        DBExecuteCommand("DELETE FROM Zuwendungen", False, False)

        ' The collection runs come through the adapter that matches the chosen database: MySQL on
        ' the server, OLE DB locally.
        If GloServerSelected Then
            MySQLAdapterFill()
        Else
            OleDBAdapterFill()
        End If

        '------------------------------------------------------------------------------------------------
        'Achtung: Leider kann man die Spaltenbreite nicht bestimmen, indem man als Tabellenzugriffsname 
        '         den Inhalt der breitesten Spalte einsetzt. Siehe Hilfedatei. Geht sicher über 
        '         ColumnHeaderHeight, führt dann aber hier zu Anzeigeproblemen im DataGrid des Kassenbuches
        ' ------------------------------------------------------------------------------------------------

        Me.dgridPara.DataSource = MyDataset.Tables("Einzugsparameter")
        ' Column 0 holds the run ID that AddEinzüge reads, so it stays hidden. Column 1 is the
        ' date that Einzugsdaten writes into each row.
        Me.dgridPara.Columns.Item(0).Visible = False
        Me.dgridPara.Columns.Item(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Me.dgridPara.Columns.Item(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Me.dgridPara.Columns.Item(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ' Opens on the second tab, the Kassenbuch position source.
        Me.tabctrSpenden.SelectedTab = TabPage2

    End Sub

    ''' <summary>
    ''' Both book combos are filled from the shared adoRSetAB, so it is rewound first. The list
    ''' keeps its descending NameI order.
    ''' </summary>
    Private Sub ComboFill(ByVal coBox As ComboBox)
        coBox.Items.Clear()
        adoRSetAB.MoveFirst()
        Do
            coBox.Items.Add(adoRSetAB.Fields("NameI").Value)
            adoRSetAB.MoveNext()
        Loop Until adoRSetAB.EOF
        ' Preselects the first book. Load then overrides this with the saved index.
        coBox.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Opens its own OLE DB connection just for the fill and closes it afterwards. The rows stay in
    ''' MyDataset for the grid.
    ''' </summary>
    Private Sub OleDBAdapterFill()
        Dim DBOleDatConnection As New OleDb.OleDbConnection
        DBOpenMyOleDBConn(DBOleDatConnection, GloDBLocalOrServer)
        Dim OleDBCom1 As New OleDb.OleDbCommand
        OleDBCom1.Connection = DBOleDatConnection
        OleDBCom1.CommandText = "SELECT * FROM Einzugsparameter ORDER BY Datum DESC"
        OleDBAdapter.SelectCommand = OleDBCom1
        OleDBAdapter.Fill(MyDataset, "Einzugsparameter")
        DBOleDatConnection.Close()

    End Sub

    ''' <summary>
    ''' MySQL counterpart of OleDBAdapterFill, with the same query and target table name in
    ''' MyDataset.
    ''' </summary>
    Private Sub MySQLAdapterFill()
        Dim DBMySQLConnection As New MySqlConnection
        DBOpenMySQLConn(DBMySQLConnection, GloDBLocalOrServer, False, False)
        Dim MySQLCom1 As New MySqlCommand
        MySQLCom1.Connection = DBMySQLConnection
        MySQLCom1.CommandText = "SELECT * FROM Einzugsparameter ORDER BY Datum DESC"
        MySQLAdapter.SelectCommand = MySQLCom1
        MySQLAdapter.Fill(MyDataset, "Einzugsparameter")
        DBMySQLConnection.Close()

    End Sub

    ''' <summary>
    ''' Saves window position, selections and the marked output fields for the next opening.
    ''' </summary>
    Private Sub frmKB_Spenden_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Dim Haeder1 As String
        Dim I As Int16
        OptionPutLocation(Me, "")
        ' In single-record mode the count field is forced to 1, so saving it then would overwrite
        ' the user's real maximum.
        If checkSingleDS.Checked = False Then OptionPut("KB_Spenden_MaxZ", myMaxZeil.MyText)
        OptionPut("KB_Spenden_PosInd", CStr(listPos.SelectedIndex))
        OptionPut("KB_Spenden_VonInd", CStr(coxBücherVon.SelectedIndex))
        OptionPut("KB_Spenden_BisInd", CStr(coxBücherBis.SelectedIndex))

        Haeder1 = ""
        ' Writes each marked column index followed by a comma; Str adds a leading blank.
        For I = 0 To UBound(FieldsMarker)  'Change-out fields to string
            If FieldsMarker(I) = 1 Then Haeder1 = Haeder1 + Str(I) + ","
        Next I
        ' The trailing "0" closes the list. Load skips it because it accepts only indices above 0.
        Haeder1 = Haeder1 + "0"
        OptionPut("KB_Spenden_Fields", Haeder1)
        ' Errors from closing the record sets are ignored so that closing the form always
        ' finishes.
        On Error Resume Next
        SpendRSet.Close()
        adoRSetAB.Close()
    End Sub

    ''' <summary>
    ''' Adds or counts the records of every collection run selected in the grid. laCountSingle is
    ''' reset here and then summed by each Einzugsdaten call.
    ''' </summary>
    Private Sub AddEinzüge(ByVal zufügen As Boolean)
        Dim RowIndex As Int16
        Dim EinzugID As Int16

        If dgridPara.SelectedRows.Count = 0 Then Exit Sub
        laCountSingle.Text = "0"
        For RowIndex = 0 To dgridPara.SelectedRows.Count - 1
            ' The row index of the selected row is passed on so that Einzugsdaten can read that
            ' row's date in column 1.
            EinzugID = dgridPara.SelectedRows(CInt(RowIndex)).Cells(0).RowIndex
            Einzugsdaten(CInt(dgridPara.Item(0, EinzugID).Value), EinzugID, zufügen)
        Next RowIndex

    End Sub


    ''' <summary>
    ''' Reads all entries of one collection run and, when zufügen is set, copies each into
    ''' Zuwendungen. The run's date comes from the grid row dgridRInd, and the note comes from
    ''' texHinweis.
    ''' </summary>
    Private Sub Einzugsdaten(ByVal EinzugID As Integer, ByVal dgridRInd As Int16, ByVal zufügen As Boolean)
        Dim EinzugData As New ADODB.Recordset
        Dim Datum As String = ""
        Dim SQL As String = "SELECT * FROM Einzugsdaten WHERE Einzug=" & EinzugID & ";"
        DBOpenADODBRecordSet(True, GloADOConn, EinzugData, SQL, False)

        ' In test mode nothing is inserted, but the record count below is added all the same, so
        ' Test shows how many rows Add would create.
        If zufügen AndAlso EinzugData.RecordCount > 0 Then
            While Not EinzugData.EOF
                Datum = Format(dgridPara.Item(1, dgridRInd).Value, "yyyy-MM-dd")
                ' The second field of each Einzugsdaten row becomes the Zuwendungen ID and the
                ' fourth the amount. On the server a decimal comma is changed to a point, and
                ' quotes in the note are doubled for the SQL literal.
                SQL = "INSERT INTO Zuwendungen ([ID], [Datum], [Betrag], [Text]) VALUES (" _
                & EinzugData.Fields(1).Value & ",'" _
                & Datum & "','" _
                & If(GloServerSelected, Replace(EinzugData.Fields(3).Value, ",", "."), EinzugData.Fields(3).Value) & "','" _
                & Replace(texHinweis.Text, "'", "''") & "')"
                DBExecuteCommand(SQL, False, False)
                EinzugData.MoveNext()
            End While
        End If
        ' Accumulates across runs: two selected runs with 12 and 8 entries show 20.
        laCountSingle.Text = Str(Val(laCountSingle.Text) + EinzugData.RecordCount)
        ' The total is counted from the table after each run, so it includes earlier additions.
        laCountAll.Text = CountZuw()
        EinzugData.Close()


    End Sub

    ''' <summary>
    ''' Moves the selected field into the output list by marking it with 1.
    ''' </summary>
    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click
        If liDBFields.SelectedIndex >= 0 Then FillFieldLists(liDBFields, 1)
    End Sub


    ''' <summary>
    ''' Moves the selected field back to the available list by marking it with 0, the default Mark.
    ''' </summary>
    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click
        If liAusgeben.SelectedIndex >= 0 Then FillFieldLists(liAusgeben)
    End Sub

    ''' <summary>
    ''' Sets the marker of the selected field in Liste to Mark, then rebuilds both lists from
    ''' FieldsMarker. Output fields therefore always appear in Mitglieder column order, not in the
    ''' order they were chosen.
    ''' </summary>
    Private Sub FillFieldLists(ByVal Liste As ListBox, Optional ByVal Mark As Int16 = 0)
        Dim I As Int16
        Dim Selected As Integer = Liste.SelectedIndex
        Dim leftIndex As Integer
        Dim Field As String

        'Transfer any checked-off fields to the "Mark" fields
        If Selected > -1 Then
            Field = Liste.Items(Selected)
            ' The name is matched against every column, so each column with that name gets the new
            ' marker.
            If Field <> "" Then  'Leere Felder identifizieren
                For I = 0 To UBound(FieldsMarker)
                    If FieldsName(I) = Field Then FieldsMarker(I) = Mark
                Next I
            End If
        End If

        'Remove both lists and fill
        Selected = liDBFields.SelectedIndex
        ' Both selection positions are read after the marker change and restored after the
        ' rebuild. After a move, the same index then points to the following entry, which allows
        ' repeated clicks.
        leftIndex = liAusgeben.SelectedIndex

        liDBFields.Items.Clear()
        liAusgeben.Items.Clear()
        For I = 0 To UBound(FieldsMarker)
            If FieldsMarker(I) = 0 Then
                liDBFields.Items.Add(FieldsName(I))
            Else
                liAusgeben.Items.Add(FieldsName(I))
            End If
        Next I
        ' An index past the end of the shorter list is dropped and leaves no selection.
        If Selected > -1 And Selected < liDBFields.Items.Count Then liDBFields.SelectedIndex = Selected

        If leftIndex > -1 And leftIndex < liAusgeben.Items.Count Then liAusgeben.SelectedIndex = leftIndex

    End Sub


    ''' <summary>
    ''' Takes every Kassenbuch booking with a member number for the chosen Position in the range of
    ''' books between the two combos. Each booking whose member exists becomes a Zuwendungen row
    ''' when zufügen is set.
    ''' </summary>
    Private Sub AddPosition(ByVal zufügen As Boolean)
        Dim Position As Integer
        Dim SQLString As String
        Dim PosAdded As Int16
        Dim PosDouble As Int16
        Dim AbschnittsText As String

        Dim adoRSet As New ADODB.Recordset                 'RecordSet Positionen
        Dim adoRSetBew As New ADODB.Recordset             'RecordSet Abschnitt

        'Abschnitte----------------------------------------------------------------

        DBOpenADODBRecordSet(True, GloADOConn, adoRSet, "SELECT * FROM [Abschnitt]", False)
        ' The current Kassenbuch's name is used only as the caption of the not-found message.
        AbschnittsText = "Kassenbuch: " & ID_to_Name(adoRSet, GloKBAbschnitt)
        adoRSet.Close()

        DBOpenADODBRecordSet(True, GloADOConn, adoRSet, "SELECT * FROM [Position]", False)
        ' The Position is looked up by the text selected in listPos, which was filled from names
        ' in Load.
        Position = Name_to_ID(adoRSet, listPos.Text, False)
        adoRSet.Close()

        'Abschnitte-Anfang und Ende herausfinden
        'Zuerst die ID des Buches herausfinden.
        Dim Abschnitt_From As Integer
        Dim Abschnitt_To As Integer
        ' The books are identified by their IDs, so the BETWEEN below covers every Abschnitt ID
        ' from the lower to the higher one, including books whose names lie outside the two
        ' selections.
        Abschnitt_From = Name_to_ID(adoRSetAB, coxBücherVon.Text, False)
        Abschnitt_To = Name_to_ID(adoRSetAB, coxBücherBis.Text, False)
        'Falls er Reihenfolge vertauscht worden ist:
        If Abschnitt_From > Abschnitt_To Then
            Dim Abschnitt_Temp As Integer = Abschnitt_To
            Abschnitt_To = Abschnitt_From
            Abschnitt_From = Abschnitt_Temp
        End If

        ' Sorting by member and date groups each member's bookings in date order. Later inserts
        ' follow this order.
        SQLString = "SELECT [MNr], [Abschnitt], [Datum], [Position], [Betrag], [ID] " _
        & "FROM [Kassenbuch] " _
        & "WHERE [MNr] IS NOT NULL " _
        & "AND ([Abschnitt] BETWEEN " & Abschnitt_From & " AND " & Abschnitt_To & ") " _
        & "AND [Position] = " & Position & " ORDER BY [MNr], [Datum]"
        DBOpenADODBRecordSet(True, GloADOConn, adoRSetBew, SQLString, False)

        If adoRSetBew.RecordCount > 0 Then
            While Not adoRSetBew.EOF
                ' From here Position holds the booking's member number.
                Position = adoRSetBew.Fields(0).Value
                ' An empty result means no member with this number exists. The booking is
                ' reported, left out of PosAdded and skipped.
                If MitgliedPlusID(Position, False) = "" Then
                    MessageBox.Show("Zur Buchung vom " & adoRSetBew.Fields(2).Value & vbCrLf _
                        & vbCrLf & "wurde das Mitglied mit Nr." & Position & " nicht gefunden.", AbschnittsText, MessageBoxButtons.OK)
                    PosDouble += 1
                    GoTo Nextds
                End If

                If zufügen Then
                    ' IDBuchung keeps the Kassenbuch ID so DataCollection can fetch its
                    ' Verwendungszweck. The date goes as yyyy-MM-dd, which Access and the server
                    ' both read; the server takes the amount with a point, as frmKB_Maske sends it.
                    SQLString = "INSERT INTO Zuwendungen ([ID], [Datum], [Betrag], [Text], [IDBuchung]) VALUES (" & Position & ",'" _
                    & Format(adoRSetBew.Fields(2).Value, "yyyy-MM-dd") & "','" _
                    & If(GloServerSelected, Replace(adoRSetBew.Fields(4).Value, ",", "."), adoRSetBew.Fields(4).Value) & "','" _
                    & Replace(texHinweis.Text, "'", "''") & "'," _
                    & adoRSetBew.Fields(5).Value & ")"
                    DBExecuteCommand(SQLString, False, False)
                End If
                ' Counted in test mode as well, so Test reports the number of rows Add would
                ' insert.
                PosAdded += 1

Nextds:
                adoRSetBew.MoveNext()
            End While
        End If

        laCountSingle.Text = CStr(PosAdded)
        laCountAll.Text = CountZuw()
        adoRSetBew.Close()


    End Sub

    ''' <summary>
    ''' Returns the number of rows currently in Zuwendungen, shown in laCountAll after each
    ''' addition.
    ''' </summary>
    Private Function CountZuw()
        Dim adoRSet As New ADODB.Recordset
        DBOpenADODBRecordSet(False, GloADOConn, adoRSet, "SELECT * FROM Zuwendungen", False)
        CountZuw = adoRSet.RecordCount
        adoRSet.Close()
    End Function

    ''' <summary>
    ''' Only stores the chosen debit file path; AddLastschrift reads it.
    ''' </summary>
    Private Sub btnDTAUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDTAUS.Click
        OpenFileDialog1.Title = "Lastschriftdatei einlesen"
        OpenFileDialog1.Filter = "SEPA (*.xml)|*.xml|DTAUS (DTAUS*.*)|DTAUS*.*|Alle Dateien|*.*"
        OpenFileDialog1.InitialDirectory = PathName(GloDBLocalOrServer)
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            texDTAUS.Text = OpenFileDialog1.FileName
        End If

    End Sub

    Private Sub AddLastschrift(ByRef zufügen As Boolean)
        ' A path that does not exist does nothing and leaves the counters as they were.
        If Not System.IO.File.Exists(texDTAUS.Text) Then Exit Sub
        ' A path ending in "xml" in any case is read as SEPA. Every other file is read as DTAUS.
        If UCase(Microsoft.VisualBasic.Right(texDTAUS.Text, 3)) = "XML" Then
            AddSEPA(zufügen)
        Else
            AddDTAUS(zufügen)
        End If
    End Sub

    ''' <summary>
    ''' Reads a SEPA file record by record and matches each record to a member by the member number
    ''' in its ID. Exactly one match gives one Zuwendungen row dated with the header's due date. No
    ''' match or several matches ask whether to continue; Cancel ends the import.
    ''' </summary>
    Private Sub AddSEPA(ByVal zufügen As Boolean)
        Dim i As Integer
        Dim adoRSet As New ADODB.Recordset

        Dim SepaRec As SEPARecord
        Dim SepaHead As SEPAHeader
        Dim BetragString As String
        Dim DatumString As Date
        Dim MNrWert As Long
        Dim MNrBedingung As String

        ' Every string field of both structures is set before use, so the reader gets no unset
        ' strings.
        With SepaHead
            .BIC = ""
            .Erstellt = ""
            .Fällig = ""
            .File = ""
            .pain = ""
            .GläubigerID = ""
            .IBAN = ""
            .Name = ""
            .Verein = ""
            .Zweck = ""
            .Summe = ""
            .SeqType = ""
            .Anzahl = ""
        End With

        With SepaRec
            .Name = ""
            .ID = ""
            .Betrag = 0
            .Zweck = ""
            .BIC = ""
            .IBAN = ""
            .DOS = ""
        End With

        ' The exact bank-account match applies only to DTAUS, so its option is hidden for SEPA.
        checkGenau.Visible = False

        ' The reader is driven by command words: FILE sets the path, OPEN, HEADER fills SepaHead,
        ' READ fills SepaRec, and CLOSE comes at the end. This order is kept here.
        SEPA_GetRecord("FILE", SepaHead, SepaRec, texDTAUS.Text)
        SEPA_GetRecord("OPEN", SepaHead, SepaRec, "")
        SEPA_GetRecord("HEADER", SepaHead, SepaRec, "")

        ProgressBar1.Visible = True

        ' The loop ends when READ delivers a record with an empty name, taken as the end of the
        ' file.
        Do
            SEPA_GetRecord("READ", SepaHead, SepaRec, "")

            If SepaRec.Name <> "" Then
                ' Only a numeric ID reaches the SQL text. Any other ID gives the condition "1=0",
                ' which matches no member and leads to the not-found question.
                If Long.TryParse(Trim(SepaRec.ID), MNrWert) Then
                    MNrBedingung = "[MNr]=" & MNrWert
                Else
                    MNrBedingung = "1=0"
                End If
                DBOpenADODBRecordSet(True, GloADOConn, adoRSet, "SELECT * FROM Mitglieder " _
                & "WHERE " & MNrBedingung, False)
                ' A freshly opened ADO record set at BOF has no rows: the member was not found.
                If adoRSet.BOF Then
                    If MessageBox.Show(SepaRec.Name & vbCrLf & vbCrLf _
                    & "wurde nicht in der Datenbank gefunden.", _
                    "DTAUS:" + texDTAUS.Text, _
                    MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
                        adoRSet.Close()
                        Exit Do
                    End If
                Else
                    If adoRSet.RecordCount = 1 Then
                        If zufügen Then
                            ' All records share the due date from the file header.
                            DatumString = CDate(SepaHead.Fällig)
                            If GloServerSelected Then
                                ' The server expects a decimal point; the local database takes the
                                ' amount as it comes.
                                BetragString = Replace(SepaRec.Betrag, ",", ".")
                            Else
                                BetragString = SepaRec.Betrag
                            End If
                            DBExecuteCommand("INSERT INTO Zuwendungen ([ID], [Datum], [Betrag], [Text]) VALUES (" _
                            & adoRSet.Fields(0).Value & ",'" _
                            & Format(DatumString, "yyyy-MM-dd") & "','" _
                            & BetragString & "','" _
                            & Replace(texHinweis.Text, "'", "''") & "')", False, False)
                        End If
                        ' i counts the members matched exactly once, in test and add mode alike.
                        i = i + 1
                    Else
                        If MessageBox.Show(SepaRec.Name & vbCrLf & vbCrLf _
                        & "wurde mehrfach in der Datenbank gefunden.", _
                        "SEPA:" + texDTAUS.Text, _
                        MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
                            adoRSet.Close()
                            Exit Do
                        End If
                    End If
                End If
                adoRSet.Close()
            End If

            ' The total number of records is not known beforehand, so the bar only cycles from 0
            ' to 99.
            ProgressBar1.Value = i Mod 100
        Loop While SepaRec.Name <> ""

        SEPA_GetRecord("CLOSE", SepaHead, SepaRec, "")
        ' Shows the number of uniquely matched records, which enables Add after a test run.
        laCountSingle.Text = Str(i)
        laCountAll.Text = CountZuw()
        ProgressBar1.Visible = False

    End Sub

    ''' <summary>
    ''' Reads the ESuDS records given in a DTAUS file's header and matches each to a member by name.
    ''' With checkGenau it also matches by bank code and account. Doubles collects records not
    ''' found, found more than once, or left out after Cancel, and the count shown is ESuDS minus
    ''' Doubles.
    ''' </summary>
    Private Sub AddDTAUS(ByVal zufügen As Boolean)
        Dim Record As Int16
        Dim SQLString As String
        Dim SQLRecord As String
        Dim Index As Int16
        Dim Name1 As String, Name2 As String
        Dim adoRSet As New ADODB.Recordset
        Dim Doubles As Int16
        Dim Namenteile() As String

        ' Makes the exact bank-account match available for DTAUS.
        checkGenau.Visible = True

        Dim DTAusgabeInfo As DTAUSHeader
        Dim DTAusgabe As DTAUSRecord

        With DTAusgabeInfo
            .File = ""
            .ABLZ = ""
            .AVerN = ""
            .ADate = ""
            .AKto = ""
            .AEuro = ""
            .CZwck = ""
            .ESuDS = 0
            .ESuDM = 0
            .ESuKto = 0
            .ESuBLZ = 0
        End With

        With DTAusgabe
            .File = ""
            .CName = ""
            .CBLZ = ""
            .CKto = ""
            .CDM = 0
            .CiZwck = ""
        End With

        ' Header and record reader both get the same file path.
        DTAusgabeInfo.File = texDTAUS.Text
        DTAusgabe.File = texDTAUS.Text
        DTAUS_GetInfo(DTAusgabeInfo)
        DTAUS_GetRec("OPEN", DTAusgabe)
        SQLString = "SELECT * FROM Mitglieder WHERE"
        ProgressBar1.Visible = True
        ' ESuDS 0 skips the loop, so the progress division below never runs with a zero divisor.
        For Record = 1 To DTAusgabeInfo.ESuDS
            DTAUS_GetRec("READ", DTAusgabe)
            ' Records are matched only when the account and bank code key fields both exist.
            If GloKeyF(KF_KON) > 0 And GloKeyF(KF_BLZ) > 0 Then
                ' With checkGenau the query also requires the record's bank code and account
                ' number. The trailing AND joins the name condition appended below.
                If checkGenau.Checked Then
                    SQLRecord = SQLString + " " + KEYFIELDNAMES(KF_BLZ) + "='" + Replace(DTAusgabe.CBLZ, "'", "''") _
                    + "' AND " + KEYFIELDNAMES(KF_KON) + "='" + Replace(DTAusgabe.CKto, "'", "''") + "' AND"
                Else
                    ' Without checkGenau the query ends at WHERE, and the name condition follows
                    ' directly.
                    SQLRecord = SQLString
                End If

                'DTAUS.CName sollte jetzt das Kontoinhaberfeld sein. Prüfen ob Kontofeld
                'die Bedingung erfüllt, dass es mit "FÜR" beginnt
                If GloKeyF(KF_INH) > 0 Then
                    ' A purpose text starting with "FÜR" names the actual member, which replaces
                    ' the account holder's name. The name starts at character 5, after "FÜR ".
                    If Microsoft.VisualBasic.Left(DTAusgabe.CiZwck, 3) = "FÜR" Then
                        DTAusgabe.CName = Microsoft.VisualBasic.Mid(DTAusgabe.CiZwck, 5)
                        ' A leading member number is cut off up to the first blank: "42 Name,
                        ' Vorname" becomes "Name, Vorname".
                        If Val(DTAusgabe.CName) > 0 Then  'Löschen der Mitgliedsnummer
                            Index = InStr(DTAusgabe.CName, " ")
                            If Index > 0 Then DTAusgabe.CName = Microsoft.VisualBasic.Mid(DTAusgabe.CName, Index + 1)
                        End If
                    End If
                End If

                '  Trennung Vor- und Nachname --------------------------------
                Index = InStr(DTAusgabe.CName, ", ")
                ' Without ", " the whole text counts as the surname and no first name is searched.
                If Index = 0 Then
                    Name1 = DTAusgabe.CName
                    Name2 = ""
                Else
                    Name1 = Microsoft.VisualBasic.Left(DTAusgabe.CName, Index - 1)
                    ' The part after the comma keeps a leading blank, which Trim removes on the
                    ' next lines.
                    Name2 = Microsoft.VisualBasic.Mid(DTAusgabe.CName, Index + 1)
                End If
                Name1 = LCaseDTAUS(Trim(Name1))
                Name2 = LCaseDTAUS(Trim(Name2))
                '------------------------------------------------------------
                SQLRecord = SQLRecord & " " & KEYFIELDNAMES(KF_NAC) + " LIKE '" + Replace(Name1, "'", "''") + "%'"
                If Name2 <> "" Then SQLRecord = SQLRecord + " AND " + KEYFIELDNAMES(KF_VOR) + " LIKE '" + Replace(Name2, "'", "''") + "%'"
                DBOpenADODBRecordSet(True, GloADOConn, adoRSet, SQLRecord, False)
                If adoRSet.BOF Then
                    If MessageBox.Show(DTAusgabe.CName & vbCrLf & vbCrLf _
                    & "wurde nicht in der Datenbank gefunden.", _
                    "DTAUS:" + texDTAUS.Text, _
                    MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
                        ' Cancel counts the current and all remaining records as not taken: with
                        ' 50 records and Cancel at record 20, 31 are added.
                        Doubles += (DTAusgabeInfo.ESuDS - Record + 1)
                        adoRSet.Close()
                        Exit For
                    End If
                    Doubles = Doubles + 1
                Else
                    ' Only a single match is inserted. It adds nothing to Doubles, so it counts in
                    ' the shown total.
                    If adoRSet.RecordCount = 1 Then
                        If zufügen Then
                            ' The header date is taken as two-digit day, month and year and
                            ' rebuilt as day-month-20year before formatting. ddMMyy becomes
                            ' dd-MM-20yy.
                            DBExecuteCommand("INSERT INTO Zuwendungen ([ID], [Datum], [Betrag], [Text]) VALUES (" _
                            & adoRSet.Fields(0).Value & ",'" _
                            & Format(CDate(Microsoft.VisualBasic.Left(DTAusgabeInfo.ADate, 2) & "-" _
                                      & Microsoft.VisualBasic.Mid(DTAusgabeInfo.ADate, 3, 2) _
                                      & "-20" & Microsoft.VisualBasic.Right(DTAusgabeInfo.ADate, 2)), "yyyy-MM-dd") & "','" _
                            & If(GloServerSelected, Replace(DTAusgabe.CDM, ",", "."), DTAusgabe.CDM) & "','" _
                            & Replace(texHinweis.Text, "'", "''") & "')", False, False)
                        End If
                    Else
                        If MessageBox.Show(DTAusgabe.CName & vbCrLf & vbCrLf _
                        & "wurde mehrfach in der Datenbank gefunden.", _
                        "DTAUS:" + texDTAUS.Text, _
                        MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
                            Doubles += (DTAusgabeInfo.ESuDS - Record + 1)
                            adoRSet.Close()
                            Exit For
                        End If
                        Doubles = Doubles + 1
                    End If
                End If
                adoRSet.Close()
            End If

            ' Progress in percent: record 10 of 40 shows 25.
            ProgressBar1.Value = Record / DTAusgabeInfo.ESuDS * 100

        Next Record
        DTAUS_GetRec("CLOSE", DTAusgabe)
        laCountSingle.Text = Str(DTAusgabeInfo.ESuDS - Doubles)
        laCountAll.Text = CountZuw()
        ProgressBar1.Visible = False
    End Sub


    ''' <summary>
    ''' Runs the source of the open tab with zufügen False: it counts only, with no inserts.
    ''' </summary>
    Private Sub btnTest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTest.Click
        ' Tab 0 is collection runs, tab 1 Kassenbuch positions, and tab 2 the debit file. Other
        ' tabs do nothing.
        Select Case tabctrSpenden.SelectedIndex
            Case 0
                AddEinzüge(False)
            Case 1
                AddPosition(False)
            Case 2
                AddLastschrift(False)
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Runs the same source as Test, but inserts the matched rows.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Select Case tabctrSpenden.SelectedIndex
            Case 0
                AddEinzüge(True)
            Case 1
                AddPosition(True)
            Case 2
                AddLastschrift(True)
            Case Else
        End Select
        ' Clearing the count disables Add through laCountSingle_TextChanged, so the next addition
        ' needs a new test run.
        laCountSingle.Text = "0"
    End Sub

    ''' <summary>
    ''' Add is enabled and marked yellow only while the last run found rows to add.
    ''' </summary>
    Private Sub laCountSingle_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles laCountSingle.TextChanged
        If Val(laCountSingle.Text) > 0 Then
            btnAdd.Enabled = True
            btnAdd.BackColor = Color.Yellow
        Else
            btnAdd.Enabled = False
            btnAdd.BackColor = SystemColors.ButtonFace
        End If
    End Sub

    Private Sub btnFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFile.Click
        SaveFileDialog1.Title = "Textdatei als Adressdatei für Serienbriefe"
        SaveFileDialog1.Filter = "Zuwendungsdatei (*.TXT)|*.TXT"
        SaveFileDialog1.InitialDirectory = PathName(GloDBLocalOrServer)

        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            ' The path is kept in short form and turned back with PathNameLong when the file is
            ' written.
            texFName.Text = PathNameShort(SaveFileDialog1.FileName)
        End If

    End Sub

    ''' <summary>
    ''' Builds SerienbriefDaten: a header line, then data lines for each member of the current
    ''' selection. Each data line holds the output fields and that member's Zuwendungen rows. The
    ''' check boxes choose split columns (Auflösen) or combined lines, star padding, amounts in
    ''' words, dates, and one line per payment (SingleDS).
    ''' </summary>
    Private Sub DataCollection()
        Dim adoRSet As New ADODB.Recordset
        Dim adoRSetQ As New ADODB.Recordset
        Dim adoRSetV As New ADODB.Recordset

        Dim SQLStringQ As String
        Dim SQLStringS As String

        Dim MitgliedCount As Int32
        Dim ZwText As String
        Dim Zusammen As String
        Dim Zeile As String

        Dim IDBuchung As Integer

        Dim MaxZeilen As Int16
        Dim I As Int16
        Dim MitgliedMax As Int16

        SerienbriefDaten = ""

        ' MaxZeilen sets how many payment column groups the header gets.
        MaxZeilen = CShort(myMaxZeil.MyText)
        ' Both queries get the member's first field appended as the Zuwendungen ID.
        SQLStringS = "SELECT SUM(Betrag) FROM Zuwendungen WHERE ID="
        SQLStringQ = "SELECT * FROM Zuwendungen WHERE ID="

        MitgliedCount = 0

        ZwText = ""
        Zusammen = ""

        ' The header starts with the output field names, joined by ";".
        If liAusgeben.Items.Count > 0 Then
            ZwText = liAusgeben.Items(0)
            For I = 1 To liAusgeben.Items.Count - 1
                ZwText = ZwText + ";" & liAusgeben.Items(I)
            Next I
        End If

        'Überschrift
        SerienbriefDaten += ZwText

        If Not checkSingleDS.Checked Then
            ' Split mode adds Summe, optional InWorten and Zweck columns; otherwise the sum goes
            ' into one Summenzeile column. Single-record mode has no sum columns.
            If checkAuflösen.Checked Then
                SerienbriefDaten += ";Summe"
                If checkText.Checked Then SerienbriefDaten += ";InWorten"
                SerienbriefDaten += ";Zweck"

            Else
                SerienbriefDaten += ";Summenzeile"
            End If
        End If

        ' One group per payment slot. With two fields, MaxZeilen 2 and no split mode the header
        ' reads "Name;Ort;Summenzeile;Zeile1;Zeile2".
        For I = 1 To MaxZeilen
            If checkAuflösen.Checked Then
                SerienbriefDaten += ";Betrag" & LTrim(Str(I))
                If checkText.Checked Then SerienbriefDaten += ";InWorten" & LTrim(Str(I))
                If checkDatum.Checked Then SerienbriefDaten += ";Datum" & LTrim(Str(I))
                SerienbriefDaten += ";Zweck" & LTrim(Str(I))
                SerienbriefDaten += ";Verwendungszweck" & LTrim(Str(I))
            Else
                SerienbriefDaten += ";Zeile" & LTrim(Str(I))
            End If
        Next I
        SerienbriefDaten += vbCrLf


        ' Uses the same selection query as the member count on the form.
        OpenMitglRecordSet(adoRSet)
Schleife1:
        ' Labels loop over the selected members until EOF.
        If Not adoRSet.EOF Then
            ZwText = ""
            If liAusgeben.Items.Count > 0 Then
                ' The first field is written unformatted. Each further field follows a ";", and
                ' currency fields are formatted with a null shown as zero.
                ZwText = "" & adoRSet.Fields(liAusgeben.Items(0)).Value
                For I = 1 To liAusgeben.Items.Count - 1
                    If adoRSet.Fields(liAusgeben.Items(I)).Type = ADODB.DataTypeEnum.adCurrency Then
                        ZwText += ";"
                        If adoRSet.Fields(liAusgeben.Items(I)).Value Is DBNull.Value Then
                            ZwText += Format(0, "currency")
                        Else
                            ZwText = ZwText + Format(adoRSet.Fields(liAusgeben.Items(I)).Value, "currency")
                        End If
                    Else
                        ZwText += ";" & adoRSet.Fields(liAusgeben.Items(I)).Value
                    End If
                Next I
            End If

            'Erstes Auslesen um das Maximum zu finden
            DBOpenADODBRecordSet(True, GloADOConn, adoRSetV, SQLStringS & adoRSet.Fields(0).Value, False)
            ' A null sum means the member has no Zuwendungen rows; those members are handled in
            ' the Else branch.
            If Not adoRSetV.Fields(0).Value Is DBNull.Value Then
                If Not checkSingleDS.Checked Then
                    SerienbriefDaten += ZwText
                    Dim DouBetrag As Decimal
                    DouBetrag = adoRSetV.Fields(0).Value
                    Zeile = Format(DouBetrag, "currency")
                    If checkStern.Checked Then
                        ' Star padding fills the amount on the left to 14 characters: a
                        ' 9-character amount gets 5 stars.
                        If Len(Zeile) > 0 Then Zeile = StrDup(14 - Len(Zeile), "*") & Zeile
                    End If
                    If checkAuflösen.Checked Then SerienbriefDaten += ";" & Zeile
                    Zusammen = ";" & Zeile
                    Zeile = ""
                    If checkText.Checked Then
                        Zeile = NumToText(DouBetrag)
                        ' Outside split mode the words are padded to 53 characters so that
                        ' combined lines stay aligned.
                        If Len(Zeile) > 0 And Not checkAuflösen.Checked Then Zeile = Zeile & Space(53 - Len(Zeile))
                        'Endblank unterdrücken
                        If checkAuflösen.Checked Then SerienbriefDaten += ";" & Zeile
                        Zusammen = Zusammen & " " & Zeile
                    End If
                    ' In split mode the Zweck column holds "SUMME". Otherwise sum, words and
                    ' "SUMME" form one combined column.
                    If checkAuflösen.Checked Then
                        SerienbriefDaten += ";SUMME"
                    Else
                        Zusammen = Zusammen & "  SUMME"
                        SerienbriefDaten += Zusammen
                    End If
                End If

                adoRSetV.Close()
                ' The payment count of this member raises MitgliedMax, which is reported at the
                ' end as a guide for MaxZeilen.
                DBOpenADODBRecordSet(True, GloADOConn, adoRSetV, SQLStringQ & adoRSet.Fields(0).Value, False)
                'Einzel-Zahlungsdaten holen
                If adoRSetV.RecordCount > MitgliedMax Then MitgliedMax = adoRSetV.RecordCount
                While Not adoRSetV.EOF
                    ' In single-record mode each payment starts its own line with the member
                    ' fields.
                    If checkSingleDS.Checked Then SerienbriefDaten += ZwText
                    Zeile = Format(adoRSetV.Fields("Betrag").Value, "currency")
                    If checkStern.Checked Then
                        If Len(Zeile) > 0 Then Zeile = StrDup(14 - Len(Zeile), "*") & Zeile
                    End If
                    If checkAuflösen.Checked Then SerienbriefDaten += ";" & Zeile
                    Zusammen = ";" & Zeile

                    If checkText.Checked Then
                        ' The words come from the amount converted with CInt and are cut to 42
                        ' characters.
                        Zeile = NumToText(CInt(adoRSetV.Fields("Betrag").Value))
                        Zeile = Microsoft.VisualBasic.Mid(Zeile, 1, 42)
                        ' Padding to 42 characters applies only to combined lines.
                        If Len(Zeile) > 0 And Not checkAuflösen.Checked Then Zeile = Zeile & Space(42 - Len(Zeile))

                        'Endblank unterdrücken
                        If checkAuflösen.Checked Then SerienbriefDaten += ";" & Zeile
                        Zusammen = Zusammen & " " & Zeile
                    End If

                    If checkDatum.Checked Then
                        Zeile = "" & adoRSetV.Fields("Datum").Value
                        If checkAuflösen.Checked Then SerienbriefDaten += ";" & Zeile
                        Zusammen = Zusammen & "  " & Zeile
                    End If
                    ' The Zuwendungen text comes last in the combined line.
                    Zeile = "" & adoRSetV.Fields("Text").Value
                    Zusammen = Zusammen & " " & Zeile
                    If checkAuflösen.Checked Then
                        SerienbriefDaten += ";" & Zeile
                        ' The Verwendungszweck column takes the Kassenbuch purpose of the source
                        ' booking when IDBuchung is above 0. Otherwise Zeile still holds the
                        ' Zuwendungen text, which is then repeated.
                        IDBuchung = 0
                        If Not IsDBNull(adoRSetV.Fields("IDBuchung").Value) Then _
                            IDBuchung = adoRSetV.Fields("IDBuchung").Value
                        If IDBuchung > 0 Then
                            DBOpenADODBRecordSet(True, GloADOConn, adoRSetQ,
                                                 "SELECT Verwendungszweck FROM Kassenbuch WHERE ID=" & IDBuchung, False)
                            Zeile = "" & adoRSetQ.Fields(0).Value
                            adoRSetQ.Close()
                        End If
                        SerienbriefDaten += ";" & Zeile
                    Else
                        ' Outside split mode every payment is appended as one combined column.
                        SerienbriefDaten += Zusammen
                    End If
                    adoRSetV.MoveNext()
                    ' Single-record mode ends each payment's line here.
                    If checkSingleDS.Checked Then SerienbriefDaten += vbCrLf

                End While

                ' Fills the payment columns the member does not use: with MaxZeilen 5 and 3
                ' payments, 2 semicolons are added.
                If adoRSetV.RecordCount < MaxZeilen Then SerienbriefDaten += StrDup(MaxZeilen - adoRSetV.RecordCount, ";")
                If Not checkSingleDS.Checked Then SerienbriefDaten += vbCrLf

                adoRSetV.Close()
                MitgliedCount += 1
            Else
                'Falls Mitgliedsdatensatz keine Zahlungen vorweist
                adoRSetV.Close()
                ' Members without payments get a line only when checkOhneZahlungen is set. It
                ' holds MaxZeilen + 1 empty columns, for the sum and each payment.
                If checkOhneZahlungen.Checked Then
                    SerienbriefDaten += ZwText
                    SerienbriefDaten += StrDup(MaxZeilen + 1, ";")
                    SerienbriefDaten += vbCrLf
                    MitgliedCount += 1
                End If
            End If

            ' Advances to the next member and loops back to the EOF test.
            adoRSet.MoveNext()
            GoTo Schleife1
        End If
        'Zuende

        adoRSet.Close()

        myMaxZeil.MyFontBold = True

        ' Reports the number of letters and the largest payment count of any member.
        ZwText = "Es wurden Daten für" & Str(MitgliedCount) & " Briefe ausgegeben."
        ZwText += vbCrLf & vbCrLf & labMaxZahlung.Text & " " & CStr(MitgliedMax)

        MessageBox.Show(ZwText, "Serienbriefdatei", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub mycoAbbr_MyClick() Handles mycoAbbr.MyClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' A new selection in MyQSelection refreshes the member count.
    ''' </summary>
    Private Sub MyQSelection_MyRefChanged() Handles MyQSelection.MyRefChanged
        radAuswahlSet()
    End Sub

    ''' <summary>
    ''' Shows the number of members the current selection returns.
    ''' </summary>
    Private Sub radAuswahlSet()
        Dim adoRSet As New ADODB.Recordset
        OpenMitglRecordSet(adoRSet)
        laCountMitgl.Text = adoRSet.RecordCount
        adoRSet.Close()
    End Sub
    ''' <summary>
    ''' Opens the selected members through GetMGSelectedQuery. Both the count and DataCollection use
    ''' it, so the shown count matches the members processed.
    ''' </summary>
    Private Sub OpenMitglRecordSet(ByRef RSet As ADODB.Recordset)
        DBOpenADODBRecordSet(True, GloADOConn, RSet, GetMGSelectedQuery(MyQSelection.MyRefValue, True, "Mitglieder"), False)
    End Sub

    Private Sub checkSingleDS_CheckStateChanged(sender As Object, e As EventArgs) Handles checkSingleDS.CheckStateChanged
        ' Static, so the user's maximum is kept between check-box changes and restored when
        ' single-record mode ends.
        Static MaxZahlung As String = "1"
        If checkSingleDS.Checked Then
            MaxZahlung = myMaxZeil.MyText
            myMaxZeil.MyText = "1"
        Else
            myMaxZeil.MyText = MaxZahlung
        End If
        ' In single-record mode the count stays at 1 and cannot be edited.
        myMaxZeil.Enabled = Not checkSingleDS.Checked
    End Sub

    ''' <summary>
    ''' Builds the data first, so the editor and the saved file always get the current selection.
    ''' </summary>
    Private Sub btnEditor_Click(sender As Object, e As EventArgs) Handles btnEditor.Click
        DataCollection()
        Dim ED As New frmTextEditor
        ED.Start(False, SerienbriefDaten, "")
        ' Saving is asked for after the editor call. It writes SerienbriefDaten as built by
        ' DataCollection.
        If MessageBox.Show(texFName.Text + vbCrLf + vbCrLf + "Daten speichern?", "Serienbriefdatei",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim CodeTableSet As System.IO.StreamWriter
            ' Append False replaces any existing file, and the text is written with GloEncoding.
            CodeTableSet = New StreamWriter(PathNameLong(texFName.Text), False, GloEncoding)
            CodeTableSet.Write(SerienbriefDaten)
            CodeTableSet.Close()
        End If
    End Sub

End Class
