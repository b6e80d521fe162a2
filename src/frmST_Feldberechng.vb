' Manages stored field-calculation formulas (table Funktionen) and named values (rows in Optionen
' whose name starts with ">"), and applies the formulas to member records. Load fills both grids
' and opens RSetMitgl, which holds either all members or only the selected ones, depending on
' checkQuery. Run, RunAll and Test start at the first record of RSetMitgl and hand it to
' clsFunktionen. Grid edits set FunktionChanged or WertChanged, saving or reloading clears them,
' and the close handler checks them before discarding. Saving replaces every stored row of that
' grid with the grid's current content.
Imports ADODB
Imports System.Reflection 'fehlende Parameter

Public Class frmST_Feldberechng
    ''' <summary>
    ''' Member recordset shared by the run and test buttons; OpenRSetMitgl reopens it whenever
    ''' checkQuery changes.
    ''' </summary>
    Dim RSetMitgl As New ADODB.Recordset
    ''' <summary>
    ''' Stays open after Load so that DGridSave can delete and rewrite the stored functions through
    ''' it.
    ''' </summary>
    Dim RSetFktn As New ADODB.Recordset
    Dim DStack() As String    'Stack für Operands
    Dim RStack() As Short   'Stack für Operatoren/Operanden-Prioritäten
    Dim MyFunctions As New clsFunktionen  'Klasse für eigene Funktionen
    Dim TTip As New ToolTip
    ''' <summary>
    ''' Set by edits, add and remove in the function grid, cleared after load and save; read by
    ''' myCL_MyClick.
    ''' </summary>
    Dim FunktionChanged As Boolean
    ''' <summary>
    ''' Same role as FunktionChanged, for the value grid.
    ''' </summary>
    Dim WertChanged As Boolean
    Private Sub frmST_Feldberechng_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Closes at once, without the unsaved-change prompt that myCL_MyClick shows.
        If Asc(e.KeyChar) = System.Windows.Forms.Keys.Escape Then Me.Close()
    End Sub

    Private Sub frmST_Funktionen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetHelpTopic(Me, "MenuStamm_Berechnungen")

        ' A local ToolTip, separate from the TTip field, which OpenRSetMitgl uses for the record
        ' counts.
        Dim TTip As New ToolTip
        TTip.SetToolTip(btnTestFunktion, "ohne Änderung der Daten")
        TTip.SetToolTip(checkQuery, GloMiQuery)
        ' The query option can only be ticked when a query text exists.
        checkQuery.Enabled = (GloMiQuery <> "")

        DBOpenADODBRecordSet(False, GloADOConn, RSetFktn, "SELECT * FROM Funktionen ORDER BY Folge", False)
        With RSetFktn
            While Not .EOF
                ' Grid column 0 takes field 1 and column 1 (the formula text) takes field 2;
                ' DGridSave writes them back the same way, with the row position in field 0.
                dgridFktn.Rows.Add(.Fields(1).Value, .Fields(2).Value)
                .MoveNext()
            End While
        End With
        WerteToGrid()
        OpenRSetMitgl()
        ' Cleared last, so the form opens with no pending function changes whatever the fill did.
        FunktionChanged = False

        ' A read-only database disables both editing tabs.
        TabPage1.Enabled = Not GloDBFileRO
        TabPage2.Enabled = Not GloDBFileRO

    End Sub
    ''' <summary>
    ''' Reloads the value grid from Optionen, keeping only names with a leading "&gt;" and stripping
    ''' it, so "&gt;Satz" shows as "Satz"; DGridSave adds the prefix back.
    ''' </summary>
    Private Sub WerteToGrid()
        Dim RSet As New Recordset
        dgridWert.Rows.Clear()
        DBOpenADODBRecordSet(False, GloADOConn, RSet, "SELECT * FROM Optionen", False)
        With RSet
            .MoveFirst()
            While Not .EOF
                If Microsoft.VisualBasic.Left(.Fields(0).Value, 1) = ">" Then
                    dgridWert.Rows.Add(Mid(.Fields(0).Value, 2), .Fields(1).Value)
                End If
                .MoveNext()
            End While
            .Close()
        End With
        WertChanged = False
    End Sub
    ''' <summary>
    ''' Callable from other forms; the row is not stored yet, so it counts as an unsaved change.
    ''' </summary>
    Friend Sub WertToGrid(ByVal Name As String, ByVal Wert As String)
        dgridWert.Rows.Add(Name, Wert)
        WertChanged = True
    End Sub
    Private Sub btnRunFunktion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunFunktion.Click
        Dim Funktion As String
        Dim MitgNr As Short

        If dgridFktn.SelectedRows.Count = 0 Then Exit Sub
        ' Nothing to do when the member set is empty.
        If RSetMitgl.RecordCount = 0 Then Exit Sub

        Funktion = dgridFktn.SelectedRows(0).Cells(1).Value
        If Funktion = "" Then Exit Sub
        Dim Question As String = "Wollen Sie wirklich die Berechnung:" + ControlChars.CrLf + _
                Funktion + ControlChars.CrLf + "für "
        If checkQuery.Checked Then
            Question += "die ausgewählten"
        Else
            Question += "alle"
        End If
        Question += " Mitglieder ausführen?"
        If MessageBox.Show(Question, "Berechnung ausführen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            RSetMitgl.MoveFirst()
            ' A first call with the last argument False, as in the test button, must succeed
            ' before any record is processed with True.
            If MyFunctions.FunktionOnRecord(RSetMitgl, Funktion, False) Then
                ProgressBar1.Visible = True
                Dim RecCount As Short = RSetMitgl.RecordCount
                For MitgNr = 1 To RecCount
                    ' Stops at the first record that fails; records already processed keep their
                    ' results.
                    If Not MyFunctions.FunktionOnRecord(RSetMitgl, Funktion, True) Then Exit For
                    ' Percentage of records done, e.g. record 1 of 4 gives 25.
                    ProgressBar1.Value = (MitgNr / RecCount) * 100
                    RSetMitgl.MoveNext()
                Next
                ProgressBar1.Visible = False
                ' Refreshes the data grid form, if open, so it shows the recalculated fields.
                If myfrmDB_DataGrid IsNot Nothing Then myfrmDB_DataGrid.AdapterFill()
            End If
        End If
    End Sub

    Private Sub btnTestFunktion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestFunktion.Click
        Dim Funktion As String

        If dgridFktn.SelectedRows.Count = 0 Then Exit Sub

        Funktion = dgridFktn.SelectedRows(0).Cells(1).Value
        If Funktion = "" Then Exit Sub
        ' Formulas over 255 characters are rejected before any evaluation.
        If Len(Funktion) > 255 Then
            MessageBox.Show("Funktion ist zu lang (>255 Zeichen)", "Feldfunktion testen", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Evaluation uses the last argument False, the same first check Run makes before
        ' processing all records.
        RSetMitgl.MoveFirst()      ' tested on the first member, as Run tests it
        If MyFunctions.FunktionOnRecord(RSetMitgl, Funktion, False) Then
            MessageBox.Show("Funktion i.O.", "Feldfunktion testen", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    ''' <summary>
    ''' Runs the functions stored in Funktionen rather than the grid rows, so unsaved grid edits
    ''' take no part; RSet is only used to see whether any are stored.
    ''' </summary>
    Private Sub btnRunAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunAll.Click
        Dim RSet As New ADODB.Recordset
        Dim MitgNr As Short
        Dim RecCount As Short = RSetMitgl.RecordCount

        If RecCount = 0 Then Exit Sub

        DBOpenADODBRecordSet(True, GloADOConn, RSet, "SELECT * FROM Funktionen ORDER BY Folge", False)
        If RSet.RecordCount > 0 Then
            Dim Question As String = "Wollen Sie alle gespeicherten!! Funktionen" + ControlChars.CrLf + "für "
            If checkQuery.Checked Then
                Question += "die ausgewählten"
            Else
                Question += "alle"
            End If
            Question += " Mitglieder ausführen?"
            If MessageBox.Show(Question, "Funktionen ausführen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                RSetMitgl.MoveFirst()
                ProgressBar1.Visible = True
                For MitgNr = 1 To RecCount
                    ' The result is ignored, so unlike Run every record is processed.
                    MyFunctions.RunFktnsOnRecord(RSetMitgl, True)
                    ProgressBar1.Value = (MitgNr / RecCount) * 100
                    RSetMitgl.MoveNext()
                Next
                ProgressBar1.Visible = False
                If myfrmDB_DataGrid IsNot Nothing Then myfrmDB_DataGrid.AdapterFill()
            End If
        End If
        RSet.Close()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        DGRidAdd(dgridFktn)
    End Sub
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        DGridRemove(dgridFktn)
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        DGridSave(dgridFktn)
        FunktionChanged = False
    End Sub
    Private Sub btnAddX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddX.Click
        DGRidAdd(dgridWert)
    End Sub
    Private Sub btnSaveX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveX.Click
        DGridSave(dgridWert)
        WertChanged = False
    End Sub
    Private Sub btnRemoveX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveX.Click
        DGridRemove(dgridWert)
    End Sub
    ''' <summary>
    ''' On an empty grid a row is appended, and in the function grid its column 0 starts as True.
    ''' Otherwise a row is inserted above the selected one, selected, and given the current cell in
    ''' column 1; with rows but no selection nothing happens.
    ''' </summary>
    Private Sub DGRidAdd(ByRef DGrid As DataGridView)
        Dim RowIndex As Short
        If DGrid.Rows.Count = 0 Then
            If DGrid.Name = "dgridFktn" Then
                DGrid.Rows.Add(True)
            Else
                DGrid.Rows.Add()
            End If
        Else
            If DGrid.SelectedRows.Count <> 0 Then
                RowIndex = CType(DGrid.SelectedRows(0).Cells(0).RowIndex, Short)
                DGrid.Rows.Insert(RowIndex)
                DGrid.ClearSelection()
                DGrid.Rows(RowIndex).Selected = True
                If DGrid.Name = "dgridFktn" Then
                    DGrid.Rows(RowIndex).Cells(0).Value = True
                End If
                DGrid.CurrentCell = DGrid.Rows(RowIndex).Cells(1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Marks the grid's change flag only when rows were actually deleted, then has the mask form,
    ''' if open, refresh its read-only fields.
    ''' </summary>
    Private Sub DGridRemove(ByRef DGrid As DataGridView)
        If DataGridView_SelRowsDelete(DGrid, False, "") Then
            If DGrid.Name = "dgridFktn" Then FunktionChanged = True Else WertChanged = True
            If myfrmDB_Maske IsNot Nothing Then
                myfrmDB_Maske.SetFieldRO()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rewrites storage from the grid. For functions, every record is deleted and each row with
    ''' formula text is added with its 1-based grid position in field 0: rows 1 and 3 filled and row
    ''' 2 empty give positions 1 and 3, so the order survives.
    ''' </summary>
    Private Sub DGridSave(ByRef DGrid As DataGridView)
        Dim RecCount As Short
        Dim RecNo As Short
        If DGrid.Name = "dgridFktn" Then
            'Kopie der Tabelle auf RSet
            RecCount = RSetFktn.RecordCount 'Recordcount
            For RecNo = 1 To RecCount
                ' Moving to the first record each time keeps the cursor off the row just deleted.
                RSetFktn.MoveFirst() 'alle Datensaetze loeschen
                RSetFktn.Delete(AffectEnum.adAffectCurrent)
            Next
            ' Commits the deletions before the new rows are added.
            RSetFktn.UpdateBatch(AffectEnum.adAffectAll)
            RecCount = DGrid.Rows.Count
            For RecNo = 1 To RecCount  'Alle Records vom Grid zum Recordset
                ' Rows with an empty or unset formula cell are not stored.
                If DGrid.Item(1, RecNo - 1).Value <> "" Then
                    RSetFktn.AddNew(Missing.Value, Missing.Value)
                    RSetFktn.Fields(0).Value = RecNo
                    RSetFktn.Fields(1).Value = DGrid.Item(0, RecNo - 1).Value
                    RSetFktn.Fields(2).Value = DGrid.Item(1, RecNo - 1).Value
                End If
            Next
            RSetFktn.UpdateBatch()
        Else
            ' Removes every stored value at once, then re-adds the grid rows with the ">" prefix
            ' restored; rows without a name are dropped.
            GloADOConn.Execute("DELETE FROM Optionen WHERE NameI LIKE '>%'")
            RecCount = DGrid.Rows.Count
            For RecNo = 1 To RecCount  'Alle Records vom Grid zum Recordset
                If DGrid.Item(0, RecNo - 1).Value IsNot Nothing AndAlso DGrid.Item(0, RecNo - 1).Value IsNot DBNull.Value Then
                    OptionPut(">" & DGrid.Item(0, RecNo - 1).Value, DGrid.Item(1, RecNo - 1).Value)
                End If
            Next
        End If
        CheckFunctionOrtBank(True)
    End Sub

    ''' <summary>
    ''' Names the unsaved parts in the prompt: with both flags set it reads "Die geänderten
    ''' Funktionen und Werte sind nicht gesichert." Cancel is the default button and keeps the form
    ''' open.
    ''' </summary>
    Private Sub myCL_MyClick() Handles myCL.MyClick
        Dim Question As String = "Die geänderten "
        Dim QuestionGeaenderteFelder As String = ""

        If FunktionChanged Then
            QuestionGeaenderteFelder += "Funktionen "
        End If
        If WertChanged Then
            If QuestionGeaenderteFelder <> "" Then
                QuestionGeaenderteFelder += "und "
            End If
            QuestionGeaenderteFelder += "Werte "
        End If
        If QuestionGeaenderteFelder = "" Then
            Me.Close()
        Else
            Question += QuestionGeaenderteFelder + "sind nicht gesichert."
            If MessageBox.Show(Question, Me.Text + " beenden", MessageBoxButtons.OKCancel, _
                        MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.OK Then
                Me.Close()
            End If
        End If
    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        ' Row order matters because DGridSave stores each row's position.
        DataGridView_UpDown(dgridFktn, -1)
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        DataGridView_UpDown(dgridFktn, 1)
    End Sub

    ''' <summary>
    ''' The input dialog edits the selected formula and can return up to two name/value pairs
    ''' (Wert(n,1) name, Wert(n,2) value). Pairs with a name go to the value grid, and the edited
    ''' text is written back to the row.
    ''' </summary>
    Private Sub btnEingabe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEingabe.Click
        If dgridFktn.SelectedRows.Count = 0 Then
            MessageBox.Show("Bitte erst eine Tabellenzeile markieren.", "Funktion nicht ausführbar", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim myfrmST_FeldEingabe As New frmST_Feldeingabe

        myfrmST_FeldEingabe.texFunktion.Text = dgridFktn.SelectedRows(0).Cells(1).Value
        If myfrmST_FeldEingabe.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If myfrmST_FeldEingabe.Wert(1, 1) <> "" Then
                WertToGrid(myfrmST_FeldEingabe.Wert(1, 1), myfrmST_FeldEingabe.Wert(1, 2))
            End If
            If myfrmST_FeldEingabe.Wert(2, 1) <> "" Then
                WertToGrid(myfrmST_FeldEingabe.Wert(2, 1), myfrmST_FeldEingabe.Wert(2, 2))
            End If
            dgridFktn.SelectedRows(0).Cells(1).Value = myfrmST_FeldEingabe.texFunktion.Text
        End If
        myfrmST_FeldEingabe.Dispose()
    End Sub

    Private Sub OpenRSetMitgl()
        Dim SQL As String
        ' Ticked: only the selected members; otherwise all of them. The tooltips then show how
        ' many records the run buttons will process.
        If checkQuery.Checked Then
            SQL = GetMGSelectedQuery(4, True, "Mitglieder")
        Else
            SQL = GetMGSelectedQuery(1, True, "Mitglieder")
        End If
        DBOpenADODBRecordSet(False, GloADOConn, RSetMitgl, SQL, False)
        Dim RecCount As Integer = RSetMitgl.RecordCount
        SQL = "Anzahl der Datensätze:" + CStr(RecCount)
        TTip.SetToolTip(btnRunFunktion, SQL)
        TTip.SetToolTip(btnRunAll, SQL)
    End Sub

    Private Sub checkQuery_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles checkQuery.CheckStateChanged
        ' ADO raises an error when Open is called on an open recordset, so it is closed first.
        RSetMitgl.Close()
        OpenRSetMitgl()
    End Sub

    Private Sub checkTrace_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles checkTrace.Click
        ' Switches function tracing and empties any trace text collected so far.
        GloTraceFunction = checkTrace.Checked
        GloTraceContent = ""
    End Sub

    Private Sub dgridFktn_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridFktn.CellValueChanged
        FunktionChanged = True
    End Sub

    Private Sub dgridWert_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridWert.CellValueChanged
        WertChanged = True
    End Sub
End Class
