' Displays the bookings of the Kassenbuch table in a DataGridView bound to a DataTable with
' sixteen positional columns. RecsetToTable refills that table from the query in GloKBQueryOpen,
' adds a running balance per Konto and appends a final SUMME row. The two view toggles, ShowEinAus
' and ShowSteuer, decide where amounts land and which columns show, so each toggle reloads the
' table and then reapplies widths and visibility through ColWidthToGrid. Column widths are kept in
' the Buchparameter table as fractions of the form width: ColWidthToDB writes them when the form
' is confirmed, ColWidthToGrid reads them back, and SetNormWidth is the fallback. Deleting,
' renumbering and attachment linking write straight to the database through GloADOConn and then
' reload the grid.
Imports ADODB

Public Class frmKB_DataGrid

    Private LastMouseCol As Short
    Private KBFields() As String
    Private MaskenEintrag As String
    Private WithEvents DataTableKB As DataTable = New DataTable
    Private GridBody As Boolean    'Data Grid Body hat Focus
    ''' <summary>
    ''' Number of booking rows without the SUMME row, which is also the index of that row; set by
    ''' RowCounter.
    ''' </summary>
    Private RowCount As Short
    Private ColCount As Short
    ''' <summary>
    ''' Empty hides the Einnahmen column and puts every amount under Betrag; any other value (the
    ''' toggle uses "S") shows it and moves positive amounts there. Saved as the option KB_EinAus.
    ''' </summary>
    Private ShowEinAus As String
    ''' <summary>
    ''' Empty hides the tax columns 8 to 10, any other value shows them. Saved as the option
    ''' KB_Steuer.
    ''' </summary>
    Private ShowSteuer As String
    ''' <summary>
    ''' True while a deletion is queued with BeginInvoke, so the UserDeletingRow event raised for
    ''' each selected row queues only one DeleteSelectedRows call.
    ''' </summary>
    Private DeletePosted As Boolean

    ''' <summary>
    ''' Reloads with the default query and restores the scroll position and selected row by index,
    ''' but only while the form is visible. Clearing GloKBQueryOpen makes RecsetToTable rebuild the
    ''' query with GetKBSelectedQuery(1, True). Both indexes are read before the reload because
    ''' RecsetToTable clears the table.
    ''' </summary>
    Friend Sub KBRequery()
        Dim OldCurr As Short
        Dim CurRowINDEX As Integer
        OldCurr = dgridKBuch.FirstDisplayedScrollingRowIndex
        CurRowINDEX = dgridKBuch.SelectedRows(0).Cells(0).RowIndex
        If Me.Visible Then
            GloKBQueryOpen = ""
            RecsetToTable()
            ' After a reload that returns fewer rows, the old index can lie past the end; the
            ' setter then throws and the grid scrolls to the top instead.
            Try
                dgridKBuch.FirstDisplayedScrollingRowIndex = OldCurr
            Catch ex As Exception
                dgridKBuch.FirstDisplayedScrollingRowIndex = 0
            End Try
            ' Clearing first leaves exactly one row selected, the one at the old index.
            dgridKBuch.ClearSelection()
            dgridKBuch.Rows(CurRowINDEX).Selected = True
            myOK.Grafik = "OK"
        End If
    End Sub

    Private Sub frmKB_DataGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Module1.SetHelpTopic(Me, "MenuKBuch_anzeigen")
        dgridKBuch.Font = GloFontRegular


        ' An empty option value starts with the column hidden. The button image records the
        ' current mode, and the toggle handlers read that image to choose the next mode.
        ShowEinAus = Module1.OptionGet("KB_EinAus")
        If ShowEinAus = "" Then
            btnEinAus.ImageKey = "EAtrenn.bmp"
        Else
            btnEinAus.ImageKey = "EAzusa.bmp"
        End If
        ShowSteuer = Module1.OptionGet("KB_Steuer")
        If ShowSteuer = "" Then
            btnSteuern.ImageKey = "SteuerAus.bmp"
        Else
            btnSteuern.ImageKey = "SteuerEin.bmp"
        End If

        Dim ToolTip1 As New ToolTip()

        ' Set up the ToolTip text for the Object.

        ToolTip1.SetToolTip(btnNewOrder, "Neu nummerieren")
        ToolTip1.SetToolTip(btnNewOrderDate, "Nach dem Datum neu nummerieren")
        ToolTip1.SetToolTip(btnColWidth, "Alle Spalten in normaler Breite anzeigen")
        ToolTip1.SetToolTip(chRowHeight, "Zeilenhöhe ändern")
        ToolTip1.SetToolTip(btnFirst, "zum Anfang der Tabelle")
        ToolTip1.SetToolTip(btnLast, "zum Ende der Tabelle")
        ToolTip1.SetToolTip(btnEinAus, "Ansicht der Ein- Ausgaben")
        ToolTip1.SetToolTip(btnSteuern, "Ansicht zur Berechnung von Steuern")
        ToolTip1.SetToolTip(checkBelege, "Buchungen mit Belegen optisch hervorheben")


        ' This column order is relied on by the whole form, because every other method reaches
        ' cells by index (0 ID, 6 Mitglied, 11 Einnahmen, 12 Betrag, 13 Konto, 15 Kontostand);
        ' inserting or moving a column shifts them all. Column 10 is named "+/- Steuer" but gets
        ' the header Netto below.
        DataTableKB.Columns.Clear()
        DataTableKB.Columns.Add(New DataColumn("ID", System.Type.GetType("System.Int32")))
        DataTableKB.Columns.Add(New DataColumn("Abschnitt"))
        DataTableKB.Columns.Add(New DataColumn("Folge", System.Type.GetType("System.Int32")))
        DataTableKB.Columns.Add(New DataColumn("Datum", System.Type.GetType("System.DateTime")))
        DataTableKB.Columns.Add(New DataColumn("Position"))
        DataTableKB.Columns.Add(New DataColumn("Verwendungszweck"))
        DataTableKB.Columns.Add(New DataColumn("Mitglied"))
        DataTableKB.Columns.Add(New DataColumn("Gruppe"))
        DataTableKB.Columns.Add(New DataColumn("Steuersatz", System.Type.GetType("System.Int32")))
        DataTableKB.Columns.Add(New DataColumn("Steuer", System.Type.GetType("System.Decimal")))
        DataTableKB.Columns.Add(New DataColumn("+/- Steuer", System.Type.GetType("System.Decimal")))
        DataTableKB.Columns.Add(New DataColumn("Einnahmen", System.Type.GetType("System.Decimal")))
        DataTableKB.Columns.Add(New DataColumn("Betrag", System.Type.GetType("System.Decimal")))
        DataTableKB.Columns.Add(New DataColumn("Konto"))
        DataTableKB.Columns.Add(New DataColumn("Auszugsnummer", System.Type.GetType("System.Int32")))
        DataTableKB.Columns.Add(New DataColumn("Kontostand", System.Type.GetType("System.Decimal")))
        ' Binding creates the grid columns from DataTableKB, so the header and style settings
        ' below can index them once RecsetToTable has filled the rows.
        dgridKBuch.DataSource = DataTableKB
        RecsetToTable()

        dgridKBuch.Columns(0).HeaderText = "ID"
        dgridKBuch.Columns(1).HeaderText = "Abschnitt"
        dgridKBuch.Columns(2).HeaderText = "Folge"
        dgridKBuch.Columns(3).HeaderText = "Datum"
        dgridKBuch.Columns(4).HeaderText = "Position"
        dgridKBuch.Columns(5).HeaderText = "Verwendungszweck"
        dgridKBuch.Columns(6).HeaderText = "Mitglied"
        dgridKBuch.Columns(7).HeaderText = "Gruppe"
        dgridKBuch.Columns(8).HeaderText = "Steuersatz"
        dgridKBuch.Columns(9).HeaderText = "Steuer"
        dgridKBuch.Columns(10).HeaderText = "Netto"
        dgridKBuch.Columns(11).HeaderText = "Einnahmen"
        dgridKBuch.Columns(12).HeaderText = "Betrag"
        dgridKBuch.Columns(13).HeaderText = "Konto"
        dgridKBuch.Columns(14).HeaderText = "Auszug"
        dgridKBuch.Columns(15).HeaderText = "Kontostand"
        dgridKBuch.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgridKBuch.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgridKBuch.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgridKBuch.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgridKBuch.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        dgridKBuch.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        dgridKBuch.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        dgridKBuch.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        dgridKBuch.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' n0 shows the tax rate without decimals; c formats amounts as currency in the current
        ' culture.
        dgridKBuch.Columns(8).DefaultCellStyle.Format = "n0"
        dgridKBuch.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgridKBuch.Columns(9).DefaultCellStyle.Format = "c"
        dgridKBuch.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgridKBuch.Columns(10).DefaultCellStyle.Format = "c"
        dgridKBuch.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgridKBuch.Columns(11).DefaultCellStyle.Format = "c"
        dgridKBuch.Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgridKBuch.Columns(12).DefaultCellStyle.Format = "c"
        dgridKBuch.Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgridKBuch.Columns(14).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgridKBuch.Columns(15).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgridKBuch.Columns(15).DefaultCellStyle.Format = "c"

        ' Must follow the header setup, because it applies the visibility rules and may rename
        ' column 12.
        ColWidthToGrid(False)

        ' Runs after RecsetToTable, which enables these buttons whenever rows exist, so a
        ' read-only database leaves them disabled when the form opens.
        btnDelete.Enabled = Not GloDBFileRO
        btnEdit.Enabled = Not GloDBFileRO
        btnNew.Enabled = Not GloDBFileRO
        btnNewOrder.Enabled = Not GloDBFileRO

    End Sub

    ''' <summary>
    ''' Replaces the content of Buchparameter with one row per grid column 1 to 15 (the ID column is
    ''' not stored). ColWidth is the column width divided by the usable width. Example: a 120-pixel
    ''' column on a form 1284 wide gives GridWidth 1200 and ColWidth 0.1.
    ''' </summary>
    Private Sub ColWidthToDB()

        If Not GloDBFileRO Then
            Dim n As Short
            Dim GridWidth As Short

            ' Same formula as in ColWidthToGrid, so stored fractions scale the columns in
            ' proportion when the form has a different width.
            GridWidth = Me.Width - 60 - 24

            ' Anpassung der Tabellenspalte "Buchparameter" in der DB an die Bildschirmbreite
            GloADOConn.Execute("DELETE FROM Buchparameter")

            ' On a server the fraction goes in as an unquoted number, so a decimal comma from the
            ' locale (0,1) is replaced to give 0.1. Otherwise it goes in as a quoted string in the
            ' locale's own format.
            If GloServerSelected Then
                For n = 1 To 15
                    GloADOConn.Execute("INSERT INTO Buchparameter (ID, ColWidth) VALUES (" & n & ", " & Replace(dgridKBuch.Columns(n).Width / GridWidth, ",", ".") & ")")
                Next
            Else
                For n = 1 To 15
                    GloADOConn.Execute("INSERT INTO Buchparameter (ID, ColWidth) VALUES (" & n & ", '" & dgridKBuch.Columns(n).Width / GridWidth & "')")
                Next
            End If

        End If
    End Sub

    ''' <summary>
    ''' With Norm True it sets equal-share widths at once and leaves visibility untouched. Otherwise
    ''' it reads the fractions saved by ColWidthToDB, applies them to columns 1 to 12 (columns 13 to
    ''' 15 keep their widths), then applies the visibility rules. A read error, including an empty
    ''' table, or a stored 0 sends control to L1, which switches to normal widths.
    ''' </summary>
    Private Sub ColWidthToGrid(ByVal Norm As Boolean)
        Dim n As Short  'Spalten
        Dim GridWidth As Short
        Dim SqlQuery As String
        Dim Mitglied As Boolean
        Dim Gruppe As Boolean
        Dim GloTmpADORst As Recordset = Nothing

        SqlQuery = "SELECT * FROM [Buchparameter] ORDER BY ID"
        If GloServerSelected Then
            SqlQuery = "SELECT * FROM `Buchparameter` ORDER BY `ID`"
        End If

        ' A letter M or G in GloDatenbankart makes the Mitglied or Gruppe column visible at L2.
        Mitglied = InStr(GloDatenbankart, "M") > 0
        Gruppe = InStr(GloDatenbankart, "G") > 0

        With dgridKBuch
            GridWidth = Me.Width - 60 - 24
            ' This is a single-line If, so SetNormWidth and Exit Sub both run only when Norm is
            ' True; the width-reset button therefore skips the visibility block.
            If Norm Then SetNormWidth(GridWidth) : Exit Sub
            'Spalten in der Breite aus DB lesen

            On Error GoTo L1

            GloTmpADORst = New Recordset
            DBOpenADODBRecordSet(True, GloADOConn, GloTmpADORst, SqlQuery, False)
            ' Windows Forms narrows a column to its MinimumWidth when given less; Mono throws.
            .Columns(0).Width = .Columns(0).MinimumWidth
            For n = 1 To 12
                If GloTmpADORst.Fields("ColWidth").Value = 0 Then GoTo L1
                ' Example: GridWidth 1200 and a stored 0.1 give a 120-pixel column. Rows come in
                ' ID order, so the n-th row must belong to column n.
                .Columns(n).Width = GridWidth * GloTmpADORst.Fields("ColWidth").Value
                GloTmpADORst.MoveNext()
            Next
            GloTmpADORst.Close()
        End With
' Visibility is set before the final SetNormWidth because that method counts the visible columns
' to size each share.
L2:
        dgridKBuch.Columns(8).Visible = (ShowSteuer <> "")
        dgridKBuch.Columns(9).Visible = (ShowSteuer <> "")
        dgridKBuch.Columns(10).Visible = (ShowSteuer <> "")

        dgridKBuch.Columns(11).Visible = (ShowEinAus <> "")

        ' In the split view column 12 holds only zero and negative amounts, hence the header
        ' Ausgaben.
        If ShowEinAus = "" Then
            dgridKBuch.Columns(12).HeaderText = "Betrag"
        Else
            dgridKBuch.Columns(12).HeaderText = "Ausgaben"
        End If

        dgridKBuch.Columns(6).Visible = Mitglied
        dgridKBuch.Columns(7).Visible = Gruppe
        ' Norm can only be True here when L1 forced it after a failed read.
        If Norm Then SetNormWidth(GridWidth)
        Exit Sub

' On Error GoTo 0 turns the handler off, so a failure in the visibility block raises instead of
' jumping back here. The recordset is closed only if its State has the open bit, because the error
' may have come from opening it.
L1:
        On Error GoTo 0
        If GloTmpADORst IsNot Nothing AndAlso (GloTmpADORst.State And ObjectStateEnum.adStateOpen) <> 0 Then GloTmpADORst.Close()
        Norm = True
        GoTo L2
    End Sub

    ''' <summary>
    ''' Splits GridWidth into one share per visible column among 1 to 15; hiding column 8 removes
    ''' all three tax columns. The factors 0.9, 0.8, 1.5 and 0.8 add up to 4, the same as four full
    ''' shares, so the visible widths total about GridWidth. Example: GridWidth 1116 with Mitglied,
    ''' Gruppe, tax and Einnahmen hidden gives 9 shares of 124 and a 186-pixel Verwendungszweck.
    ''' Hidden columns are sized as well, which only shows once they become visible.
    ''' </summary>
    Private Sub SetNormWidth(ByVal GridWidth As Short)

        Dim AnzColumns As Short = 15
        Dim SingleWidth As Short

        With dgridKBuch
            If .Columns(6).Visible = False Then AnzColumns -= 1
            If .Columns(7).Visible = False Then AnzColumns -= 1
            If .Columns(8).Visible = False Then AnzColumns -= 3
            If .Columns(11).Visible = False Then AnzColumns -= 1

            ' Assigning the quotient to a Short rounds it to a whole number.
            SingleWidth = GridWidth / AnzColumns
            .Columns(0).Width = .Columns(0).MinimumWidth
            .Columns(1).Width = SingleWidth * 0.9
            .Columns(2).Width = SingleWidth * 0.8
            .Columns(3).Width = SingleWidth
            .Columns(4).Width = SingleWidth
            .Columns(5).Width = SingleWidth * 1.5
            .Columns(6).Width = SingleWidth
            .Columns(7).Width = SingleWidth
            .Columns(8).Width = SingleWidth
            .Columns(9).Width = SingleWidth
            .Columns(10).Width = SingleWidth
            .Columns(11).Width = SingleWidth
            .Columns(12).Width = SingleWidth
            .Columns(13).Width = SingleWidth
            .Columns(14).Width = SingleWidth * 0.8
            .Columns(15).Width = SingleWidth
        End With

    End Sub

    Private Sub btnNewOrder_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles btnNewOrder.Click
        NewOrder(False)
    End Sub


    Private Sub btnNewOrderDate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNewOrderDate.Click
        NewOrder(True)
    End Sub

    ''' <summary>
    ''' After a Yes, rewrites Folge as 1, 2, 3 and so on over every booking of section
    ''' GloKBAbschnitt through an updatable recordset, then reloads. With Datum False the existing
    ''' order is kept and gaps are closed, for example 3, 7, 10 become 1, 2, 3. With Datum True rows
    ''' are ordered by date, and equal dates by Konto, Auszugsnummer and the old Folge.
    ''' </summary>
    Private Sub NewOrder(ByVal Datum As Boolean)
        Dim n As Short
        Dim Frage As String
        Dim SQLSearch As String
        Dim TempADORst As Recordset

        Frage = "Wollen Sie die Buchungen "
        If Datum Then
            Frage = Frage & "nach dem Datum "
            SQLSearch = "SELECT * FROM Kassenbuch WHERE Abschnitt=" & GloKBAbschnitt & " ORDER BY Datum, Konto, Auszugsnummer, Folge;"
        Else
            SQLSearch = "SELECT * FROM Kassenbuch WHERE Abschnitt=" & GloKBAbschnitt & " ORDER BY Folge;"
        End If
        Frage = Frage & "neu nummerieren?"
        Select Case MessageBox.Show(Frage, "Neue Folgenummern", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Case DialogResult.Yes
                TempADORst = New Recordset
                DBOpenADODBRecordSet(False, GloADOConn, TempADORst, SQLSearch, False)
                TempADORst.MoveFirst()
                n = 1
                Do
                    ' Update comes before MoveNext so the new number is written to the current
                    ' record.
                    TempADORst.Fields("Folge").Value = n
                    TempADORst.Update()
                    TempADORst.MoveNext()
                    n += 1
                Loop Until TempADORst.EOF
                TempADORst.Close()
                RecsetToTable()
        End Select

    End Sub

    Private Sub btnColWidth_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnColWidth.Click
        ColWidthToGrid(True)
    End Sub

    ''' <summary>
    ''' When checked, the grid sizes row heights automatically (AllHeaders); when unchecked, rows
    ''' keep a fixed height. The image key shows the state.
    ''' </summary>
    Private Sub chRowHeight_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chRowHeight.CheckedChanged
        If chRowHeight.Checked Then
            dgridKBuch.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllHeaders
            chRowHeight.ImageKey = "höher.bmp"
        Else
            dgridKBuch.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            chRowHeight.ImageKey = "niedriger.bmp"
        End If
    End Sub

    Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFirst.Click
        dgridKBuch.FirstDisplayedScrollingRowIndex = 0
    End Sub

    Private Sub btnLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLast.Click
        ShowLastLine()
    End Sub

    ''' <summary>
    ''' Flips the image key and sets ShowEinAus to match, then reloads, because RecsetToTable places
    ''' amounts by ShowEinAus, and then reapplies visibility. The new mode is saved only when the
    ''' form is confirmed.
    ''' </summary>
    Private Sub btnEinAus_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEinAus.Click
        If btnEinAus.ImageKey = "EAzusa.bmp" Then
            btnEinAus.ImageKey = "EAtrenn.bmp"
            ShowEinAus = ""
        Else
            btnEinAus.ImageKey = "EAzusa.bmp"
            ShowEinAus = "S"
        End If
        RecsetToTable()
        ColWidthToGrid(False)
    End Sub

    ''' <summary>
    ''' Same sequence as btnEinAus_Click, applied to the tax columns.
    ''' </summary>
    Private Sub btnSteuern_Click(sender As Object, e As EventArgs) Handles btnSteuern.Click
        If btnSteuern.ImageKey = "SteuerEin.bmp" Then
            btnSteuern.ImageKey = "SteuerAus.bmp"
            ShowSteuer = ""
        Else
            btnSteuern.ImageKey = "SteuerEin.bmp"
            ShowSteuer = "S"
        End If
        RecsetToTable()
        ColWidthToGrid(False)
    End Sub

    ''' <summary>
    ''' Scrolls so that the last rows, ending with the SUMME row, fill the view. Example: 50 rows
    ''' with 20 fully shown makes row 30 the first displayed. Does nothing when no row is fully
    ''' displayed.
    ''' </summary>
    Friend Sub ShowLastLine()
        Dim DisplayCount As Integer

        DisplayCount = dgridKBuch.DisplayedRowCount(False)
        If DisplayCount <> 0 Then
            DisplayCount = dgridKBuch.RowCount - DisplayCount
            If DisplayCount < 0 Then DisplayCount = 0
            dgridKBuch.FirstDisplayedScrollingRowIndex = DisplayCount
        End If
    End Sub

    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEdit.Click
        ShowKBMaske()
        ShowRecNum()
    End Sub

    ''' <summary>
    ''' Opens the entry mask with MyBuID -1 instead of a booking ID, after scrolling to the end.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNew.Click
        myfrmKB_Maske = New frmKB_Maske
        ShowLastLine()
        myfrmKB_Maske.MyBuID = -1
        myfrmKB_Maske.Show()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        DeleteSelectedRows()
    End Sub

    ''' <summary>
    ''' Asks once for all selected rows, then deletes each selected booking from Kassenbuch and
    ''' removes its grid row. Only the first selected row is checked for ID 0, which is the ID the
    ''' SUMME row carries.
    ''' </summary>
    Private Sub DeleteSelectedRows()
        Dim n As Short
        Dim SQLString As String
        Dim StringText As String
        Dim Rows As Short
        Dim Zeile As String
        Dim Frage As DialogResult

        Rows = dgridKBuch.SelectedRows.Count
        If Rows = 0 Then Exit Sub

        If dgridKBuch.SelectedRows(0).Cells(0).Value = 0 Then
            MessageBox.Show("Diese Zeile lässt sich nicht löschen", "Zeile löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If


        StringText = "Wollen Sie wirklich die ausgewählte"
        If Rows = 1 Then
            StringText = StringText & " Buchung löschen?"
        Else
            ' Example for 3 rows: "ausgewählte" gets the ending "n", and Str(3) yields " 3" with a
            ' leading space.
            StringText = StringText & "n " & Str(Rows) & " Buchungen löschen?"
        End If

        If MessageBox.Show(StringText, "Datensatz löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' Every pass works on SelectedRows(0). Deleting or deselecting that row moves the next
            ' selected row into position 0, so the loop covers each originally selected row once.
            For n = 1 To Rows
                Frage = DialogResult.Yes
                ' For a booking whose column 6 holds a member (InValue above 0), the user is asked
                ' whether to open the Mitglieder mask. No deletes the booking without opening it;
                ' Cancel keeps this booking and only deselects it.
                If Not (dgridKBuch.SelectedRows(0).Cells(6).Value Is DBNull.Value) Then
                    Zeile = dgridKBuch.SelectedRows(0).Cells(6).Value
                    If InValue(Zeile) > 0 Then
                        StringText = "Dem Mitglied zugeordnete Konten müssen ggf. manuell bearbeitet werden." & vbCrLf & vbCrLf & "Soll dazu die Eingabemaske geöffnet werden?"
                        Frage = MessageBox.Show(StringText, Zeile, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        If Frage = DialogResult.Yes Then
                            DBMaskeStart(True, 0, True, InValue(Zeile), "Mitglieder")
                        End If
                    End If
                End If

                ' Frage stays Yes for rows without a member, so those rows are always deleted.
                If Frage <> DialogResult.Cancel Then
                    SQLString = "DELETE FROM Kassenbuch WHERE [ID]=" & dgridKBuch.SelectedRows(0).Cells(0).Value
                    If GloServerSelected Then
                        SQLString = QueryConvert(SQLString, True)
                    End If
                    GloADOConn.Execute(SQLString)
                    ' Removing the row from the grid at once moves SelectedRows(0) on to the next
                    ' row; the full reload follows after the loop.
                    dgridKBuch.Rows.RemoveAt(dgridKBuch.SelectedRows(0).Index)
                Else
                    dgridKBuch.SelectedRows(0).Selected = False
                End If
            Next
            ' Frage holds the answer for the last row only. A single cancelled row needs no reload
            ' because nothing was deleted.
            If Rows > 1 Or (Rows = 1 And Frage <> DialogResult.Cancel) Then
                RecsetToTable()
                myOK.Grafik = "OK"
            End If
        End If

    End Sub

    ''' <summary>
    ''' On OK, points the query selector at Kassenbuch with reference value 4 and reloads through
    ''' MyQSelectionChanged, which builds the query from that value.
    ''' </summary>
    Private Sub btnQuery_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnQuery.Click
        Dim Select_Expression As New frmKB_Query()

        Select Case Select_Expression.ShowDialog()
            Case DialogResult.OK
                MyQSelection.MyTable = "Kassenbuch"
                MyQSelection.MyRefValue = 4
                MyQSelectionChanged()
        End Select

    End Sub

    ''' <summary>
    ''' Saves both view modes and the column widths unless the database is read-only (ColWidthToDB
    ''' checks this itself), then closes the form.
    ''' </summary>
    Private Sub myOK_MyClick() Handles myOK.MyClick
        If Not GloDBFileRO Then OptionPut("KB_EinAus", ShowEinAus)
        If Not GloDBFileRO Then OptionPut("KB_Steuer", ShowSteuer)
        ColWidthToDB()
        Me.Close()
    End Sub

    Private Sub MyQSelection_MyRefChanged() Handles MyQSelection.MyRefChanged
        MyQSelectionChanged()
    End Sub

    ''' <summary>
    ''' Turns the selector's reference value into the query text in GloKBQueryOpen. Because that
    ''' text is not empty, RecsetToTable uses it as it is. A negative value is passed to MyDisable
    ''' and no reload happens.
    ''' </summary>
    Private Sub MyQSelectionChanged()
        Dim MyQSelect As Short
        MyQSelect = MyQSelection.MyRefValue
        'Query-Strings im Query übergeben -> Eintrag in Grid wird erzeugt / Recordset geöffnet
        'Funktion liefert die SQL_Abfrage zurück
        GloKBQueryOpen = GetKBSelectedQuery(MyQSelect, True)

        If MyQSelect < 0 Then
            MyQSelection.MyDisable = MyQSelect
        Else
            'aufgrund der Filter aus Query neues RS mit der passenden Menge aus DB einlesen
            RecsetToTable()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds DataTableKB from GloKBQueryOpen, first building the default query with
    ''' GetKBSelectedQuery(1, True) if it is empty. Each record becomes a row; a second pass
    ''' computes the totals and the Kontostand column; then a SUMME row is appended and the earlier
    ''' selection index restored. The headline set from the query text is later parsed by ShowRecNum
    ''' and trimmed by the header-click handler.
    ''' </summary>
    Private Sub RecsetToTable()
        Dim n, m As Short
        Dim Summe As Decimal
        Dim SumEin As Decimal
        Dim SumAus As Decimal
        Dim KBQuery As Recordset
        Dim CurRow As DataRow
        Dim CurrRowIndex As Short
        Dim Anzahl As Short
        Dim ShowRow As Short

        KBQuery = New Recordset
        ShowRow = dgridKBuch.FirstDisplayedScrollingRowIndex
        If dgridKBuch.SelectedRows.Count = 0 Then
            CurrRowIndex = -1
        Else
            CurrRowIndex = dgridKBuch.SelectedRows(0).Index
        End If
        If GloKBQueryOpen = "" Then
            Anzahl = 1 : GloKBQueryOpen = GetKBSelectedQuery(Anzahl, True)
        End If
        DBOpenADODBRecordSet(False, GloADOConn, KBQuery, GloKBQueryOpen, False)
        LaHeadline1.Text = GetQueryKB_Analyse(GloKBQueryOpen)
        DataTableKB.Clear()
        ' The edit, delete, renumber and query buttons are enabled only when the query returns
        ' rows.
        If CShort(KBQuery.RecordCount) > 0 Then
            KBQuery.MoveFirst()
            n = 1
            Do
                'Recordset in Grid kopieren
                CurRow = DataTableKB.NewRow()
                ' Recordset fields 0 to 5 map directly to table columns 0 to 5. Fields 6 and 7
                ' hold IDs that MitgliedPlusID and GruppePlusID turn into display text.
                For m = 0 To 5
                    CurRow(m) = KBQuery.Fields(m).Value
                Next
                If Not (KBQuery.Fields(6).Value Is DBNull.Value) Then CurRow(6) = MitgliedPlusID(KBQuery.Fields(6).Value, False)
                If Not (KBQuery.Fields(7).Value Is DBNull.Value) Then CurRow(7) = GruppePlusID(KBQuery.Fields(7).Value, False)
                'Steuersatz
                If Not (KBQuery.Fields(8).Value Is DBNull.Value) Then
                    ' Tax rate, tax and net are copied only for a nonzero rate, so bookings with a
                    ' zero rate show blank tax cells.
                    If Val(KBQuery.Fields(8).Value) <> 0 Then
                        CurRow(8) = KBQuery.Fields(8).Value
                        CurRow(9) = KBQuery.Fields(9).Value
                        CurRow(10) = KBQuery.Fields(10).Value
                    End If
                End If
                'Einnahmen
                If ShowEinAus <> "" And KBQuery.Fields(11).Value > 0 Then
                    CurRow(11) = KBQuery.Fields(11).Value
                Else
                    CurRow(12) = KBQuery.Fields(11).Value
                End If
                CurRow(13) = KBQuery.Fields(12).Value
                CurRow(14) = KBQuery.Fields(13).Value
                ' Placeholder that the Kontostand pass below overwrites.
                CurRow(15) = 0
                DataTableKB.Rows.Add(CurRow)
                KBQuery.MoveNext()
                n += 1
            Loop Until KBQuery.EOF
            KBQuery.Close()

            SumEin = 0.0
            SumAus = 0.0

            'Kontostand ermitteln
            For n = 0 To DataTableKB.Rows.Count - 1
                'Summe pro Buchung
                If Not (DataTableKB.Rows(n).Item(11) Is DBNull.Value) Then Summe = DataTableKB.Rows(n).Item(11)
                ' Only one of columns 11 and 12 is filled per row, so Summe becomes that row's
                ' amount.
                If Not (DataTableKB.Rows(n).Item(12) Is DBNull.Value) Then Summe = DataTableKB.Rows(n).Item(12)

                'Summe Einnahmen / Ausgaben
                If Summe > 0 Then
                    ' The totals use the plain amount, taken before the balance search below adds
                    ' the previous balance to Summe. A zero amount counts toward Ausgaben.
                    SumEin += Summe
                Else
                    SumAus += Summe
                End If

                'Kontostand -> suchen
                m = n
                ' Searches back for the nearest earlier row with the same Konto and adds its
                ' Kontostand, which gives a running balance per account in table order. Example: A
                ' +100, B -20, A -30 gives 100, -20, 70; for the third row the search skips B and
                ' adds 100. A row with no earlier row of its Konto keeps its own amount.
                Do While m > 0
                    If DataTableKB.Rows(n).Item(13) = DataTableKB.Rows(m - 1).Item(13) Then
                        Summe += DataTableKB.Rows(m - 1).Item(15)
                        Exit Do
                    End If
                    If m > 0 Then m -= 1
                Loop
                DataTableKB.Rows(n).Item(15) = Summe
            Next

            btnEdit.Enabled = True
            btnDelete.Enabled = True
            btnNewOrder.Enabled = True
            btnQuery.Enabled = True

        Else
            KBQuery.Close()
            btnEdit.Enabled = False
            btnDelete.Enabled = False
            btnNewOrder.Enabled = False
            btnQuery.Enabled = False

        End If

        'Tabelle anzeigen -> Summenzeile
        Dim Zeile As DataRow = DataTableKB.NewRow()

        ' ID 0 makes DeleteSelectedRows refuse this row, and "SUMME:" in column 6 is what
        ' CellPainting shades. Column 5 counts the bookings because the row has not been added
        ' yet.
        Zeile(0) = 0
        Zeile(1) = 0
        Zeile(2) = 9999
        Zeile(3) = Date.Today
        Zeile(4) = "XXX"
        Zeile(5) = DataTableKB.Rows.Count & " Buchungen"
        Zeile(6) = "SUMME:"
        ' Example with +100, -20 and -30: the split view shows 100 and -50, the combined view
        ' shows 50, and Kontostand is 50 in both.
        If ShowEinAus <> "" Then
            Zeile(11) = SumEin
            Zeile(12) = SumAus
        Else
            Zeile(12) = SumEin + SumAus
        End If
        Zeile(13) = ""
        Zeile(14) = 9999
        Zeile(15) = SumEin + SumAus
        DataTableKB.Rows.Add(Zeile)

        ' Reference value 1 disables new bookings and moves focus to OK; any other value enables
        ' them.
        If MyQSelection.MyRefValue <> 1 Then
            btnNew.Enabled = True
            btnNew.Focus()
        Else
            btnNew.Enabled = False
            myOK.Focus()
        End If

        'QueryStatus ausgeben
        myfrmMain_Start.SetStatusbar(True)

        RowCounter()
        ShowRecNum()

        ' RowCount equals the SUMME row's index, so any earlier index up to it is still valid
        ' after the reload.
        If CurrRowIndex >= 0 And CurrRowIndex <= RowCount Then
            dgridKBuch.Rows(CurrRowIndex).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Colours negative Steuer and Betrag cells red and all others black. It shades whole rows
    ''' light blue for the SUMME row and for an Anfangskassenstand position, but only while painting
    ''' a non-empty cell of that row. Header cells (index -1) and DBNull cells are skipped.
    ''' </summary>
    Private Sub dgridKBuch_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles dgridKBuch.CellPainting

        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub
        If dgridKBuch(e.ColumnIndex, e.RowIndex).Value Is DBNull.Value Then Exit Sub

        If e.ColumnIndex = 9 Or e.ColumnIndex = 12 Then
            If Val(dgridKBuch(e.ColumnIndex, e.RowIndex).Value) < 0 Then
                dgridKBuch(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Red
            Else
                dgridKBuch(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Black
            End If
        End If

        If Not (dgridKBuch(6, e.RowIndex).Value Is DBNull.Value) Then
            If dgridKBuch(6, e.RowIndex).Value = "SUMME:" Then
                dgridKBuch.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.LightBlue
            End If
        End If

        If Convert.ToString(dgridKBuch(4, e.RowIndex).Value) = "Anfangskassenstand" Then
            dgridKBuch.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.LightBlue
        End If

    End Sub

    ''' <summary>
    ''' A header click sorts the bound grid, so the headline text from "Sortierung:" onward no
    ''' longer describes the order and is cut off; Left keeps only the text before it.
    ''' </summary>
    Private Sub dgridKBuch_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgridKBuch.ColumnHeaderMouseClick
        Dim Lage As Short

        'Sortierung von Spalten loeschen
        Lage = InStr(LaHeadline1.Text, "Sortierung:")
        If Lage > 0 Then
            LaHeadline1.Text = Microsoft.VisualBasic.Left(LaHeadline1.Text, Lage - 1)
        End If
    End Sub

    Private Sub dgridKBuch_RowHeaderMouseDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgridKBuch.RowHeaderMouseDoubleClick
        ShowKBMaske()
    End Sub

    Private Sub DGridDB_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgridKBuch.SelectionChanged
        ShowRecNum()
    End Sub

    ''' <summary>
    ''' The grid raises this once per selected row when Delete is pressed. Each built-in removal is
    ''' cancelled, and a single DeleteSelectedRows call, with its own confirmation and database
    ''' delete, is queued with BeginInvoke to run after the event.
    ''' </summary>
    Private Sub dgridKBuch_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles dgridKBuch.UserDeletingRow
        e.Cancel = True
        If Not DeletePosted Then
            DeletePosted = True
            Me.BeginInvoke(New MethodInvoker(AddressOf DeletePostedRows))
        End If
    End Sub

    Private Sub DeletePostedRows()
        ' Cleared first so that a later Delete key press can queue again.
        DeletePosted = False
        DeleteSelectedRows()
    End Sub

    ''' <summary>
    ''' Spreads the gap between the grid width and the visible columns' total, minus a 70-pixel
    ''' margin, evenly over columns 1 to 15, hidden ones included; the divisor is the table's 16
    ''' columns, ID included. Example: a grid 1286 wide with a visible total of 1200 gives (1286 -
    ''' 1200 - 70) / 16 = 1, so each column grows by 1. A narrower grid gives a negative step.
    ''' </summary>
    Private Sub dgridKBuch_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgridKBuch.Resize
        Dim n As Integer
        Dim Columns As Integer
        Dim ColumnWidth As Integer
        Dim OldColWidth As Integer = 0

        Columns = DataTableKB.Columns.Count
        If Columns > 0 Then
            'Alte Colwidth der sichtbaren Spalten berechnen
            For n = 1 To Columns - 1
                If dgridKBuch.Columns(n).Visible Then OldColWidth = OldColWidth + dgridKBuch.Columns(n).Width
            Next
            'neue Colwidth berechnen und Größe vergeben
            ColumnWidth = (dgridKBuch.Width - OldColWidth - 70) / Columns

            ' A column is narrowed to its MinimumWidth at the most, as Windows Forms does (Mono throws).
            For n = 1 To Columns - 1
                dgridKBuch.Columns(n).Width = Math.Max(dgridKBuch.Columns(n).Width + ColumnWidth, dgridKBuch.Columns(n).MinimumWidth)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Takes the booking ID from the first selected row. With Belege checked it opens the
    ''' attachment form for that ID and Kassenbuch instead of the entry mask.
    ''' </summary>
    Private Sub ShowKBMaske()
        Dim KBID As Integer

        KBID = dgridKBuch.SelectedRows(0).Cells(0).Value
        If checkBelege.Checked Then
            Dim frmAnlagen = New frmAnlagen
            frmAnlagen.Start(KBID, "Kassenbuch")
            Exit Sub
        End If
        myfrmKB_Maske = New frmKB_Maske
        myfrmKB_Maske.MyBuID = KBID
        myfrmKB_Maske.Show()

    End Sub

    ''' <summary>
    ''' Subtracts the SUMME row so the count covers bookings only.
    ''' </summary>
    Private Sub RowCounter()
        RowCount = DataTableKB.Rows.Count - 1
        laHeadline2.Text = "Anzahl der angezeigten Buchungen: " & RowCount
    End Sub

    ''' <summary>
    ''' Builds the window title from the headline, from its first "=" up to the next space, or its
    ''' first word when there is no "=". Example: "Abschnitt=3 Sortierung: Datum" gives "Kassenbuch
    ''' =3". The Folge numbers of all selected rows are then appended, each followed by a space.
    ''' </summary>
    Private Sub ShowRecNum()
        Dim s1 As String, s2 As String
        Dim n1 As Short, n2 As Short

        s1 = "Kassenbuch "
        n1 = InStr(LaHeadline1.Text, "=")
        If n1 = 0 Then n1 = 1
        n2 = InStr(n1, LaHeadline1.Text, " ")
        ' If no space follows the start, InStr returns 0 and nothing is appended.
        If n1 > 0 And n2 > 0 Then s1 = s1 & Mid(LaHeadline1.Text, n1, n2 - n1)
        Me.Text = s1

        s1 = ""
        For n1 = 0 To dgridKBuch.SelectedRows.Count - 1
            s1 = s1 & dgridKBuch.SelectedRows(n1).Cells(2).Value & " "
        Next
        If s1 <> "" Then Me.Text = Me.Text & " Folge: " & s1

    End Sub

    ''' <summary>
    ''' When checked, counts the attachments in AnlKassenbuch for every grid row and marks rows that
    ''' have any in yellow. A row without one is linked automatically if the Belege folder holds a
    ''' matching PDF; Dir returns only the file name, and that name is what gets inserted.
    ''' Unchecking clears every row background, after which CellPainting shades the SUMME and
    ''' Anfangskassenstand rows again.
    ''' </summary>
    Private Sub checkBelege_CheckStateChanged(sender As Object, e As EventArgs) Handles checkBelege.CheckStateChanged
        Dim n As Short
        Dim AnzBelege As Short
        Dim NeuAnlagen As Short
        Dim File1 As String
        Dim SqlString As String

        dgridKBuch.ClearSelection()

        If (checkBelege.Checked) Then
            checkBelege.ImageIndex = 10
            checkBelege.BackColor = Color.Yellow
            File1 = OptionGet("Ordner_Belege")
            File1 = PathNameLong(File1)
            For n = 0 To dgridKBuch.RowCount - 1
                Dim MyADORST As New Recordset
                DBOpenADODBRecordSet(False, GloADOConn, MyADORST, "SELECT COUNT(Anlage) FROM AnlKassenbuch WHERE RelaID=" & dgridKBuch.Item(0, n).Value & ";", False)
                AnzBelege = MyADORST.Fields(0).Value
                MyADORST.Close()
                If AnzBelege = 0 Then
                    ' The file name is the booking's year, a space, its ID and ".pdf", so ID 57
                    ' matches a file ending in " 57.pdf"; Trim removes the space that Str puts
                    ' before positive numbers.
                    Dim BelegDatei As String = Dir(File1 & "\" & Year(dgridKBuch.Item(3, n).Value) & " " & Trim(Str(dgridKBuch.Item(0, n).Value)) & ".pdf")
                    If BelegDatei <> "" Then
                        SqlString = "INSERT INTO AnlKassenbuch (RelaID, Anlage) VALUES (" & dgridKBuch.Item(0, n).Value & ",'" & BelegDatei & "')"
                        GloADOConn.Execute(SqlString)
                        AnzBelege = 1
                        NeuAnlagen += 1
                    End If
                End If
                If AnzBelege > 0 Then
                    dgridKBuch.Rows(n).DefaultCellStyle.BackColor = Color.Yellow
                End If
            Next
            ' The rows are already highlighted at this point; the message only reports how many
            ' links were added.
            If NeuAnlagen > 0 Then
                MessageBox.Show(NeuAnlagen & " Anlagen neu eingetragen.", "Anlagen übernehmen", MessageBoxButtons.OK)
                Exit Sub
            End If
        Else
            checkBelege.ImageIndex = 10
            checkBelege.BackColor = SystemColors.Control
            For r As Integer = 0 To dgridKBuch.RowCount - 1
                dgridKBuch.Rows(r).DefaultCellStyle.BackColor = System.Drawing.Color.Empty
            Next
        End If
    End Sub
End Class
