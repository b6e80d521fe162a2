''' <summary>
''' Adds or subtracts Kassenbuch booking amounts into a chosen column of each booked member's
''' Mitglieder row, or sets that column to 0 for every member. Load fills the Abschnitt range,
''' position and field combo boxes, and changing the position refills the field list. btnStart_Click
''' first calls GetIDs, which turns the combo texts into the IDs kept in the private fields. It then
''' walks the bookings in member order, updating one Mitglieder row per booking. Both write actions
''' close myfrmDB_DataGrid when it is open.
''' </summary>
Public Class frmKB_Übertragen

    ''' <summary>
    ''' Filled only by GetIDs, which orders the pair so IDAbVon is never above IDAbBis.
    ''' </summary>
    Private IDAbVon As Integer
    Private IDAbBis As Integer
    Private IDPosition As Integer
    Private FieldNum As Short

    Private Sub frmKB_Übertragen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ComboFillAbschnitte(coxAbVon)
        ComboFillAbschnitte(coxAbBis)
        ComboFillPosiKonten(coxPosition, "HP", "Beitrag KTO", False)
        ComboFillFieldNames(coxFields, "SELECT * FROM Mitglieder", True, "Beitrag KTO")
    End Sub

    Private Sub coxPosition_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles coxPosition.SelectedIndexChanged

        ' Passes the chosen position text where Load passed "Beitrag KTO", so the field list is
        ' rebuilt for each new position.
        ComboFillFieldNames(coxFields, "SELECT * FROM Mitglieder", True, coxPosition.Text)
    End Sub

    Private Sub myCLClick() Handles myCL.MyClick
        Me.Close()
    End Sub

    Private Sub btnStart_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles btnStart.Click

        Dim rs As ADODB.Recordset = New ADODB.Recordset
        Dim FoundedRecs As ADODB.Recordset = New ADODB.Recordset

        '--- IDs ermitteln
        GetIDs()

        ' MNr>0 leaves out bookings that belong to no member. The range and the position come
        ' from GetIDs, which must run first. The member column of Kassenbuch is MNr, read below as
        ' Mitglied.
        DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT Abschnitt, [Position], MNr AS Mitglied, Betrag " & _
                             "FROM Kassenbuch WHERE (Abschnitt BETWEEN " & IDAbVon & " AND " & IDAbBis & ") " & _
                             "AND [Position]=" & IDPosition & " AND MNr>0 ORDER BY MNr", False)

        If rs.RecordCount = 0 Then
            MessageBox.Show("Keine Buchungen gefunden")
        Else
            If MessageBox.Show("Wollen Sie die gefundenen " & Str(rs.RecordCount) & " Buchungen" & vbCrLf & _
                                        "dem Mitglieder-Datenfeld zuweisen.", "Buchungen zuweisen", MessageBoxButtons.OKCancel, _
                                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.OK Then

                ' Each booking opens and updates its member's row on its own, so bookings add up
                ' per member. For example, a value of 10 with bookings of 5 and 7 becomes 22 with
                ' radAdd, or -2 otherwise.
                Do While Not rs.EOF

                    ' Any "]" in the column name is doubled so the bracket quoting still holds.
                    DBOpenADODBRecordSet(False, GloADOConn, FoundedRecs, _
                                         "SELECT MNr, [" & coxFields.Text.Replace("]", "]]") & "] FROM Mitglieder WHERE MNr=" & rs.Fields("Mitglied").Value, False)

                    If radAdd.Checked Then
                        FoundedRecs.Fields(coxFields.Text).Value = FoundedRecs.Fields(coxFields.Text).Value + rs.Fields("Betrag").Value
                    Else
                        ' Subtracting the same range and position undoes an earlier add of those
                        ' bookings.
                        FoundedRecs.Fields(coxFields.Text).Value = FoundedRecs.Fields(coxFields.Text).Value - rs.Fields("Betrag").Value
                    End If

                    FoundedRecs.Update()
                    FoundedRecs.Close()

                    rs.MoveNext()
                Loop
            End If

            ' Runs whenever bookings were found, even if the user chose Cancel.
            If Not myfrmDB_DataGrid Is Nothing Then
                myfrmDB_DataGrid.Close()
            End If
        End If

        rs.Close()
    End Sub

    Private Sub btnZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZero.Click
        Dim SQL As String

        If MessageBox.Show("Wollen Sie alle Datenfelder '" & coxFields.Text & "'" & vbCrLf & _
                           "auf Null setzen?", "Mitgliederdaten", MessageBoxButtons.OKCancel, _
                            MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.OK Then

            ' No WHERE clause, so every row in Mitglieder is set to 0.
            SQL = "UPDATE Mitglieder SET [" & coxFields.Text.Replace("]", "]]") & "]=0;"
            GloADOConn.Execute(SQL)
            If Not myfrmDB_DataGrid Is Nothing Then
                myfrmDB_DataGrid.Close()
            End If
        End If
    End Sub

    Private Sub GetIDs()
        Dim rs As ADODB.Recordset = New ADODB.Recordset

        '--- diverse IDs werden aktuell aus den Comboboxes geholt
        DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT * FROM [Position]", False)
        ' The position ID is looked up by name across the whole Position table, the same way
        ' GetIDAbschnitt resolves Abschnitt names.
        IDPosition = Name_to_ID(rs, coxPosition.Text, False)
        rs.Close()

        IDAbVon = GetIDAbschnitt(coxAbVon.Text)
        IDAbBis = GetIDAbschnitt(coxAbBis.Text)
        ' A range picked in reverse, say 7 to 3, is swapped to 3 to 7 so the BETWEEN in
        ' btnStart_Click still matches.
        If IDAbVon > IDAbBis Then
            Dim Aktidabbis As Integer = IDAbBis
            IDAbBis = IDAbVon
            IDAbVon = Aktidabbis

        End If

        '--- Feld Num für 'coxFields` ermitteln
        FieldNum = DBFieldNumFromName(coxFields.Text)

    End Sub

    '------------------------------------------------------------------------------------------------------------
    '--- "Abschnitt"-ID über Namen ermitteln
    '------------------------------------------------------------------------------------------------------------
    Private Function GetIDAbschnitt(ByVal Abschnitt As String) As Integer
        Dim rs As ADODB.Recordset = New ADODB.Recordset

        DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT * FROM Abschnitt", False)
        ' The whole Abschnitt table is loaded so Name_to_ID can match the name to its ID.
        GetIDAbschnitt = Name_to_ID(rs, Abschnitt, False)
        rs.Close()
    End Function

End Class
