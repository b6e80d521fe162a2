' Maintains the Zähler table for members in two linked grids. On load, the type combo column is
' filled from Zählertypen, the member grid is filled through the OleDb connection, and
' RecordToDataGrid loads every Zähler row joined with its type text. Selecting a member calls
' ZählerMarkieren, which selects that member's rows in DataGridZhl. Cell edits, btnNeu and
' btnDelete write straight to the database, and the latter two reload the grid. btnÜbernehmen
' copies each Zählername into a per-type "<type>zähler" column of Mitglieder, but only after it
' confirms that every such column exists.
Imports ADODB
Imports System.ComponentModel

Public Class frmZähler_Mitglieder
    ''' <summary>
    ''' Opened in Load, used only for the member query, and closed in FormClosing.
    ''' </summary>
    Private OleDbConn As New OleDb.OleDbConnection()
    ''' <summary>
    ''' Row index in DataGridMitgl of the last selected member, set by ZählerMarkieren; btnNeu reads
    ''' the MNr from this row.
    ''' </summary>
    Private SelRowIndMitgl As Short

    Private Sub frmZähler_Objekte_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetHelpTopic(Me, "MenuZähler_verwalten")
        SetControlFont(Me)

        OptionGetLocation(Me, "")

        DBOpenMyOleDBConn(OleDbConn, GloDBLocalOrServer)

        Dim myComm As New OleDb.OleDbCommand()
        myComm.Connection = OleDbConn

        'Zählertypen einlesen und der Combobox zufügen:
        Dim dgCBoxColumn As DataGridViewComboBoxColumn = DirectCast(DataGridZhl.Columns(2), DataGridViewComboBoxColumn)
        Dim myRS As Recordset = New Recordset
        Dim myCtr, myCnt As Short
        DBOpenADODBRecordSet(False, GloADOConn, myRS, "SELECT * FROM Zählertypen", False)
        myCtr = myRS.RecordCount
        ' The loop runs RecordCount times instead of testing EOF, so it depends on the recordset
        ' reporting an exact count.
        For myCnt = 1 To myCtr
            dgCBoxColumn.Items.Add(myRS.Fields(1).Value)
            myRS.MoveNext()
        Next
        myRS.Close()

        'Mitglieder in DataGrid einlesen:
        myComm.CommandText = "SELECT MNr, Nachname, Vorname FROM Mitglieder ORDER BY Nachname, Vorname;"
        Dim myReader As OleDb.OleDbDataReader = myComm.ExecuteReader
        While myReader.Read
            ' Column 0 holds MNr, which ZählerMarkieren and btnNeu rely on.
            DataGridMitgl.Rows.Add(myReader.Item(0), myReader.Item(1), myReader.Item(2))
        End While
        myReader.Close()
        myReader = Nothing

        ' RecordToDataGrid ends by calling ZählerMarkieren, so the first selected member's rows
        ' are marked right after loading.
        RecordToDataGrid()

    End Sub

    Private Sub mybtnCancel_MyClick() Handles mybtnCancel.MyClick
        Me.Close()
    End Sub

    Private Sub frmZähler_Mitglieder_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        OptionPutLocation(Me, "")
        OleDbConn.Close()
    End Sub

    Private Sub DataGridZhl_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridZhl.CellEndEdit

        ' Column 0 holds Zähler.ID, column 1 MNr, column 2 the type text and column 3 the name, in
        ' the order RecordToDataGrid adds them.
        Dim IDZhl As Integer = DataGridZhl.Item(0, e.RowIndex).Value

        'Zählertyp ändern:
        If e.ColumnIndex = 2 Then
            ' The combo cell holds type text, and GetTypID converts it to the ID. The following
            ' check passes 0 with the text, so TypeExists looks up the ID itself. A count above 1
            ' only triggers a warning, and the update is kept.
            DBExecuteCommand("UPDATE Zähler SET [Zählertyp] = " & GetTypID(DataGridZhl.Item(2, e.RowIndex).Value) & " WHERE [ID] = " & IDZhl, False, False)
            If TypeExists(DataGridZhl.Item(1, e.RowIndex).Value, 0, DataGridZhl.Item(2, e.RowIndex).Value) > 1 Then
                MessageBox.Show("Ein Mitglied hat 2 Zähler des gleichen Typs.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If

        'Zählername ändern:
        If e.ColumnIndex = 3 Then
            ' Appending "" turns a Nothing cell into an empty string, and single quotes are
            ' doubled for the SQL literal.
            DBExecuteCommand("UPDATE Zähler SET [Zählername] = '" & Replace(DataGridZhl.Item(3, e.RowIndex).Value & "", "'", "''") & "' WHERE [ID] = " & IDZhl, False, False)
        End If

    End Sub

    Private Sub DataGridZhl_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridZhl.RowHeaderMouseClick
        ' Mirrors ZählerMarkieren in the opposite direction: the clicked row's column 1 (MNr) is
        ' matched against column 0 of the member grid.
        Datagrid_SelectRows(sender, DataGridMitgl, e.RowIndex, 1, 0)
    End Sub

    Private Sub DataGridMitgl_SelectionChanged(sender As Object, e As System.EventArgs) Handles DataGridMitgl.SelectionChanged
        ZählerMarkieren()
    End Sub

    Private Sub ZählerMarkieren()

        ' SelectionChanged also fires when no row is selected; exiting here keeps the previous
        ' SelRowIndMitgl.
        If DataGridMitgl.SelectedRows.Count = 0 Then Exit Sub

        SelRowIndMitgl = DataGridMitgl.SelectedRows(0).Cells(0).RowIndex

        Datagrid_SelectRows(DataGridMitgl, DataGridZhl, SelRowIndMitgl, 0, 1)

    End Sub

    Private Sub btnÜbernehmen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnÜbernehmen.Click

        Dim j, k As Short
        Dim ExistZähler As Boolean
        Dim ZählerName As String
        Dim myErrText As String = ""

        Dim myRS As Recordset = New Recordset
        DBOpenADODBRecordSet(False, GloADOConn, myRS, "SELECT * FROM Zählertypen", False)

        Dim myRSMitgl As Recordset = New Recordset
        DBOpenADODBRecordSet(False, GloADOConn, myRSMitgl, "SELECT * FROM Mitglieder", False)

        'Sind Felder eingerichtet mit dem Namen "<Zählername>zähler"?
        For j = 0 To myRS.RecordCount - 1
            ZählerName = myRS.Fields(1).Value & "zähler"
            ExistZähler = False
            For k = 1 To myRSMitgl.Fields.Count - 1
                If myRSMitgl.Fields(k).Name = ZählerName Then ExistZähler = True
            Next
            If ExistZähler = False Then
                If myErrText = "" Then
                    myErrText = "Die Datenübernahme ist nicht möglich." & vbCrLf & vbCrLf & _
                        "Bitte fügen Sie mit ""Stammdaten"" > ""Datenfelder"" ein: "
                End If
                myErrText &= vbCrLf & vbCrLf & "Feldname: " & ZählerName & vbCrLf & _
                "Datentyp:  Text" & vbCrLf & _
                "Länge:    10"
            End If
            myRS.MoveNext()
        Next j

        myRSMitgl.Close()

        ' Aborts before any write when at least one column is missing.
        If myErrText <> "" Then
            MessageBox.Show(myErrText, "Zählernamen übernehmen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'Zähler den Mitgliedern zuordnen:

        myRS.MoveFirst()

        Dim myRSZähler As Recordset = New Recordset
        For j = 0 To myRS.RecordCount - 1

            ZählerName = myRS.Fields(1).Value & "zähler"

            ' For each type, this opens MNr plus that type's column from Mitglieder, and every
            ' Zähler row of that type.
            DBOpenADODBRecordSet(False, GloADOConn, myRSMitgl, "SELECT MNr, " & ZählerName & " FROM Mitglieder", False)
            DBOpenADODBRecordSet(False, GloADOConn, myRSZähler, "SELECT Zählername, MNr FROM Zähler WHERE Zählertyp = " & myRS.Fields(0).Value & ";", False)

            Do While Not myRSZähler.EOF

                ' Find searches forward from the current record, so MoveFirst below rewinds before
                ' the next search. EOF means no member has that MNr, and the meter is skipped. If
                ' a member has two meters of one type, the later one overwrites the earlier.
                myRSMitgl.Find("MNr = " & myRSZähler.Fields(1).Value)
                If Not myRSMitgl.EOF Then
                    myRSMitgl.Fields(1).Value = myRSZähler.Fields(0).Value
                    myRSMitgl.Update()
                End If
                myRSMitgl.MoveFirst()

                myRSZähler.MoveNext()

            Loop

            myRSMitgl.Close()
            myRSZähler.Close()

            myRS.MoveNext()
        Next j

        myRS.Close()

        MessageBox.Show("Die Zähler wurden übernommen.", "Zähler übernehmen", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub btnNeu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNeu.Click

        Dim myMNr As Integer
        Dim myZTyp As Integer
        Dim myCount As Short
        Dim myExists As Short

        Dim RS As Recordset = New Recordset
        myMNr = DataGridMitgl.Item(0, SelRowIndMitgl).Value

        DBOpenADODBRecordSet(False, GloADOConn, RS, "SELECT * FROM Zählertypen", False)
        If RS.BOF Then
            MessageBox.Show("Bitte zuerst Zähler anlegen", "Zähler verwalten", MessageBoxButtons.OK, MessageBoxIcon.Information)
            RS.Close()
            Exit Sub
        End If

        ' Stops at the first type this member has no row for, and myZTyp keeps that ID. For
        ' example, with types 1, 2 and 3 and existing rows for 1 and 2, the counts are 1, 1, 0, so
        ' type 3 is inserted. If every type is present, myExists is still above 0 after the last
        ' row.
        For myCount = 1 To RS.RecordCount
            myZTyp = RS.Fields(0).Value
            myExists = TypeExists(myMNr, myZTyp)
            If myExists = 0 Then Exit For
            RS.MoveNext()
        Next

        RS.Close()

        If myExists > 0 Then
            MessageBox.Show("Es sind alle Zähler eingerichtet.", "Neuen Zähler einrichten", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The new row gets the literal placeholder 'Zählername', which is meant to be edited in
        ' column 3.
        DBExecuteCommand("INSERT INTO Zähler ([MNr], [Zählertyp], [Zählername]) VALUES (" & myMNr & "," & myZTyp & ",'Zählername')", False, False)

        RecordToDataGrid()

    End Sub

    ''' <summary>
    ''' Returns how many Zähler rows exist for the member and type. A non-empty TypStr replaces
    ''' TypID with the ID that GetTypID finds.
    ''' </summary>
    Private Function TypeExists(ByVal MNr As Integer, ByVal TypID As Integer, Optional ByVal TypStr As String = "") As Short

        Dim myRS As Recordset = New Recordset
        Dim myID As Integer = TypID

        If TypStr <> "" Then myID = GetTypID(TypStr)

        DBOpenADODBRecordSet(True, GloADOConn, myRS, "SELECT * FROM Zähler WHERE MNr=" & MNr & " AND Zählertyp=" & myID, False)

        TypeExists = myRS.RecordCount

        myRS.Close()

    End Function

    Private Function GetTypID(ByVal TypStr As String) As Integer

        Dim myRS As Recordset = New Recordset

        ' Returns 0 for empty text; otherwise it returns field 0 of the Zählertypen row whose Typ
        ' matches.
        GetTypID = 0

        If TypStr <> "" Then
            DBOpenADODBRecordSet(True, GloADOConn, myRS, "SELECT * FROM Zählertypen WHERE Typ = '" & Replace(TypStr, "'", "''") & "';", False)

            GetTypID = myRS.Fields(0).Value
            myRS.Close()
        End If

    End Function

    Private Sub RecordToDataGrid()

        Dim myRS As Recordset = New Recordset
        Dim anzDat As Short
        DBOpenADODBRecordSet(False, GloADOConn, myRS, "SELECT Zähler.ID, Zähler.MNr, Zählertypen.Typ, Zähler.Zählername FROM Zählertypen INNER JOIN Zähler ON Zählertypen.ID = Zähler.Zählertyp;", False)

        anzDat = myRS.RecordCount
        ' The grid is cleared first, so a reload never duplicates rows.
        DataGridZhl.Rows.Clear()
        For j As Integer = 1 To anzDat
            DataGridZhl.Rows.Add(myRS.Fields(0).Value, myRS.Fields(1).Value, myRS.Fields(2).Value, myRS.Fields(3).Value)
            myRS.MoveNext()
        Next
        ' Sorting by MNr keeps each member's rows adjacent, and ZählerMarkieren then reapplies the
        ' member selection to the fresh rows.
        DataGridZhl.Sort(DataGridZhl.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
        ZählerMarkieren()

        myRS.Close()

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        Dim anzRows As Short = DataGridZhl.SelectedRows.Count
        If anzRows = 0 Then Exit Sub

        Dim j As Short
        For j = 0 To anzRows - 1
            ' Only the selected row that is also the current row is deleted, so at most one DELETE
            ' runs per click even with several rows selected.
            If DataGridZhl.SelectedRows(j).Index = DataGridZhl.CurrentRow.Index Then
                DBExecuteCommand("DELETE FROM Zähler WHERE ID = " & DataGridZhl.Item(0, DataGridZhl.SelectedRows(j).Index).Value, False, False)
            End If
        Next

        RecordToDataGrid()

    End Sub

End Class
