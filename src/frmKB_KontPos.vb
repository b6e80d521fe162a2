''' <summary>
''' Shows either the accounts or the budget positions of the current cash book section in a grid,
''' where the user can insert, delete, reorder, rename and rebook rows or chart one column. Start
''' must run first: it sets the mode fields and opens adoNameID, and its Show call raises Load,
''' which builds the columns from KontoPosition before RecordToDataGrid fills them. RecordToDataGrid
''' recomputes the global stores through Berechnen_Konten or Berechnen_Plan and rebuilds every row,
''' the last row always being the total. Grid edits only enable btnGridToRSet, whose click hands the
''' grid to DataGridToRecord and reloads it; renames and bank fields are written straight through
''' adoNameID, which stays open until FormClosing.
''' </summary>
Public Class frmKB_KontPos
    Dim KontoPosition As String        '"Konto" oder "Position"
    Dim KontoKPositionK As String      'WHERE-Bedingung
    ''' <summary>
    ''' Name of the table that DataGridToRecord rewrites for the section ("Kontenplan" or
    ''' "Haushaltsplan"); it also starts the window title.
    ''' </summary>
    Dim KontenplanHaushaltsplan As String
    ''' <summary>
    ''' Name cell value captured in CellEnter, so CellEndEdit can tell whether the name was changed
    ''' and which record to rename.
    ''' </summary>
    Dim OldName As String
    ''' <summary>
    ''' Opened in Start over the whole name table, not filtered by section, and shared by
    ''' Name_to_ID, the rename and the bank-field edits; closed in FormClosing.
    ''' </summary>
    Dim adoNameID As New ADODB.Recordset    'für Kontonummer, BLZ,IBAN
    ''' <summary>
    ''' "Konten" selects account mode; any other value selects position mode.
    ''' </summary>
    Public Sub Start(ByVal KoPo As String)  'Konten oder Positionen
        Dim adoTempo As New ADODB.Recordset
        If KoPo = "Konten" Then
            SetHelpTopic(Me, "MenuKBuch_Konten")
            KontoPosition = "Konto"
            KontenplanHaushaltsplan = "Kontenplan"
            KontoKPositionK = "Konto"
            ' Only account mode shows the bank-data check box.
            chKontonummer.Visible = True
        Else
            SetHelpTopic(Me, "MenuKBuch_Positionen")
            KontoPosition = "Position"
            KontenplanHaushaltsplan = "Haushaltsplan"
            KontoKPositionK = "Position"
            ' Only position mode offers copying plan values into the following sections.
            btnCopyPlan.Visible = True
        End If
        ' Every row of the name table is loaded, so name lookups and renames apply across all
        ' sections.
        DBOpenADODBRecordSet(False, GloADOConn, adoNameID, "SELECT * FROM [" & KontoKPositionK & "]", False)

        If KontoPosition = "Konto" Then
            Berechnen_Konten(False, 0)  '1.Aufruf; Bestand ist hier nicht zu berechnen
        Else
            Berechnen_Plan(False, 0)
        End If
        ' Show raises Load, which needs the mode fields set above to build the matching columns.
        MyBase.Show()
        ' A read-only database file disables editing, reordering and rebooking but leaves charting
        ' available.
        datgridKoPo.ReadOnly = GloDBFileRO
        groupEdit.Enabled = Not GloDBFileRO
        groupFolge.Enabled = Not GloDBFileRO
        btnUmbuchen.Enabled = Not GloDBFileRO
    End Sub
    Private Sub frmKB_KoPoShow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ToolTip1 As New System.Windows.Forms.ToolTip()
        ToolTip1.SetToolTip(btnGraf, "Alle Werte grafisch darstellen")
        ToolTip1.SetToolTip(btnGrafSum, "Nur Summenwerte grafisch darstellen")
        ToolTip1.SetToolTip(btnCopyPlan, " Bitte die gewünschten Zeilen markieren.")
        SetControlFont(Me)
        ' Window position is stored separately for each mode, under "KB_Konto" or "KB_Position".
        OptionGetLocation(Me, "KB_" & KontoPosition)
        ' Columns must exist before RecordToDataGrid addresses cells by column index.
        NewDataGrid()
        Me.RecordToDataGrid()
        If KontoPosition = "Position" Then
            ' Headers 5 to 7 were just set by RecordToDataGrid to "Plan " plus the section names,
            ' so the button reads "Plan A nach Plan B und Plan C kopieren".
            btnCopyPlan.Text = datgridKoPo.Columns(5).HeaderText & " nach " & datgridKoPo.Columns(6).HeaderText & " und " & datgridKoPo.Columns(7).HeaderText & " kopieren"
        End If
    End Sub
    ''' <summary>
    ''' Saves the position under the same key Load read it from and closes the name recordset, which
    ''' no handler may use afterwards.
    ''' </summary>
    Private Sub frmKB_KontPos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        OptionPutLocation(Me, "KB_" & KontoPosition)
        adoNameID.Close()
    End Sub
    ''' <summary>
    ''' Key code 27 is Escape.
    ''' </summary>
    Private Sub frmKB_KoPoShow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        'Abbrechen
        If Asc(e.KeyChar) = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Unchecking first makes CheckedChanged show Anzahl and Summe again and hide the bank columns;
    ''' the reload then disables this button until the next edit.
    ''' </summary>
    Private Sub btnGridToRSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridToRSet.Click
        chKontonummer.Checked = False
        DataGridToRecord()
        RecordToDataGrid()
    End Sub
    ''' <summary>
    ''' The new row goes above the selected one with the placeholder name "*NEU*" and an empty
    ''' Folge; the real order number is assigned from the row position when saving.
    ''' </summary>
    Private Sub btnEinfügen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsert.Click
        Dim SourceRow As Short
        If datgridKoPo.SelectedRows.Count = 0 Then Exit Sub
        SourceRow = datgridKoPo.SelectedRows.Item(0).Cells(0).RowIndex
        If KontoPosition = "Konto" Then
            ' Four values for the account columns, eight for the position columns, matching what
            ' NewDataGrid created.
            datgridKoPo.Rows.Insert(SourceRow, "", "*NEU*", 0, 0)
        Else
            datgridKoPo.Rows.Insert(SourceRow, "", "*NEU*", 0, 0, 0, 0, 0, 0)
        End If
        btnGridToRSet.Enabled = True
    End Sub
    ''' <summary>
    ''' Only rows without bookings can be deleted; sum rows (name starting with "#") count as
    ''' deletable whatever their count, and LightBlue rows (the total, plus row 0 in position mode)
    ''' are ignored.
    ''' </summary>
    Private Sub btnLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim Anzahl, SourceRow As Integer
        Dim NeuesKonto As Boolean
        If datgridKoPo.SelectedRows.Count = 0 Then Exit Sub
        SourceRow = datgridKoPo.SelectedRows.Item(0).Cells(0).RowIndex
        Dim Wert As String = datgridKoPo.Item(1, SourceRow).Value
        If datgridKoPo.Item(2, SourceRow).Value IsNot System.DBNull.Value Then Anzahl = datgridKoPo.Item(2, SourceRow).Value
        ' Anzahl is read before this check, but a protected row leaves without using it.
        If datgridKoPo.Rows(SourceRow).DefaultCellStyle.BackColor = Color.LightBlue Then Exit Sub
        If Strings.Left(Wert, 1) = "#" Then
            NeuesKonto = True
        Else
            ' An empty Anzahl cell leaves Anzahl at 0, so such a row counts as deletable; with
            ' Anzahl 3 the message reports 3 bookings and nothing is removed.
            If Val(Anzahl) = 0 Then NeuesKonto = True
        End If
        If Not NeuesKonto Then
            Dim kp As String
            If KontoPosition = "Konto" Then kp = "dieses " Else kp = "diese "
            kp &= KontoPosition
            MessageBox.Show("Für " & kp & " existieren noch " & Anzahl & " Buchungen." & vbCrLf & _
                "Daher kann " & kp & " nicht gelöscht werden.", KontoPosition & "  löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf MessageBox.Show("Wollen Sie " & KontoPosition & vbCrLf & vbCrLf & """" & Wert & """" & vbCrLf & vbCrLf & "wirklich löschen ?", _
            KontoPosition & " löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
            datgridKoPo.Rows.RemoveAt(SourceRow)
        End If
        btnGridToRSet.Enabled = True
    End Sub
    Private Sub btnGraf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGraf.Click
        GraphicData(False)
    End Sub
    Private Sub btnGrafSum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGrafSum.Click
        GraphicData(True)
    End Sub
    Private Sub MyBtnOK_MyClick() Handles MyBtnOK.MyClick
        Me.Close()
    End Sub
    Private Sub btnUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Click
        UpDown(-1)
    End Sub
    Private Sub btnDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDown.Click
        UpDown(1)
    End Sub
    ''' <summary>
    ''' direction is -1 for up and +1 for down.
    ''' </summary>
    Private Sub UpDown(ByVal direction As Short)
        Dim SourceRow As Integer
        If datgridKoPo.SelectedRows.Count = 0 Then Exit Sub
        SourceRow = datgridKoPo.SelectedRows.Item(0).Cells(0).RowIndex
        ' Row 0 is never moved, and the last row (the total) never moves or receives a row. With
        ' 10 rows (0 to 9), up works from rows 2 to 8 and down from rows 1 to 7.
        If direction < 0 And (SourceRow < 2 Or SourceRow > datgridKoPo.RowCount - 2) Then Exit Sub
        If direction > 0 And (SourceRow < 1 Or SourceRow > datgridKoPo.RowCount - 3) Then Exit Sub
        DataGridView_UpDown(datgridKoPo, direction)
        ' After the move the row is restyled at SourceRow + direction, the index it now occupies,
        ' because colours and read-only flags are set per row.
        SetOneRowFieldProps(SourceRow + direction)
        btnGridToRSet.Enabled = True
    End Sub
    ''' <summary>
    ''' Moves every booking of one name to another inside the current section only; the grid is
    ''' reloaded afterwards so counts and sums reflect the change.
    ''' </summary>
    Private Sub btnUmbuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUmbuchen.Click
        Dim SourceName, DestinName As String
        Dim SourceID, DestinID As Integer
        If datgridKoPo.SelectedRows.Count <> 2 Then
            'nicht 2 Zeilen markiert
            MessageBox.Show("Bitte die Zeilen der Ursprungs- und Zielposition markieren." & vbCrLf & _
                "Beim Markieren der 2. Zeile Strg- (bzw. Ctrl) Taste gedrückt halten.", "Umbuchen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The second entry of SelectedRows is treated as the source and the first as the
        ' destination.
        SourceName = datgridKoPo.SelectedRows.Item(1).Cells(1).Value
        DestinName = datgridKoPo.SelectedRows.Item(0).Cells(1).Value
        If MessageBox.Show("Wollen Sie " & datgridKoPo.SelectedRows.Item(1).Cells(2).Value & " Buchungen von" & vbCrLf & _
        vbCrLf & """" & SourceName & """" & vbCrLf & vbCrLf & "auf" & vbCrLf & vbCrLf & _
        """" & DestinName & """" & vbCrLf & vbCrLf & "umbuchen?", "Umbuchen", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) _
        <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' A source with zero or negative bookings is left alone, even after the user confirmed.
        If Val(datgridKoPo.SelectedRows.Item(1).Cells(2).Value) <= 0 Then
            Exit Sub
        End If
        ' Both names are looked up in the name table to get the IDs stored in Kassenbuch.
        SourceID = Name_to_ID(adoNameID, SourceName, False)
        DestinID = Name_to_ID(adoNameID, DestinName, False)
        ' Only rows of GloKBAbschnitt whose Konto or Position column holds the source ID are
        ' switched to the destination ID.
        DBExecuteCommand("UPDATE Kassenbuch SET [" & KontoKPositionK & "]=" & Str(DestinID) & _
        " WHERE ((Abschnitt=" & GloKBAbschnitt & " AND [" & KontoKPositionK & "]=" & Str(SourceID) & "));")
        RecordToDataGrid()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from the global store of the current mode, whose upper bound is the index
    ''' of the total row; with UBound 5 the grid gets six rows, rows 0 to 4 numbered 1 to 5 and row
    ''' 5 the total with an empty Folge.
    ''' </summary>
    Private Sub RecordToDataGrid()
        Dim i, NumberOfKonten, PositionSelected As Short
        Dim AbschnittText As String
        If KontoPosition = "Konto" Then
            Berechnen_Konten(False, 0)
            NumberOfKonten = UBound(GloKontoSpeicher)
        Else
            Berechnen_Plan(False, 0)
            NumberOfKonten = UBound(GloPlanSpeicher)
        End If
        ' An upper bound of 0 means the store holds only the total, and the grid is left as it
        ' was.
        If NumberOfKonten = 0 Then Exit Sub
        AbschnittText = GloKBAbschnittName()
        Me.Text = KontenplanHaushaltsplan & " von " & AbschnittText
        ' The selected row is remembered by index and reselected after the rebuild; index 0 is not
        ' reselected.
        If datgridKoPo.SelectedRows.Count > 0 Then PositionSelected = datgridKoPo.SelectedRows.Item(0).Cells(0).RowIndex
        datgridKoPo.Rows.Clear()
        If KontoPosition = "Konto" Then
            'Konten
            For i = 0 To NumberOfKonten
                datgridKoPo.Rows.Add()
                datgridKoPo.Item(0, i).Value = i + 1
                datgridKoPo.Item(1, i).Value = GloKontoSpeicher(i).Name
                datgridKoPo.Item(2, i).Value = GloKontoSpeicher(i).Count
                datgridKoPo.Item(3, i).Value = GloKontoSpeicher(i).Sum
            Next
            datgridKoPo.Item(0, NumberOfKonten).Value = ""
        Else
            ' Plan columns are headed with this section and the next two, as returned by
            ' NextAbschnitt.
            datgridKoPo.Columns(5).HeaderText = "Plan " & AbschnittText
            datgridKoPo.Columns(6).HeaderText = "Plan " & NextAbschnitt(1, AbschnittText)
            datgridKoPo.Columns(7).HeaderText = "Plan " & NextAbschnitt(2, AbschnittText)
            For i = 0 To NumberOfKonten
                datgridKoPo.Rows.Add()
                datgridKoPo.Item(0, i).Value = i + 1
                datgridKoPo.Item(1, i).Value = GloPlanSpeicher(i).Name
                datgridKoPo.Item(2, i).Value = GloPlanSpeicher(i).Count
                datgridKoPo.Item(3, i).Value = GloPlanSpeicher(i).Sum
                datgridKoPo.Item(4, i).Value = GloPlanSpeicher(i).Differenz
                datgridKoPo.Item(5, i).Value = GloPlanSpeicher(i).HPlan0
                datgridKoPo.Item(6, i).Value = GloPlanSpeicher(i).HPlan1
                datgridKoPo.Item(7, i).Value = GloPlanSpeicher(i).HPlan2
            Next
            datgridKoPo.Item(0, NumberOfKonten).Value = ""
        End If
        'Nummer und Farben der Textzellen
        For i = 0 To datgridKoPo.Rows.Count - 1
            SetOneRowFieldProps(i)
        Next
        If PositionSelected > 0 Then datgridKoPo.Rows(PositionSelected).Selected = True
        btnGridToRSet.Enabled = False
    End Sub
    ''' <summary>
    ''' Applies colour and editability to one row: the total row (and row 0 for positions) is
    ''' LightBlue and locked, "#" rows are yellow with only the name editable, "/" and "." rows are
    ''' green or salmon with their value cells emptied, and other rows lock the computed columns.
    ''' </summary>
    Private Sub SetOneRowFieldProps(ByVal FRow As Short)
        Dim i As Short
        ' Clears any previous colour first so a moved or reloaded row does not keep the style of
        ' its former position.
        datgridKoPo.Rows(FRow).DefaultCellStyle.BackColor = Nothing
        If (KontoPosition = "Position" And FRow = 0) Or (FRow = datgridKoPo.RowCount - 1) Then
            datgridKoPo.Rows(FRow).DefaultCellStyle.BackColor = Color.LightBlue
            datgridKoPo.Rows(FRow).ReadOnly = True
            Exit Sub
        End If
        Select Case Strings.Left(datgridKoPo.Item(1, FRow).Value, 1)
            Case "#"
                datgridKoPo.Rows(FRow).DefaultCellStyle.BackColor = Color.Yellow
                datgridKoPo.Rows(FRow).ReadOnly = True
                datgridKoPo.Item(1, FRow).ReadOnly = False
            Case "/"
                datgridKoPo.Rows(FRow).DefaultCellStyle.BackColor = Color.LightGreen
                For i = 2 To datgridKoPo.ColumnCount - 1
                    ' DBNull values are skipped by CellPainting and saved as 0 plan values by
                    ' DataGridToRecord.
                    datgridKoPo.Item(i, FRow).Value = System.DBNull.Value
                Next
            Case "."
                datgridKoPo.Rows(FRow).DefaultCellStyle.BackColor = Color.LightSalmon
                For i = 2 To datgridKoPo.ColumnCount - 1
                    datgridKoPo.Item(i, FRow).Value = System.DBNull.Value
                Next
            ' Folge, Anzahl, Summe and, for positions, Differenz are computed values, so they are
            ' locked and greyed; the name and plan columns stay editable.
            Case Else
                datgridKoPo.Rows(FRow).ReadOnly = False
                datgridKoPo.Item(0, FRow).ReadOnly = True
                datgridKoPo.Item(0, FRow).Style.BackColor = SystemColors.ControlLight
                datgridKoPo.Item(2, FRow).ReadOnly = True
                datgridKoPo.Item(2, FRow).Style.BackColor = SystemColors.ControlLight
                datgridKoPo.Item(3, FRow).ReadOnly = True
                datgridKoPo.Item(3, FRow).Style.BackColor = SystemColors.ControlLight
                If KontoPosition = "Position" Then
                    datgridKoPo.Item(4, FRow).ReadOnly = True
                    datgridKoPo.Item(4, FRow).Style.BackColor = SystemColors.ControlLight
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Replaces the section's rows of the plan table with the grid content: all existing rows are
    ''' deleted, then one row per grid row except the total is added, with Folge taken from the grid
    ''' index and the name converted to its ID.
    ''' </summary>
    Private Sub DataGridToRecord()
        Dim i, j, NumberOfRecords As Short
        Dim ItemName As String
        Dim adoTempo As New ADODB.Recordset
        Cursor.Current = Cursors.WaitCursor
        DBOpenADODBRecordSet(False, GloADOConn, adoTempo, "SELECT *  FROM " _
            & KontenplanHaushaltsplan & " WHERE Abschnitt=" & GloKBAbschnitt _
            & " ORDER BY Folge", False)
        NumberOfRecords = adoTempo.RecordCount
        ' Each pass deletes the current first record, so the loop runs exactly RecordCount times
        ' and empties the section.
        For i = 1 To NumberOfRecords
            adoTempo.MoveFirst()
            adoTempo.Delete()
        Next
        ' Deletions are committed before the new rows are added.
        adoTempo.UpdateBatch()
        For i = 0 To datgridKoPo.Rows.Count - 2
            ItemName = datgridKoPo.Item(1, i).Value
            ' Rows with an empty name are skipped, but their index still uses up a Folge number:
            ' names "A", "", "B" are saved with Folge 1 and 3.
            If ItemName = "" Then Continue For
            adoTempo.AddNew()
            'Abschnitt,Folge,Name 
            adoTempo.Fields(0).Value = GloKBAbschnitt
            adoTempo.Fields(1).Value = i + 1
            ' True is passed here, unlike in the rebooking, so names that are new in the grid such
            ' as "*NEU*" are resolved while saving.
            adoTempo.Fields(2).Value = Name_to_ID(adoNameID, ItemName, True)
            If KontoPosition = "Position" Then
                ' Plan columns 5 to 7 map to fields 3 to 5; an empty cell is saved as 0, and a
                ' cell CDec cannot convert goes to ErrHand.
                On Error GoTo ErrHand
                For j = 5 To 7
                    If datgridKoPo.Item(j, i).Value Is System.DBNull.Value Then
                        adoTempo.Fields(j - 2).Value = 0
                    Else
                        adoTempo.Fields(j - 2).Value = CDec(datgridKoPo.Item(j, i).Value)
                    End If
                Next
                ' Error trapping is only active around the plan value conversion.
                On Error GoTo 0
            End If
        Next
        adoTempo.UpdateBatch()
        Cursor.Current = Cursors.Default
        adoTempo.Close()
        ' Keeps the normal path from running into the error handler.
        Exit Sub
' Shows the conversion error, stores the value as parsed by InValue, and Resume Next continues
' after the statement that failed.
ErrHand:
        MessageBox.Show(Err.Description, "Plan neu berechnen", MessageBoxButtons.OK, MessageBoxIcon.Error)
        adoTempo.Fields(j - 2).Value = InValue(CStr(datgridKoPo.Item(j, i).Value))
        Resume Next
    End Sub
    ''' <summary>
    ''' Charts one column, chosen by the current cell, over either the "#" sum rows or the remaining
    ''' detail rows, skipping the total and all "/" and "." rows.
    ''' </summary>
    Private Sub GraphicData(ByVal Summen As Boolean)
        Dim CountValues, i As Short
        Dim Text, Chr As String
        Dim Column As Short
        Text = ""
        ' Columns 0 and 1 hold the order number and name, so charting needs column 2 or higher.
        Column = datgridKoPo.CurrentCell.ColumnIndex
        If Column < 2 Then
            MessageBox.Show("Bitte markieren Sie eine Zelle der gewünschten Spalte.", "Spalteninhalt grafisch anzeigen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' First pass only counts the qualifying rows; at least two are needed for a chart.
        CountValues = 0
        For i = 0 To datgridKoPo.Rows.Count - 2
            Chr = Strings.Left(datgridKoPo.Item(1, i).Value, 1)
            If Chr = "." Or Chr = "/" Then
                Continue For
            End If
            If Summen Then
                If SumChr(i) Then CountValues += 1
            Else
                If Not SumChr(i) Then CountValues += 1
            End If
        Next i
        If CountValues = 0 Then Text = "Es wurden keine Summenzeilen "
        If CountValues = 1 Then Text = "Es wurde nur eine einzige Summenzeile "
        If CountValues < 2 Then
            MessageBox.Show(Text & "(1. Zeichen ein #) gefunden.", "Grafik für Summen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' Title combines the window title, the kind of values, the column header and the column's
        ' value in the total row, a plain count for column 2 and a currency amount otherwise.
        myfrmGrafik = New frm_Grafik
        myfrmGrafik.Show()
        Text = Me.Text
        If Summen Then Text &= " Summen" Else Text &= " Einzel"
        Text &= "werte; Spalte: " & datgridKoPo.Columns(Column).HeaderText & vbCrLf
        i = datgridKoPo.Rows.Count - 1
        If Column = 2 Then
            Text &= datgridKoPo.Item(Column, i).Value & " Buchungen"
        Else
            Text &= "Summe: " & Format(datgridKoPo.Item(Column, i).Value, "currency")
        End If
        myfrmGrafik.MyTitleSet = Text
        'den Säulen zugeordneter Text
        myfrmGrafik.MyPointsCountSet(1, CountValues)
        CountValues = 0
        For i = 0 To datgridKoPo.Rows.Count - 2
            Chr = Strings.Left(datgridKoPo.Item(1, i).Value, 1)
            If Chr = "." Or Chr = "/" Then
                Continue For
            End If
            If Summen Then
                If SumChr(i) Then
                    CountValues += 1
                    myfrmGrafik.MyPointSet(1, CountValues) = CDec(datgridKoPo.Item(Column, i).Value)
                    myfrmGrafik.MyLabelSet(CountValues) = datgridKoPo.Item(1, i).Value
                End If
            Else
                If Not SumChr(i) Then
                    CountValues += 1
                    myfrmGrafik.MyPointSet(1, CountValues) = CDec(datgridKoPo.Item(Column, i).Value)
                    myfrmGrafik.MyLabelSet(CountValues) = datgridKoPo.Item(1, i).Value
                End If
            End If
        Next i
        myfrmGrafik.MyChartShow()
    End Sub
    Private Function SumChr(ByVal CRow As Integer) As Boolean
        Return Strings.Left(datgridKoPo.Item(1, CRow).Value, 1) = "#"
    End Function
    ''' <summary>
    ''' Creates the columns for the current mode: seven in account mode, whose three bank columns
    ''' start hidden, and eight in position mode, whose three plan headers stay empty until
    ''' RecordToDataGrid fills them.
    ''' </summary>
    Private Sub NewDataGrid()
        Dim i, cw As Short
        Dim Text As String = KontoPosition

        datgridKoPo.Columns.Add("Folge", "Folge")
        datgridKoPo.Columns.Add(KontoPosition, Text)
        datgridKoPo.Columns.Add("Anzahl", "Anzahl")
        datgridKoPo.Columns.Add("Summe", "Summe")
        If KontoPosition = "Konto" Then
            datgridKoPo.Columns.Add("Bankleitzahl", "Bankleitzahl")
            datgridKoPo.Columns.Add("Kontonummer", "Kontonummer")
            datgridKoPo.Columns.Add("IBAN", "IBAN")
        End If
        If KontoPosition = "Position" Then
            datgridKoPo.Columns.Add("PlanDiff", "Differenz")
            datgridKoPo.Columns.Add("HPlan0", "")
            datgridKoPo.Columns.Add("HPlan1", "")
            datgridKoPo.Columns.Add("HPlan2", "")
        End If
        datgridKoPo.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        datgridKoPo.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        datgridKoPo.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        datgridKoPo.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        ' From column 3 on, cells are shown as currency and right aligned, in account mode
        ' including the bank columns.
        For i = 3 To datgridKoPo.Columns.Count - 1
            datgridKoPo.Columns(i).DefaultCellStyle.Format = "c"
            datgridKoPo.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            datgridKoPo.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        Next
        If KontoPosition = "Konto" Then
            'Konten
            '         0          1         2       3     4       5              6
            '"Folge, Name, Anzahl, Summe, BLZ, Kontonummer, IBAN"
            cw = (datgridKoPo.Width - 70) / 18
            datgridKoPo.Columns(0).Width = cw
            datgridKoPo.Columns(1).Width = cw * 3
            datgridKoPo.Columns(2).Width = cw
            datgridKoPo.Columns(3).Width = cw
            datgridKoPo.Columns(4).Width = cw * 3
            datgridKoPo.Columns(5).Width = cw * 3
            datgridKoPo.Columns(6).Width = cw * 6
            datgridKoPo.Columns(4).Visible = False
            datgridKoPo.Columns(5).Visible = False
            datgridKoPo.Columns(6).Visible = False
        Else
            'Positionen
            '         0          1         2       3      4      5      6       7
            '"Folge, Position, Anzahl, Summe, Differenz, Plan0, Plan1, Plan2"
            cw = (datgridKoPo.Width - 70) / 15
            datgridKoPo.Columns(0).Width = cw
            datgridKoPo.Columns(1).Width = cw * 3
            datgridKoPo.Columns(2).Width = cw
            datgridKoPo.Columns(3).Width = cw * 2
            datgridKoPo.Columns(4).Width = cw * 2
            datgridKoPo.Columns(5).Width = cw * 2
            datgridKoPo.Columns(6).Width = cw * 2
            datgridKoPo.Columns(7).Width = cw * 2
        End If
        DataGridView_Resize(datgridKoPo, 0)
        'kein Sortieren der Spaltenköpfe
        For Each dgc As DataGridViewColumn In datgridKoPo.Columns
            dgc.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
    End Sub

    ''' <summary>
    ''' Any edit enables saving; a changed name may rename the record everywhere, and in account
    ''' mode with bank data shown the bank columns are validated and written straight to the name
    ''' table.
    ''' </summary>
    Private Sub datgridKoPo_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles datgridKoPo.CellEndEdit
        Dim Name As String
        ' Kept so that an edit leaving the name unchanged restores the previous save state instead
        ' of enabling it.
        Dim ChangesPending As Boolean = btnGridToRSet.Enabled
        btnGridToRSet.Enabled = True
        If e.ColumnIndex = 1 Then
            'mögliche Namensänderung
            Name = datgridKoPo.Item(e.ColumnIndex, e.RowIndex).Value
            ' OldName is set in CellEnter, so an unchanged name adds nothing to save.
            If Name = OldName Then
                'kein Eintrag oder unverändert
                btnGridToRSet.Enabled = ChangesPending
                Exit Sub
            End If
            ' If the new name already exists in the name table nothing is renamed; the row simply
            ' refers to that name when saved.
            adoNameID.MoveFirst()
            adoNameID.Find("NameI = '" & Name & "'")
            If adoNameID.EOF = True Then
                'Name nicht vorhanden
                adoNameID.MoveFirst()
                adoNameID.Find("NameI = '" & OldName & "'")
                ' Only a name found in the table can be renamed; a row still named "*NEU*" is not
                ' found and gets its name when saving.
                If adoNameID.EOF = False Then
                    '================= alten Namen in neuen Namen ändern ====================
                    If MessageBox.Show("ACHTUNG!" & vbCrLf & _
                        "Der Name wird in allen Kassenbüchern geändert." & vbCrLf & vbCrLf & _
                        "Wollen Sie:" & " " & OldName & vbCrLf & "ändern in: " & Name & " ?", _
                        KontoPosition & " ändern", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                        MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        ' Field 1 is the name; the name table covers all sections, so every cash
                        ' book sees the new name.
                        adoNameID.Fields(1).Value = Name
                        adoNameID.Update()
                    Else
                        ' Declining restores the old name in the cell; No is the default button.
                        datgridKoPo.Item(e.ColumnIndex, e.RowIndex).Value = OldName
                    End If
                    '=========================================================================
                End If
            End If
        End If
        ' The rest handles only the bank columns, when they are visible.
        If chKontonummer.Checked = False Then Exit Sub
        If e.ColumnIndex <= 3 Then Exit Sub
        Name = datgridKoPo.Item(e.ColumnIndex, e.RowIndex).Value
        ' A bank code not found by BerechnePostBank only triggers a warning; the formatted value
        ' is still stored.
        If e.ColumnIndex = 4 Then
            'Bankleitzahlen checken
            Name = KontoFormat(Name, True, "")
            If BerechnePostBank("Bank", Name, "", "") = "" Then  'Name in BLZRecordset
                MessageBox.Show(Name & " nicht gefunden.", "Bankleitzahl", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
        ' Columns map to fields as column minus 2 (4 to 2, 5 to 3, 6 to 4), and the value is cut
        ' to that field's defined size.
        If e.ColumnIndex = 5 Then
            '-----------Kontonummer checken -------------
            Name = KontoFormat(Name, False, "")
            Name = Strings.Left(Name, adoNameID.Fields(e.ColumnIndex - 2).DefinedSize)
        End If
        ' An IBAN failing IBAN_Check is not stored; a valid one is formatted and cut to the field
        ' size.
        If e.ColumnIndex = 6 Then
            '-----------IBAN checken-------------
            If Not IBAN_Check(Name) Then      'IBAN (KontoMod9710) checken
                MessageBox.Show("Die IBAN ist falsch.", "IBAN", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Name = IBAN_TextFormat(Name)
            Name = Strings.Left(Name, adoNameID.Fields(e.ColumnIndex - 2).DefinedSize)
        End If
        ' The record is located by the row's current name and updated at once, independent of
        ' btnGridToRSet.
        adoNameID.MoveFirst()
        adoNameID.Find("NameI = '" & datgridKoPo.Item(1, e.RowIndex).Value & "'")
        adoNameID.Fields(e.ColumnIndex - 2).Value = Name
        adoNameID.Update()
    End Sub
    ''' <summary>
    ''' Remembers the name before editing starts; CellEndEdit compares against it.
    ''' </summary>
    Private Sub datgridKoPo_CellEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles datgridKoPo.CellEnter
        If e.ColumnIndex = 1 Then
            OldName = datgridKoPo.Item(e.ColumnIndex, e.RowIndex).Value
        End If
    End Sub
    Private Sub datgridKoPo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles datgridKoPo.Resize
        DataGridView_Resize(datgridKoPo, 0)
    End Sub
    ''' <summary>
    ''' Colours every numeric cell red when negative and black otherwise; header cells and DBNull
    ''' cells are skipped.
    ''' </summary>
    Private Sub datgridKoPo_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles datgridKoPo.CellPainting
        'Farbe von negativen Zahlen rot
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub
        If datgridKoPo.Item(e.ColumnIndex, e.RowIndex).Value Is System.DBNull.Value Then Exit Sub
        If Val(datgridKoPo.Item(e.ColumnIndex, e.RowIndex).Value) < 0 Then
            datgridKoPo.Item(e.ColumnIndex, e.RowIndex).Style.ForeColor = Drawing.Color.Red
            Exit Sub
        Else
            datgridKoPo.Item(e.ColumnIndex, e.RowIndex).Style.ForeColor = Drawing.Color.Black
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Switches between the booking columns and the bank columns; when checked, columns 4 to 6 of
    ''' every non-total row are filled from fields 2 to 4 of the record found by the row's name.
    ''' </summary>
    Private Sub chKontonummer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chKontonummer.CheckedChanged
        Dim i As Short
        If chKontonummer.Checked Then
            For i = 0 To datgridKoPo.Rows.Count - 2
                adoNameID.MoveFirst()
                adoNameID.Find("NameI = '" & datgridKoPo.Item(1, i).Value & "'")
                ' A row whose name is not in the table ends the handler at once, before the column
                ' visibility below is changed.
                If adoNameID.EOF Then Exit Sub
                datgridKoPo.Item(4, i).Value = adoNameID.Fields(2).Value  'Bankleitzahl, auch bei Positionen
                datgridKoPo.Item(5, i).Value = adoNameID.Fields(3).Value
                datgridKoPo.Item(6, i).Value = adoNameID.Fields(4).Value
            Next
        End If
        ' Anzahl and Summe are hidden while bank data is shown, so the two column groups share the
        ' space.
        datgridKoPo.Columns(2).Visible = Not chKontonummer.Checked
        datgridKoPo.Columns(3).Visible = Not chKontonummer.Checked
        datgridKoPo.Columns(4).Visible = chKontonummer.Checked
        datgridKoPo.Columns(5).Visible = chKontonummer.Checked
        datgridKoPo.Columns(6).Visible = chKontonummer.Checked

        DataGridView_Resize(datgridKoPo, 0)
    End Sub

    ''' <summary>
    ''' For every selected row the plan value of this section (column 5) is copied into the plans of
    ''' the next two sections (columns 6 and 7); the values reach the database only through a later
    ''' save.
    ''' </summary>
    Private Sub btnCopyPlan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyPlan.Click
        Dim MaxIndex, i As Short
        MaxIndex = datgridKoPo.SelectedRows.Count
        If MaxIndex = 0 Then
            MessageBox.Show("Welche Zeilen?", "Planwerte kopieren", MessageBoxButtons.OK, MessageBoxIcon.Question)
            Exit Sub
        End If
        For i = 0 To MaxIndex - 1
            datgridKoPo.SelectedRows.Item(i).Cells(6).Value = datgridKoPo.SelectedRows.Item(i).Cells(5).Value
            datgridKoPo.SelectedRows.Item(i).Cells(7).Value = datgridKoPo.SelectedRows.Item(i).Cells(5).Value
        Next
    End Sub
End Class
