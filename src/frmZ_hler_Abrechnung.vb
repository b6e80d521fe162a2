' Lets the user pick a meter type and reading date, see which meters have readings on that date,
' and open a billing list for the selected meters. On load, gridZähler is filled once with
' members, meters and meter types. DGridDatumFill builds one DGridDatum row per type and reading
' date, with open, billed and total counts taken from three GetSQL variants. Clicking a DGridDatum
' cell selects the matching meters, and btnSTART passes the member numbers of the selected rows to
' frmZähler_Abrechnungsliste, together with the date and the type ID.
Imports System.Data.OleDb
Imports System.Reflection

Public Class frmZähler_Abrechnung
    ''' <summary>
    ''' Date of the clicked row as a SQL literal: quoted and in server form when GloServerSelected
    ''' is set, unquoted otherwise.
    ''' </summary>
    Private AbrDatumAccess As String
    Private AbrDatumDate As Date

    Private Sub frmZähler_Abrechnung_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the window position that the OptionGetLocation call in Load restores.
        OptionPutLocation(Me, "")
    End Sub

    Private Sub frmZähler_Abrechnung_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim MyOleDbConn As OleDbConnection
        Dim SQL As String
        Dim Reader1 As OleDbDataReader
        Dim MyOleDbCommand As OleDbCommand


        SetHelpTopic(Me, "MenuZähler_abrechnen")
        SetControlFont(Me)           '###Schriftart einstellen

        OptionGetLocation(Me, "")
        MyOleDbConn = New OleDbConnection
        DBOpenMyOleDBConn(MyOleDbConn, GloDBLocalOrServer)


        ' Fills the date grid through GloADOConn, so it does not need MyOleDbConn.
        DGridDatumFill()

        '### Zählergrid füllen
        SQL = "SELECT Mitglieder.MNr, Nachname, Vorname, Zählertypen.Typ AS Zählertyp, Zählername, Zähler.ID AS ZID FROM Mitglieder RIGHT JOIN (Zählertypen INNER JOIN Zähler ON Zählertypen.ID=Zähler.Zählertyp) ON Mitglieder.MNr=Zähler.MNr ORDER BY Nachname, Vorname, Zählertypen.Typ;"
        MyOleDbCommand = New OleDbCommand With {
            .Connection = MyOleDbConn,
            .CommandText = SQL
        }
        Reader1 = MyOleDbCommand.ExecuteReader

        While Reader1.Read

            ' Column order sets the indexes used elsewhere: 0 is MNr, 3 the type name, 5 the meter
            ' ID. Because of the RIGHT JOIN, meters without a member get DBNull in the first three
            ' columns.
            gridZähler.Rows.Add(Reader1(0), Reader1(1), Reader1(2), Reader1(3), Reader1(4), Reader1(5))
        End While

        Reader1.Close()
        Reader1 = Nothing
        MyOleDbConn.Close()

    End Sub

    ''' <summary>
    ''' DGridDatum columns are 0 type ID, 1 reading date, 2 type name, 3 open count, 4 billed count
    ''' and 5 total count.
    ''' </summary>
    Private Sub DGridDatumFill()
        Dim gridRow As Short
        Dim RSZ As ADODB.Recordset
        Dim ZTyp As ADODB.Recordset
        Dim SQL As String
        Dim ZID As Integer

        RSZ = New ADODB.RecordsetClass
        DGridDatum.Rows.Clear()

        SQL = "SELECT * FROM Zählerstände ORDER BY ZID,Ablesedatum;"
        DBOpenADODBRecordSet(False, GloADOConn, RSZ, SQL, False)

        ' Readings are sorted by meter, so a change of ZID marks each meter's earliest reading.
        ' For example, rows (5,Jan), (5,Feb), (7,Jan) set the fifth field to -1 on the first and
        ' third rows only.
        Do While Not RSZ.EOF
            If ZID <> RSZ.Fields(1).Value Then
                RSZ.Fields(4).Value = -1
            End If
            ZID = RSZ.Fields(1).Value
            RSZ.MoveNext()
        Loop
        ' Writes the marks from the pass above back to Zählerstände before the counts are read.
        RSZ.UpdateBatch()

        RSZ.Close()

        ZTyp = New ADODB.RecordsetClass
        DBOpenADODBRecordSet(False, GloADOConn, ZTyp, "SELECT * FROM Zählertypen", False)


        DBOpenADODBRecordSet(False, GloADOConn, RSZ, GetSQL(0), False)

        While Not RSZ.EOF

            ZTyp.MoveFirst()
            ' Moves back to the first type before each search, because Find only searches forward
            ' from the current record.
            ZTyp.Find("ID = '" & RSZ.Fields(0).Value & "'", 0, ADODB.SearchDirectionEnum.adSearchForward, Missing.Value)

            ' Open and billed counts start at 0 and stay 0 when the filtered queries below return
            ' no group for this row.
            DGridDatum.Rows.Add(RSZ.Fields(0).Value, RSZ.Fields(1).Value, ZTyp.Fields(1).Value, 0, 0, RSZ.Fields(2).Value)

            RSZ.MoveNext()

        End While

        RSZ.Close()
        ZTyp.Close()

        DBOpenADODBRecordSet(False, GloADOConn, RSZ, GetSQL(1), False)
        While Not RSZ.EOF
            For gridRow = 0 To CShort(DGridDatum.RowCount - 1)
                ' Matches on both type ID and date. Every grid row is scanned for each group, so
                ' the cost is rows times groups.
                If DGridDatum.Item(0, gridRow).Value = RSZ.Fields(0).Value And DGridDatum.Item(1, gridRow).Value = RSZ.Fields(1).Value Then
                    DGridDatum.Item(3, gridRow).Value = RSZ.Fields(2).Value
                End If
            Next gridRow
            RSZ.MoveNext()
        End While
        RSZ.Close()

        DBOpenADODBRecordSet(False, GloADOConn, RSZ, GetSQL(2), False)
        While Not RSZ.EOF
            For gridRow = 0 To CShort(DGridDatum.RowCount - 1)
                If DGridDatum.Item(0, gridRow).Value = RSZ.Fields(0).Value And DGridDatum.Item(1, gridRow).Value = RSZ.Fields(1).Value Then
                    DGridDatum.Item(4, gridRow).Value = RSZ.Fields(2).Value
                End If
            Next gridRow
            RSZ.MoveNext()
        End While
        RSZ.Close()

    End Sub

    Private Function GetSQL(ByVal Mode As Short) As String
        Dim SQL As String

        '### Mode=0 -> Filtert gar nicht
        '### Mode=1 -> Filtert Abgerechnet=0
        '### Mode=2 -> Filtert Abgerechnet=-1

        SQL = "SELECT Zählertyp, Ablesedatum, Count(*) FROM Zähler INNER JOIN Zählerstände ON Zähler.ID = Zählerstände.ZID "
        Dim SQL2 As String = ""
        Dim SQL3 As String = "GROUP BY Ablesedatum, Zählertyp;"

        ' Mode 0 and negative values add no WHERE clause. Mode 1 filters to 0, and any value above
        ' 1 filters to -1. For example, Mode 2 gives "... ZID WHERE abgerechnet=-1 GROUP BY
        ' Ablesedatum, Zählertyp;".
        If Mode > 0 Then
            SQL2 = "WHERE abgerechnet="
            If Mode = 1 Then
                SQL2 = SQL2 & "0 "
            Else
                SQL2 = SQL2 & "-1 "
            End If
        End If

        GetSQL = SQL & SQL2 & SQL3

    End Function

    Private Sub mybtnCancel_MyClick() Handles mybtnCancel.MyClick
        Close()
    End Sub

    Private Sub DGridDatum_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGridDatum.CellClick
        Dim ZPoint As Short
        Dim SQLO As String
        Dim RSZ As ADODB.Recordset
        Dim ZTyp As String
        Dim AbrSel As String = ""
        Dim ZID As Integer


        RSZ = New ADODB.RecordsetClass

        gridZähler.ClearSelection()       '### Alle Zähler deselektieren

        ' A header click (RowIndex -1) leaves every meter deselected.
        If e.RowIndex >= 0 Then

            AbrDatumDate = DGridDatum.Item(1, e.RowIndex).Value
            AbrDatumAccess = If(GloServerSelected, "'" & DBDateToDBaseNorm(CStr(AbrDatumDate), True) & "'", DBDateToDBaseNorm(CStr(AbrDatumDate), False)) ' the server's date form on a server

            ZTyp = DGridDatum.Item(2, e.RowIndex).Value

            ' Column 3 restricts the match to open readings and column 4 to billed ones. A click
            ' on any other column matches readings in either state.
            If e.ColumnIndex = 3 Then            '### offen
                AbrSel = " AND abgerechnet=0"
            End If

            If e.ColumnIndex = 4 Then            '### abgerechnet
                AbrSel = " AND abgerechnet=-1"
            End If

            ProgBar.Visible = True

            For ZPoint = 1 To gridZähler.Rows.Count

                ' Compares type names, because gridZähler holds the type name, not the type ID.
                If gridZähler.Item(3, ZPoint - 1).Value = ZTyp Then    '###Zählertyper entspricht TabDatumZTyp

                    ZID = gridZähler.Item(5, ZPoint - 1).Value

                    SQLO = "SELECT Zähler.ID, Zählerstände.Ablesedatum, Zählerstände.abgerechnet FROM Zähler INNER JOIN Zählerstände ON Zähler.ID = Zählerstände.ZID WHERE Ablesedatum = " & AbrDatumAccess & " AND ZID = " & ZID & AbrSel & ";"

                    DBOpenADODBRecordSet(False, GloADOConn, RSZ, SQLO, False)

                    ' A meter is selected only if it has at least one reading on the clicked date
                    ' that passes the AbrSel filter.
                    If RSZ.RecordCount > 0 Then
                        gridZähler.Rows(ZPoint - 1).Selected = True
                    End If

                    RSZ.Close()

                End If
                ' Percentage of meter rows processed. For example, row 2 of 3 gives CInt(66.67) =
                ' 67.
                ProgBar.Value = CInt(ZPoint / gridZähler.Rows.Count * 100)

            Next ZPoint
            ProgBar.Visible = False

        End If

    End Sub

    Private Sub btnSTART_Click(sender As Object, e As EventArgs) Handles btnSTART.Click
        Dim ZPoint As Short
        Dim ZListe As frmZähler_Abrechnungsliste
        Dim ZArray() As Integer
        Dim RSAZ As ADODB.Recordset

        ZListe = New frmZähler_Abrechnungsliste()
        ' Upper bound is RowCount, so index 0 stays unused and ZArray(n) belongs to grid row n-1.
        ReDim ZArray(gridZähler.RowCount)
        RSAZ = New ADODB.RecordsetClass

        If gridZähler.RowCount = 0 Then
            Exit Sub
        End If

        '### Ist ein Zähler für den Fall Abgerechnet
        For ZPoint = 1 To gridZähler.RowCount
            ' Rows that are unselected, or whose meter has no member, leave 0 in their slot.
            If gridZähler.Rows(ZPoint - 1).Selected = True AndAlso Not IsDBNull(gridZähler.Item(0, ZPoint - 1).Value) Then
                ZArray(ZPoint) = gridZähler.Item(0, ZPoint - 1).Value
            End If
        Next ZPoint

        ' Uses the row of the first selected DGridDatum cell, so a cell must be selected there.
        AbrDatumDate = DGridDatum.Item(1, DGridDatum.SelectedCells(0).RowIndex).Value

        ZListe.Show()

        DBOpenADODBRecordSet(False, GloADOConn, RSAZ, "SELECT * FROM Zählertypen", False)

        ' Looks up the type ID by the type name in column 2 of that same row.
        RSAZ.Find("Typ = '" & DGridDatum.Item(2, DGridDatum.SelectedCells(0).RowIndex).Value & "'", 0, ADODB.SearchDirectionEnum.adSearchForward, Missing.Value)
        ZListe.ShowAbrechnungsliste(CInt(RSAZ.Fields(0).Value), AbrDatumDate, ZArray)

        RSAZ.Close()
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        ' Rebuilds the date grid, which also runs the earliest-reading marking pass again.
        DGridDatumFill()
    End Sub
End Class
