''' <summary>
''' Shows all meters with their owners in one grid and the readings of the selected meter in a
''' second grid bound to the dataset table "Zählerstände". When the meter selection changes, the
''' pending reading edits are first written through the shared data adapter, and only on success is
''' the table refilled for the new meter ID. New readings are added as DataRows to that table. The
''' OK button saves the same way and closes only when the save succeeds. The adapter and dataset are
''' fields shared by the selection, add and save handlers.
''' </summary>
Public Class frmZähler_Stände
    Dim DataAdapterStände As New OleDb.OleDbDataAdapter
    Dim MyDataset As New DataSet
    Dim ArtID As Integer

    Private Sub frmZähler_Stände_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetHelpTopic(Me, "MenuZähler_erfassen")
        SetControlFont(Me)
        OptionGetLocation(Me, "")
        ' A 0.6 factor on a width of 1000 puts the splitter at 600.
        SplitContainer1.SplitterDistance = CInt(0.6 * SplitContainer1.Width) ' Erst hier gehts!

        Dim MyOleDBConn As New OleDb.OleDbConnection
        DBOpenMyOleDBConn(MyOleDBConn, GloDBLocalOrServer)
        Dim MyCmd As New OleDb.OleDbCommand
        MyCmd.Connection = MyOleDBConn

        ' The RIGHT JOIN keeps meters without a member, so Nachname and Vorname can be DBNull. The
        ' fifth column is the meter ID that the other handlers read as grid column 4.
        MyCmd.CommandText = "SELECT Nachname, Vorname, Zählertypen.Typ AS Zählertyp, Zählername, Zähler.ID AS ZID FROM Mitglieder RIGHT JOIN (Zählertypen INNER JOIN Zähler ON Zählertypen.ID=Zähler.Zählertyp) ON Mitglieder.MNr=Zähler.MNr ORDER BY Nachname, Vorname, Zählertypen.Typ;"
        Dim MyDR As OleDb.OleDbDataReader = MyCmd.ExecuteReader
        While MyDR.Read()
            gridZähler.Rows.Add(New Object() {MyDR(0), MyDR(1), MyDR(2), MyDR(3), MyDR(4)})
        End While
        MyDR.Close()
        MyDR = Nothing
        MyOleDBConn.Close()

    End Sub

    Private Sub mybtnCancel_MyClick() Handles mybtnCancel.MyClick
        Me.Close()
    End Sub

    Private Sub mybtnOK_MyClick() Handles mybtnOK.MyClick
        ' If saving fails, the form stays open so the user can correct the input.
        If UpdateOK() Then
            Me.Close()
        End If
    End Sub

    Private Sub frmZähler_Stände_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Stores the window position that OptionGetLocation restores on load.
        OptionPutLocation(Me, "")
    End Sub

    Private Sub btnNewRow_Click(sender As Object, e As EventArgs) Handles btnNewRow.Click
        If gridZähler.SelectedRows.Count = 0 Then
            MessageBox.Show("Bitte einen Zähler markieren.", "Neuer Zählerstand", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim NewRow As DataRow
        NewRow = MyDataset.Tables("Zählerstände").NewRow()
        ' Columns are set by position: 1 is the meter ID, 2 the date, 3 the reading (starting at
        ' 0) and 4 the flag. This relies on the column order returned by SELECT *.
        NewRow(1) = gridZähler.Item(4, gridZähler.SelectedRows(0).Cells(0).RowIndex).Value
        NewRow(2) = Format(DatePicker.Value, "d")
        NewRow(3) = 0
        NewRow(4) = False
        MyDataset.Tables("Zählerstände").Rows.Add(NewRow)

        Dim RowScroll As Short
#Disable Warning BC42016 ' Impliziete Konvertierung von "Integer" in "Short".
        ' Subtracting the fully visible rows from the total gives the first index that brings the
        ' last row into view. With 25 rows and 10 visible, this is 15. With fewer rows than fit on
        ' screen, the result is negative and is clamped to 0.
        RowScroll = Me.gridStände.Rows.Count - Me.gridStände.DisplayedRowCount(True)
#Enable Warning BC42016 ' Impliziete Konvertierung von "Integer" in "Short".
        If RowScroll < 0 Then RowScroll = 0
        Me.gridStände.FirstDisplayedScrollingRowIndex = RowScroll

    End Sub

    Private Sub gridZähler_SelectionChanged(sender As Object, e As EventArgs) Handles gridZähler.SelectionChanged
        'Zuerst prüfen, ob vorheriges Update korrekt war. Sonst zurück und Anzeige des eingegebenen Zählerstandes sichern
        If gridZähler.SelectedRows.Count = 0 Then Exit Sub
        ' A failed save leaves the old readings loaded, so the rejected input stays visible for
        ' correction.
        If UpdateOK() = False Then Exit Sub

        Dim ArtID As Integer
        Dim xi As Integer = gridZähler.SelectedRows(0).Cells(0).RowIndex
        ' Rows with an empty Nachname, meaning meters without a member, load no readings.
        If gridZähler.Item(0, xi).Value Is DBNull.Value Then Exit Sub
        ArtID = gridZähler.Item(4, xi).Value

        'Das Dataset und das Adapter aufbauen
        Dim MyCmd As New OleDb.OleDbCommand
        Dim MyConnection As New OleDb.OleDbConnection
        MyCmd.Connection = MyConnection
        MyCmd.CommandText = "SELECT * FROM Zählerstände WHERE ZID = " & ArtID & " ORDER BY Ablesedatum;"
        DataAdapterStände.SelectCommand = MyCmd
        ' The builder derives insert, update and delete commands from the new SelectCommand, and
        ' UpdateOK uses them.
        Dim MyCommandBuilder As New OleDb.OleDbCommandBuilder(DataAdapterStände)

        'Das MyDataset löschen (sonst wächst es bei jedem Durchgang immer um die letzten Datenliste an!!!
        If MyDataset.Tables("Zählerstände") IsNot Nothing Then
            MyDataset.Tables("Zählerstände").Clear()
        End If

        DBOpenMyOleDBConn(MyConnection, GloDBLocalOrServer)
        DataAdapterStände.Fill(MyDataset, "Zählerstände")
        MyConnection.Close()

        gridStände.DataSource = MyDataset.Tables("Zählerstände")

        ' The first row, which is the oldest by Ablesedatum, gets column 4 set to True and locked.
        If gridStände.Rows.Count > 1 Then
            gridStände(4, 0).Value = True
            gridStände(4, 0).ReadOnly = True
        End If

        labZähler.Text = gridZähler(2, xi).Value & " - " & gridZähler(3, xi).Value
    End Sub

    Private Function UpdateOK() As Boolean
        ' Before any meter has been selected, the table does not exist and there is nothing to
        ' save.
        If MyDataset.Tables("Zählerstände") Is Nothing Then Return True

        ' Any exception during Update jumps to L0. The label is reached only this way because
        ' Return True comes first.
        On Error GoTo L0
        DataAdapterStände.Update(MyDataset, "Zählerstände")
        Return True
L0:     MessageBox.Show("Bitten den Zählerstand korrigieren!", "Update fehlgeschlagen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Return False

    End Function

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        DataGridView_SelRowsDelete(gridStände, False, "")
    End Sub

End Class
