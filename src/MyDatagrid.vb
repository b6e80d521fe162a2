' A user control that loads one database table or query into a DataGridView and lets the user
' browse, edit, delete or export it. The caller first sets the table name, member number,
' member/group table and optionally a collection ID, then calls MyGridFill. MyGridFill picks the
' SQL and a column format string for that table, builds the columns with GridAddCols, copies the
' ADODB recordset into the grid row by row, and then sets the read-only state, the buttons, the
' row counter and the scroll position. Edits on the notes tables are written back one row at a
' time by DataGrid_CellEndEdit, and the Excel and CSV exports add Headline as the header line.
Imports Excel = Microsoft.Office.Interop.Excel

Public Class MyDatagrid
    Private RowCount As Integer
    Private TableName, Headline As String
    Private DeleteAllowed As Boolean = False
    Private InsertAllowed As Boolean = False
    Private Mitgliedsnummer As Integer = -1         'wenn > 0 (Mitgliednummer) : alle Datensätze für diese MNr werden angezeigt. Kein Löschen
    Private IsGruppe As Boolean = False             'wenn true : MNR wird durch GNr ersetzt
    ''' <summary>
    ''' Collection ID set through the MyRowID setter; -1 lets the Einzugsdaten view list all
    ''' collections of the member instead of one collection's entries.
    ''' </summary>
    Private IDNummer As Integer = -1
    ''' <summary>
    ''' Two-column array from GetTableFields: column 0 holds the field name, column 1 the type name
    ''' ("Text", "Datum", "Währung", …); GridColsFormat turns it into a column format string and
    ''' CellEndEdit uses it to build the UPDATE.
    ''' </summary>
    Private TableFields(,) As String
    ''' <summary>
    ''' Member fields joined into the notes view; its upper bound sets how many leading columns are
    ''' greyed out and how far the note fields are shifted.
    ''' </summary>
    Private NotizenMitglFields(,) As String

    WriteOnly Property MyMitgliedTable As String
        Set(value As String)
            ' Any value other than "Gruppen" sets IsGruppe back to False, so this must be set
            ' before MyNewTabName or MyGridFill read it.
            IsGruppe = (value = "Gruppen") 'MNR wird durch GNr ersetzt in nachfolgenden Anweisungen
        End Set
    End Property

    Property MyMitgliednummer As Integer       'Einschränkung auf den aktuellen Datensatz Mitglieder !!
        Get
            Return Mitgliedsnummer
        End Get
        Set(value As Integer)
            Mitgliedsnummer = value
        End Set
    End Property

    Property MyTableName() As String
        Get
            Return TableName
        End Get
        Set(value As String)
            TableName = value
        End Set
    End Property

    Property MyHeadline() As String
        Get
            Return Headline
        End Get
        Set(value As String)
            Headline = value      'Kopfzeile fuer zu Excel zu überragende Datentabelle
        End Set
    End Property

    Property MyRowID() As Integer
        Get
            ' The getter reads the grid's current selection and not IDNummer, so a value given to
            ' the setter is not what the getter returns; it answers -1 unless exactly one row is
            ' selected.
            If DataGrid.SelectedRows.Count = 1 Then   'via Klick ist es mehrmals hintereinander möglich !
                ' Column 0 holds the ID in every layout that starts with "vfID".
                Return DataGrid.SelectedRows.Item(0).Cells(0).Value
            End If
            Return -1
        End Get
        Set(value As Integer)
            IDNummer = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a tab caption from the table name, with a "# " prefix when the member (or group, with
    ''' IsGruppe) has at least one row in that table. Example: TabName "GruppeNotizen", IsGruppe
    ''' True, number 7 with two matching rows gives "# Notizen".
    ''' </summary>
    Function MyNewTabName(TabName As String, MNr As Integer) As String
        Dim RS1 As ADODB.Recordset = New ADODB.Recordset
        Dim F As String = "MNr"
        If IsGruppe Then F = "GNr"
        Dim SQL1 = "SELECT * FROM " & TabName & " WHERE " & F & "=" & CStr(MNr)
        MyNewTabName = TabName
        If TabName = "GruppeLogbuch" Then MyNewTabName = "Logbuch"
        If TabName = "GruppeNotizen" Then MyNewTabName = "Notizen"
        ' RecordCount is read straight after the open, so the count depends on the cursor that
        ' DBOpenADODBRecordSet opens with.
        DBOpenADODBRecordSet(False, GloADOConn, RS1, SQL1, False)
        If RS1.RecordCount > 0 Then MyNewTabName = "# " & MyNewTabName
        RS1.Close()
    End Function

    Private Sub MyDatagrid_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim toolTip1 As New ToolTip
        toolTip1.SetToolTip(Me.btnFirst, "zum Anfang der Tabelle")
        toolTip1.SetToolTip(Me.btnLast, "zum Ende der Tabelle")
        toolTip1.SetToolTip(Me.chRowHeight, "Zeilenhöhe ändern")
        toolTip1.SetToolTip(Me.btnExcel, "... nach Excel")
        ' Applies the shared control font to this control and its children.
        SetControlFont(Me)
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch: columns are cleared first, so it can be called again after
    ''' an insert, and the properties it reads (TableName, Mitgliedsnummer, IDNummer, IsGruppe) must
    ''' be set before the call.
    ''' </summary>
    Sub MyGridFill()
        Dim i As Integer
        Dim C As Integer
        Dim Anz As Integer
        Dim RS1 As ADODB.Recordset
        Dim RS2 As ADODB.Recordset = New ADODB.Recordset
        Dim Angezeigter, Verknüpfter As String
        Dim SQL1 As String = ""

        DataGrid.Columns.Clear()
        ' Hidden by default; only the joined notes view turns it back on.
        btnMitglFields.Visible = False                              'kann oben eingeschaltet werden
        With DataGrid.Columns
            Select Case TableName
                Case "Notizen", "GruppeNotizen"
                    FillTableFields("Notizen")
                    FillNotizenMitglFields()
                    ' Below 1 the notes of all members are shown, joined with the chosen member
                    ' fields; otherwise only this member's notes with ID and MNr as hidden
                    ' columns.
                    If MyMitgliednummer < 1 Then
                        SQL1 = GetNZSelectedQuery(0, False, TableName)
                        GridAddCols(GridColsNotizen(True))
                        DataGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.ColumnHeader
                        btnMitglFields.Visible = True
                    Else
                        SQL1 = "SELECT * FROM " & TableName & " WHERE MNr=" & CStr(Mitgliedsnummer)
                        GridAddCols(GridColsNotizen(False))
                    End If
                    InsertAllowed = True
                    ' The ORDER BY is appended to whichever query was chosen, so
                    ' GetNZSelectedQuery must return SQL without a trailing semicolon or ORDER BY.
                    SQL1 = SQL1 & " ORDER BY [Datum] DESC;"
                Case "Kassenbuch"
                    Dim F As String = "MNr"
                    If IsGruppe Then F = "GNr"
                    ' Liste aller Buchungspositionen mit Verwendungszweck für eine bestimmtes Mitglied
                    SQL1 = "SELECT Kassenbuch.Datum, [Position].[NameI], Kassenbuch.[Verwendungszweck], Kassenbuch.[Betrag], Konto.[NameI], Kassenbuch.[Auszugsnummer] "
                    SQL1 = SQL1 & "FROM [Position] INNER JOIN (Konto INNER JOIN Kassenbuch ON Konto.[ID] = Kassenbuch.[Konto]) ON [Position].[ID] = Kassenbuch.[Position] "
                    SQL1 = SQL1 & "WHERE " & F & "=" & CStr(Me.Mitgliedsnummer) & " ORDER BY [Datum] DESC;"
                    ' Each entry is a two-letter format code followed by the header text, and the
                    ' entries must match the SELECT columns in order, because rows are copied by
                    ' field position.
                    GridAddCols("ddDatum,--Position,sfVerwendungszweck,dcBetrag,--Konto,acAuszug")
                Case "Einzugsdaten"
                    ' With IDNummer below 0 all collections of the member are listed; otherwise
                    ' the entries of one collection are listed and the member names are looked up
                    ' row by row further down.
                    If IDNummer < 0 Then
                        SQL1 = "Select Einzugsparameter.[Datum], Einzugsparameter.[Konto], Einzugsparameter.[VerwendungszweckA], "
                        SQL1 = SQL1 & "Einzugsdaten.[VerwendungszweckB], Einzugsdaten.[Betrag] "
                        SQL1 = SQL1 & "FROM Einzugsparameter INNER JOIN Einzugsdaten On Einzugsparameter.ID = Einzugsdaten.[Einzug]"
                        SQL1 = SQL1 & " WHERE MNr = " & CStr(Me.Mitgliedsnummer) & " ORDER BY [Datum] DESC;"
                        GridAddCols("ddDatum,dzKonto,--allgem. Verw.-Zweck,sfspez. Verw.-Zweck,dcBetrag")
                    Else
                        SQL1 = "SELECT * FROM Einzugsdaten WHERE Einzug=" & CStr(Me.IDNummer)
                        GridAddCols("--Nachname,--Vorname,sfVerwendungszweck,dcBetrag")
                        btnCancel.Visible = False
                    End If
                    DataGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                Case "Logbuch", "GruppeLogbuch"
                    SQL1 = "Select * FROM " & TableName
                    ' A member number of 0 or below shows the whole log of every member.
                    If Mitgliedsnummer > 0 Then SQL1 = SQL1 & " WHERE MNr=" & CStr(Mitgliedsnummer)
                    SQL1 = SQL1 & " ORDER BY [Datum] DESC;"
                    If TableName = "Logbuch" Then
                        GridAddCols("vfID,acArt,ddDatum,acMNr,sfMitglied,--Datenfeld,--alter Wert,--neuer Wert")
                    Else
                        GridAddCols("vfID,acArt,ddDatum,acGNr,sfGruppe,--Datenfeld,--alter Wert,--neuer Wert")
                    End If
                    If Mitgliedsnummer = 0 Then DataGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.ColumnHeader
                    DeleteAllowed = True
                Case "EMailsLog"
                    SQL1 = "SELECT * FROM " & TableName & " ORDER BY [Datum] DESC;"
                    GridAddCols("vfID,Datum,--An,sfMitglied,--Vorlage")
                    DeleteAllowed = True
                Case "Einzugsparameter"
                    SQL1 = "SELECT * FROM " & TableName & " ORDER BY Datum DESC;"
                    GridAddCols("vfID,ddDatum,--Konto,sfVerwendungszweck")
                    DeleteAllowed = True
                Case "AnlMitglieder"
                    ' With a member number of 1 or more no SQL or columns are set for the
                    ' attachment tables, so the open below runs with an empty query.
                    If Mitgliedsnummer < 1 Then
                        SQL1 = "Select AnlMitglieder.ID, Nachname, Vorname, Anlage FROM Mitglieder INNER JOIN AnlMitglieder " & "ON Mitglieder.[MNr] = AnlMitglieder.[RelaID]"
                        GridAddCols("vfID,--Nachname,--Vorname,sfAnlage")
                        DeleteAllowed = True
                    End If
                Case "AnlKassenbuch"
                    If Mitgliedsnummer < 1 Then
                        SQL1 = "Select AnlKassenbuch.ID, Datum, Verwendungszweck, Betrag, Anlage FROM Kassenbuch INNER JOIN AnlKassenbuch " & "ON Kassenbuch.[ID] = AnlKassenbuch.[RelaID]"
                        GridAddCols("vfID,ddDatum,--Verwendungszweck,dcBetrag,sfAnlage")
                        DeleteAllowed = True
                    End If
                Case "GAUDEAM"
                    FillTableFields(TableName)
                    ' Only entries 1 to 5 are checked; a date field at index 0 or past index 5
                    ' keeps its "Datum" type.
                    For i = 1 To 5
                        If TableFields(i, 0) = "Austritt" Or TableFields(i, 0) = "Datenstand" Then
                            TableFields(i, 1) = "Text"  'Datumsformat für Y/M/D ist unverändert übernehmbar
                        End If
                    Next
                    GridAddCols(GridColsFormat(TableFields))
                    SQL1 = "SELECT * FROM [" & TableName & "]"
                    DataGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCellsExceptHeader
                    DeleteAllowed = False
                Case Else                                     ' z.B. alle von Access kommenden Tabellen
                    FillTableFields(TableName)
                    GridAddCols(GridColsFormat(TableFields))
                    SQL1 = "SELECT * FROM [" & TableName & "]"
                    DataGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
                    DeleteAllowed = False
            End Select
        End With
        ' Whole-row selection is needed because the delete button works on the selected rows.
        If DeleteAllowed Then
            DataGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End If

        RS1 = New ADODB.Recordset
        Try
            ' A failing open leaves the grid with its columns but no rows, and the buttons and row
            ' counter are not updated.
            DBOpenADODBRecordSet(True, GloADOConn, RS1, SQL1, True)
        Catch ex As Exception
            MessageBox.Show(TableName & " nicht gefunden", "Externe Tabelle", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End Try

        Anz = RS1.RecordCount
        If Anz > 0 Then
            ' Moves back to the first record before the copy loop, because the loop runs by
            ' RecordCount and only ever moves forward.
            RS1.MoveFirst()                                                'bei Approach notwendig
            For i = 0 To Anz - 1
                If TableName = "Einzugsdaten" Then
                    If IDNummer < 0 Then    'Einzugsliste für alle anzeigen
                        ' The five query fields map one-to-one to the five columns built for this
                        ' case.
                        DataGrid.Rows.Add(RS1.Fields(0).Value, RS1.Fields(1).Value, RS1.Fields(2).Value, RS1.Fields(3).Value, RS1.Fields(4).Value)
                    Else                    'einen einzelnen Einzug Mitgl. anzeigen
                        If RS1.Fields("MNr").Value Is DBNull.Value Then
                            Angezeigter = "gelöscht"
                            Verknüpfter = "?"
                        Else
                            ' One lookup per row; a missing member gives "unbekannt" plus the
                            ' number, a null MNr gives "gelöscht".
                            DBOpenADODBRecordSet(True, GloADOConn, RS2, "SELECT " & KEYFIELDNAMES(KF_NAC) & ", " & KEYFIELDNAMES(KF_VOR) & " FROM Mitglieder WHERE MNr=" & RS1.Fields("MNr").Value, False)
                            If RS2.RecordCount = 1 Then
                                Angezeigter = RS2.Fields(KEYFIELDNAMES(KF_NAC)).Value                      'Name
                                Verknüpfter = "" & RS2.Fields(KEYFIELDNAMES(KF_VOR)).Value                 'Vorname
                            Else
                                Angezeigter = "unbekannt " & Str(RS1.Fields("MNr").Value)
                                Verknüpfter = "?"
                            End If
                            RS2.Close()
                        End If
                        ' Fields 2 and 3 are taken by position from the Einzugsdaten row, after
                        ' the two name columns, to match the four columns built above.
                        DataGrid.Rows.Add(Angezeigter, Verknüpfter, RS1.Fields(2).Value, RS1.Fields(3).Value)
                    End If
                Else
                    DataGrid.Rows.Add()
                    For C = 0 To RS1.Fields.Count - 1
                        ' Field C goes to column C, so a recordset with more fields than grid
                        ' columns fails here.
                        DataGrid.Item(C, i).Value = RS1.Fields(C).Value
                        ' The first two columns, ID and its key or date partner, keep DBNull; from
                        ' the third on, nulls are shown as 0 or an empty string.
                        If C > 1 Then ReplaceNullValues(RS1, C, i)
                    Next
                End If
                RS1.MoveNext()
            Next
        End If
        RS1.Close()

        DataGrid.ReadOnly = GloDBFileRO
        btnDeleteRecords.Enabled = Not GloDBFileRO
        ' This overwrites the value set two lines above: the grid is editable only when the
        ' database is writable and the table allows inserts, which in this control is the notes
        ' tables.
        DataGrid.ReadOnly = GloDBFileRO Or Not InsertAllowed

        ' The delete button is also shown for the notes tables, where InsertAllowed is set but
        ' DeleteAllowed is not.
        btnDeleteRecords.Visible = DeleteAllowed Or InsertAllowed
        btnNewNote.Visible = InsertAllowed
        CountRows()
        ShowLastLine()
    End Sub

    ''' <summary>
    ''' Null numbers show as 0 and null text and dates as an empty string; other types stay DBNull.
    ''' </summary>
    Sub ReplaceNullValues(RSet As ADODB.Recordset, ByVal C As Integer, ByVal R As Integer)
        If RSet.Fields(C).Value Is DBNull.Value Then
            ' DBFTypeFormat maps the ADO field type to the same type names used in TableFields; a
            ' null of any other type is left as DBNull.
            Select Case DBFTypeFormat(RSet.Fields(C).Type)
                Case "Ganzzahl", "Dezimalzahl", "Währung"
                    DataGrid.Item(C, R).Value = 0
                Case "Text"
                    DataGrid.Item(C, R).Value = ""
                Case "Datum"
                    DataGrid.Item(C, R).Value = ""
            End Select
        End If
    End Sub

    Private Sub FillTableFields(TableName As String)
        ' Replaces the field list for every later step, so FillTableFields must run before
        ' GridColsFormat or CellEndEdit use TableFields.
        TableFields = GetTableFields(TableName)
    End Sub

    Private Sub FillNotizenMitglFields()
        NotizenMitglFields = GetNotizenMitglFields(False)
        ' The group notes query joins no member table, so it has no member fields.
        If TableName = "GruppeNotizen" Then ReDim NotizenMitglFields(-1, 1)
    End Sub

    ''' <summary>
    ''' With Join the result is "vfID," plus the member fields and a comma plus the note fields;
    ''' without it "vfID,vfMNr," plus the note fields. For group notes the member array is empty, so
    ''' only "vfID," comes before the note fields.
    ''' </summary>
    Private Function GridColsNotizen(Join As Boolean) As String
        GridColsNotizen = "vfID,"
        If Join Then
            If NotizenMitglFields.Length > 0 Then
                GridColsNotizen = GridColsNotizen & GridColsFormat(NotizenMitglFields)
                GridColsNotizen = GridColsNotizen & ","
            End If
        Else
            GridColsNotizen = GridColsNotizen & "vfMNr,"
        End If
        GridColsNotizen = GridColsNotizen & GridColsFormat(TableFields)
    End Function

    ''' <summary>
    ''' Maps each field's type name to a two-letter format code and puts the field name behind it.
    ''' Example: {("Datum","Datum"),("Betrag","Währung")} gives "ddDatum,dcBetrag"; a field named
    ''' "Notiz" gets "sf" whatever its type, and an unknown type gets "--".
    ''' </summary>
    Private Function GridColsFormat(Fields(,) As Object) As String
        Dim i As Integer = 0
        GridColsFormat = ""
        For i = 0 To UBound(Fields)
            If Not IsNothing(Fields) Then
                Select Case Fields(i, 0)
                    Case "Notiz"                                'Notizfeld wird sf mit Autosizefill 
                        GridColsFormat = GridColsFormat & ",sf"
                    Case Else
                        If i > 0 Then GridColsFormat = GridColsFormat & ","
                        Select Case Fields(i, 1)                'FieldType
                            Case "Text"
                                GridColsFormat = GridColsFormat & "al"
                            Case "Dezimalzahl"
                                GridColsFormat = GridColsFormat & "dz"
                            Case "Währung"
                                GridColsFormat = GridColsFormat & "dc"
                            Case "Ganzzahl"
                                GridColsFormat = GridColsFormat & "ar"
                            Case "Bool"
                                GridColsFormat = GridColsFormat & "oo"
                            Case "Datum"
                                GridColsFormat = GridColsFormat & "dd"
                            Case Else
                                GridColsFormat = GridColsFormat & "--"
                        End Select
                End Select
            End If
            ' The name is appended after the format code for every entry, including the "Notiz"
            ' case.
            GridColsFormat = GridColsFormat & Fields(i, 0)            'Fieldname
        Next
    End Function

    ''' <summary>
    ''' Splits the format string at commas and builds one column per entry, with the first two
    ''' characters as the format code and the rest as the header. Example: "dcBetrag" gives a
    ''' right-aligned currency column with the header "Betrag".
    ''' </summary>
    Private Sub GridAddCols(ColNames As String)
        Dim Splitted() As String
        Splitted = Split(ColNames, ",")
        Dim F, V As String
        For i As Short = 0 To UBound(Splitted)
            F = Strings.Left(Splitted(i), 2)                                          'Formatangabe
            V = Strings.Mid(Splitted(i), 3)                                           'Spaltenname
            If F = "oo" Then
                ' "oo" needs a checkbox column type, which cannot be made by the Columns.Add(name,
                ' header) overload used for the other codes.
                Dim buttonColumn As New DataGridViewCheckBoxColumn()
                buttonColumn.HeaderText = V
                DataGrid.Columns.Add(buttonColumn)                                    'Checkbox hinzufügen
            Else
                DataGrid.Columns.Add("", V)                                           'leeren Spaltenkopf hinzufügen um Formate anzugeben
            End If
            ' Columns(i) is the column just added, because the grid was cleared before the first
            ' call.
            With DataGrid.Columns(i)
                If InStr(TableName, "Notizen") > 0 And Mitgliedsnummer < 1 Then       'NZErste mit joined MGNr:
                    'falls kein Mitgliedsselection (selektierter Append mit optionalem MGFelder)
                    'Felder am Zeilenanfang grau/schreibgeschützt
                    If i < UBound(NotizenMitglFields) + 2 Then                         '   "vfID,"; oder "vfID,vfMNr,"
                        .DefaultCellStyle.BackColor = Color.Silver
                    End If
                End If
                Select Case F
                    Case "vf"             'Feld visible:=False: unsichtbar: aber vorhanden weil word. vor- od. nachlauf.
                        .Visible = False
                    Case "sf"             'Feld visible Autosizemode=Fill horizontales Ausfüllen beim Start
                        .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                    Case "sc"             'Feld visible Autosizemode=DisplayedCellsExceptHeader
                        .AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCellsExceptHeader
                    Case "sh"             'Feld visible col width Autosize=Header vollständig
                        .AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
                    Case "ar"             'ganze Zahl
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Case "ac"             'zentrierter Text
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Case "al"             'linksbündiger Text
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    Case "oo"             'boolean Checkbox visible AutoSizeColumn=ColumnHeader
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .AutoSizeMode = DataGridViewAutoSizeColumnMode.ColumnHeader
                    Case "dz"             'Dezimalzahl visibel
                        .AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    Case "dc"             'Währung (format setzt Float)
                        ' Format "c" uses the current culture's currency format, and "d" below its
                        ' short date format.
                        .DefaultCellStyle.Format = "c"
                        .AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    Case "dd"             'Datum
                        .DefaultCellStyle.Format = "d"
                        .AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    Case Else
                End Select                         ' visibles Feld col width Autosize=Cell enthaltskeinkopf
                ' Every column can be sorted by a header click, which only reorders the grid rows.
                .SortMode = DataGridViewColumnSortMode.Automatic
            End With
        Next
    End Sub

    Private Sub btnDeleteRecords_Click(sender As Object, e As EventArgs) Handles btnDeleteRecords.Click
        'Select alle selectierten Rows dann
        'Löschen Gruppen Notizen
        Call DataGridView_SelRowsDelete(DataGrid, False, TableName)
        Me.CountRows()
    End Sub

    Private Sub btnNewNote_Click(sender As Object, e As EventArgs) Handles btnNewNote.Click
        Dim SQL1 As String
        ' The date is written as a quoted string, in the current culture's short date format on a
        ' database file and as yyyy-mm-dd on a server. The grid is rebuilt afterwards even when the
        ' insert fails.
        SQL1 = "INSERT INTO " & TableName & " (MNr, Datum) VALUES (" & CStr(Mitgliedsnummer) & ",'" & If(GloServerSelected, DBDateToDBaseNorm(Date.Today, True), CStr(Date.Today)) & "')"
        Try
            GloADOConn.Execute(SQL1)
        Catch                           'DB maleformed: object not found KEINE EXCEPTION ABFANGBAR !
            ErrorHandler("Notiz hinzufügen.", "Bitte reparieren Sie die Datenbank (Menü 'Allgemein').")
        End Try
        ' Rebuilding runs ShowLastLine again, so the view is scrolled to the end once the grid is
        ' refilled.
        Me.MyGridFill()
    End Sub

    Private Sub chRowHeight_CheckedChanged(sender As Object, e As EventArgs) Handles chRowHeight.CheckedChanged
        If chRowHeight.Checked Then
            ' Rows grow to fit their contents, so multi-line notes become fully visible.
            DataGrid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllHeaders
            chRowHeight.ImageKey = "höher.bmp"
        Else
            DataGrid.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            chRowHeight.ImageKey = "niedriger.bmp"
        End If
    End Sub

    Private Sub btnFirst_Click(sender As Object, e As EventArgs) Handles btnFirst.Click
        DataGrid.FirstDisplayedScrollingRowIndex = 0
    End Sub

    Private Sub btnLast_Click(sender As Object, e As EventArgs) Handles btnLast.Click
        Me.ShowLastLine()
    End Sub

    Private Sub ShowLastLine()
        Dim FirstRowIndex As Integer
        ' DisplayedRowCount(False) counts only fully visible rows. Example: 50 rows with 20
        ' visible gives first index 30; with fewer rows than fit, the index is held at 0. When no
        ' row is displayed yet nothing is scrolled.
        FirstRowIndex = DataGrid.DisplayedRowCount(False)
        If FirstRowIndex <> 0 Then
            FirstRowIndex = DataGrid.RowCount - FirstRowIndex
            If FirstRowIndex < 0 Then FirstRowIndex = 0
            DataGrid.FirstDisplayedScrollingRowIndex = FirstRowIndex
        End If
    End Sub

    Private Sub CountRows()
        RowCount = DataGrid.RowCount
        laRows.Text = Str(RowCount) & " Zeilen"
        ' Above 1000 rows the counter turns red and bold as a warning about the size of the table.
        If RowCount > 1000 Then
            laRows.ForeColor = Color.Red
            laRows.Font = New Font(FontFamily.GenericSansSerif, 11, FontStyle.Bold)
        Else
            laRows.ForeColor = Color.Black
            laRows.Font = New Font(FontFamily.GenericSansSerif, 10, FontStyle.Regular)
        End If
        ' The navigation and row-height buttons are enabled only for 6 or more rows.
        btnFirst.Enabled = RowCount > 5                                     'erst ab mehr als 5 Zeilen
        btnLast.Enabled = btnFirst.Enabled
        chRowHeight.Enabled = btnFirst.Enabled
    End Sub

    Private Sub DataGrid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid.CellEndEdit
        Dim Sql As String = ""
        ' Only the notes tables are written back; edits in other tables leave Sql empty and
        ' nothing is executed.
        If TableName = "Notizen" Or TableName = "GruppeNotizen" Then
            Dim i As Short
            Dim SQL1, S As String
            Dim SH As Short = 0
            SQL1 = ""
            S = ""
            ' SH shifts the note fields past the joined member columns. Example: three member
            ' fields make SH 2, so the date is at column 4 (ID, three member fields, date); in the
            ' member view SH is 0 and the date is at column 2 after ID and MNr; for group notes SH
            ' is -1 and the date is at column 1.
            If Mitgliedsnummer < 1 Then SH = UBound(NotizenMitglFields)                        'wenn selectierte Mitgliedsnotizen mit Katalogfeldern
            Dim cDatum As String = DBDateToDBaseNorm(DataGrid.Item(2 + SH, e.RowIndex).Value, GloServerSelected)     '   gestaltete Notizentabelle:      vfID,abMNr,datum...
            For i = 0 To UBound(TableFields)
                If i > 0 Then SQL1 = SQL1 & ","
                SQL1 = SQL1 & " [" & TableFields(i, 0) & "]="
                ' The first entry of TableFields is taken as the date and written as
                ' DBDateToDBaseNorm returns it, quoted on a server, so the Notizen field list must
                ' start with the date field.
                If i = 0 Then            'Datum (Dateformat y/m/d = keine Konvert. nötig)
                    S = If(GloServerSelected, "'" & cDatum & "'", cDatum)
                Else
                    ' Note field i sits in grid column i + 2 + SH, the same shift as the date.
                    S = "" & DataGrid.Item(i + 2 + SH, e.RowIndex).Value
                End If
                ' Text and currency values are always quoted with apostrophes doubled; for the
                ' date at index 0 this check applies only when its type is "Text" or "Währung".
                If TableFields(i, 1) = "Text" Or TableFields(i, 1) = "Währung" Then
                    S = "'" & Replace(S, "'", "''") & "'"
                ElseIf i > 0 Then
                    S = SqlValueLiteral(S)
                End If
                SQL1 = SQL1 & S
            Next
            ' The row is identified by the hidden ID in column 0; Val turns an empty or
            ' non-numeric cell into 0.
            Sql = " Update " & TableName & " Set " & SQL1 & " WHERE ID = " & CStr(Val(DataGrid.Item(0, e.RowIndex).Value))
        End If
        Try
            If Sql <> "" Then
                Call DBExecuteCommand(Sql, True, False)
            End If
        Catch ex As Exception                       ' System.Data.OleDb.OleDbException:
            MessageBox.Show("Inhalt des Feldes: " & DataGrid.Item(e.ColumnIndex, e.RowIndex).Value, "Aktualisierung fehlgeschlagen", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Leaves integers, decimals with a dot and True/False unquoted and quotes everything else with
    ''' apostrophes doubled. Example: "-12.5" stays as it is, "12,5" becomes '12,5', "O'Neil"
    ''' becomes 'O''Neil'.
    ''' </summary>
    Private Function SqlValueLiteral(Value As String) As String
        If System.Text.RegularExpressions.Regex.IsMatch(Value, "^-?[0-9]+(\.[0-9]+)?\z") _
            OrElse String.Equals(Value, "True", StringComparison.OrdinalIgnoreCase) _
            OrElse String.Equals(Value, "False", StringComparison.OrdinalIgnoreCase) Then
            Return Value
        End If
        Return "'" & Replace(Value, "'", "''") & "'"
    End Function

    Friend Event MyCancelClicked()
    ''' <summary>
    ''' Passes the custom MyClick of the cancel button on to the hosting form.
    ''' </summary>
    Private Sub btnCancel_MyClick() Handles btnCancel.MyClick
        RaiseEvent MyCancelClicked()
    End Sub

    Friend Event MyRowSelected()
    ''' <summary>
    ''' Raised on every selection change, including the ones caused by the grid being refilled.
    ''' </summary>
    Private Sub DataGrid_SelectionChanged(sender As Object, e As EventArgs) Handles DataGrid.SelectionChanged
        RaiseEvent MyRowSelected()
    End Sub

    Private Sub DataGrid_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid.CellClick
        ' A read-only grid ignores clicks, which also leaves out the date dialog and the
        ' attachment link below.
        If DataGrid.ReadOnly Then Exit Sub                        'gibt einen Fehler bei allen Selektionsspalten
        If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Exit Sub      'Sortierklick auf Spaltentitel
        Dim C As DataGridView
        C = DataGrid
        If C.Columns(e.ColumnIndex).DefaultCellStyle.BackColor = Color.Silver Then            'wenn schreibgeschützt:
            MessageBox.Show("Kein Update möglich.", "Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Const DateCol As Short = 2
        ' Column 2 is the date column of the member notes layout (ID, MNr, Datum); the date
        ' dialog's result is written into that cell.
        If e.ColumnIndex = DateCol And e.RowIndex >= 0 Then      'Click auf ein Datum --> sonstige Datumsfelder ?
            Dim DateForm As frm_Date = New frm_Date
            DateForm.SetMyDate = C.Item(DateCol, e.RowIndex).Value
            If DateForm.ShowDialog() = DialogResult.OK Then
                Me.Focus()
                C.Item(DateCol, e.RowIndex).Value = DateForm.MyDate
            End If
            DateForm.Dispose()
        End If
        If DataGrid.Columns(e.ColumnIndex).HeaderText = "Anlage" Then
            Dim F As String = ""
            ' Strings.Mid from position 4 drops the "Anl" prefix: "AnlKassenbuch" opens the file
            ' from the "Belege" folder option, "AnlMitglieder" from the "Dokumente" one. The cell
            ' holds the file name, which is appended directly to the folder path.
            If Strings.Mid(TableName, 4) = "Kassenbuch" Then F = "Belege"
            If Strings.Mid(TableName, 4) = "Mitglieder" Then F = "Dokumente"
            If F <> "" Then
                SendExplorer(PathNameLong(OptionGet("Ordner_" & F)) & DataGrid(e.ColumnIndex, e.RowIndex).Value)
            End If
        End If
    End Sub

    Private Sub btnMitglFields_Click(sender As Object, e As EventArgs) Handles btnMitglFields.Click
        ' Opens the member-field selection non-modally; the grid is not refilled here, so a new
        ' selection is only shown after the next MyGridFill.
        Dim F = New frmMG_NoteFields
        F.Show()
    End Sub

    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click
        Dim FName As String
        ' CSV goes to a file chosen in a save dialog, otherwise the export goes to an Excel
        ' worksheet.
        If checkCSV.Checked Then                            '--- Exportiere als CVS-Datei
            FName = SaveNewCSVFileDialog()
            MyExportToCSVFile(FName)
        Else
            'Exportiere nach Excel
            Dim WS As Excel.Worksheet = Nothing
            ' Returns early when Excel cannot be started, so WS is used only when it was set.
            If StartExcelFailed(WS) Then
                Exit Sub
            End If
            MyExportToExcel(WS)
            ' The sheet takes the table name, and the columns are fitted to their contents after
            ' the data has been written.
            WS.Name = TableName
            WS.Columns.AutoFit()
            WS = Nothing
        End If
    End Sub

    Private Sub MyExportToExcel(ByRef WS As Excel.Worksheet)
        ' Writes the grid as it is shown, including the current sort order, under the Headline
        ' row.
        ExportDataGridToExcelSheet(DataGrid, WS, Headline)
    End Sub

    Private Sub MyExportToCSVFile(TextFileName As String)
        ' Uses the same grid data and Headline as the Excel export.
        ExportDataGridToCSVFile(DataGrid, TextFileName, Headline)
    End Sub

End Class
