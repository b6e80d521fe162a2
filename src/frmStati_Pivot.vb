' Shows a cross-tabulation of members: one grid row per value of the row field, a total column,
' and one count column per value of the column field. dgridFill builds the query and binds the
' result to dgridPivot. The MySQL path builds it from the distinct column values, while the Access
' path uses TRANSFORM/PIVOT. Every filter or field change calls dgridFill again. Printing, the
' chart and the Excel/CSV export all read the grid as bound, so they depend on its column layout.
Imports MySql.Data.MySqlClient
Imports ADODB
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Public Class frmStati_Pivot
    ''' <summary>
    ''' Shared by the print events and the font buttons; its font is loaded and saved under the
    ''' "ST3" key.
    ''' </summary>
    Dim MyPrint As New clsPrintText
    ''' <summary>
    ''' Set in BeginPrint and cleared on the first PrintPage, so the print document is handed to
    ''' MyPrint once per job.
    ''' </summary>
    Dim PrintInit As Boolean
    Dim Überschrift As String
    ''' <summary>
    ''' Holds the WHERE fragment taken from the saved member query, or "" when none is selected.
    ''' </summary>
    Dim SelectQueryPart As String = "" ' Ergänzungs-Selectpart für Mitgliederabfrage

    Public Sub New()
        InitializeComponent()
        ' btnGrafic_Click has no Handles clause, so it is wired up here.
        AddHandler btnGrafic.Click, AddressOf btnGrafic_Click
    End Sub

    Private Sub Me_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' 27 is the Escape key code.
        If Asc(e.KeyChar) = 27 Then Me.Close()
    End Sub

    Private Sub frmDB_Statistik3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetHelpTopic(Me, "MenuStatistik_3")
        Call SetControlFont(Me)
        With New ToolTip
            .SetToolTip(checkQuery, "Auswahl ein-/ausschalten")
            .SetToolTip(checkRefDate, "umschalten Aktuelle/Alle")
            .SetToolTip(chRowHeight, "Zeilenhöhe ändern")
        End With
        OptionGetLocation(Me, "")
        MyPrint.MyFontGet("ST3")
        OptionGetDoc(PrintDocument1, "ST3")
        ' Both combos list the Mitglieder columns and preselect the field stored when the form
        ' last closed.
        ComboFillFieldNames(coxFieldRow, "SELECT * FROM Mitglieder", False, OptionGet("ST3_FieldR"))
        ComboFillFieldNames(coxFieldCol, "SELECT * FROM Mitglieder", False, OptionGet("ST3_FieldC"))

        ' Without a stored member query there is nothing to filter by.
        checkQuery.Enabled = GloMiQuery <> ""
    End Sub

    Private Sub frmDB_Statistik3_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        MyPrint.MyFontPut("ST3")
        OptionPutDoc(PrintDocument1, "ST3")
        OptionPutLocation(Me, "")
        ' Saves the field names so the Load handler can restore them.
        OptionPut("ST3_FieldR", coxFieldRow.Text)
        OptionPut("ST3_FieldC", coxFieldCol.Text)
    End Sub

    Private Sub dgridFill()

        ' Static, so the count survives across calls; the first four calls return before any query
        ' runs, and only the fifth and later calls fill the grid.
        Static Counter As Int16 = 0
        Counter += 1
        If Counter < 5 Then Exit Sub

        Dim myDataSet As New DataSet
        Dim oledb As New OleDbDataAdapter
        Dim myMySqlDataAdapter As New MySqlDataAdapter

        Dim sqlStr As String = ""
        Dim sqlRow As String
        Dim sqlCol As String
        ' The counter is already incremented, so calls with an empty field still count toward the
        ' first four.
        If coxFieldRow.Text = "" Or coxFieldCol.Text = "" Then
            Exit Sub
        End If

        sqlRow = AddDiffToField(coxFieldRow.Text, CShort(Val(texDistance.Text))) 'for Row
        sqlCol = AddDiffToField(coxFieldCol.Text, CShort(Val(texDistance.Text))) 'for Column
        dgridPivot.Columns.Clear()
        If GloServerSelected Then
            Dim myRecordSet As New Recordset
            Dim Col, ColCount As Int16
            ' Column values come from all members, ignoring the date and query filters, so a
            ' column can show only zeros.
            DBOpenADODBRecordSet(True, GloADOConn, myRecordSet, "SELECT DISTINCT " & sqlCol & " FROM Mitglieder ORDER BY " & sqlCol, False)
            ColCount = myRecordSet.RecordCount
            ' Over 50 distinct values the grid is left cleared and no query runs.
            If ColCount > 50 Then
                MessageBox.Show("Es sind max. 50 Spalten zulässig" & vbCrLf & "und " & CStr(ColCount) & " sind erforderlich.", "PIVOT-Tabelle zu groß", MessageBoxButtons.OK)
                myRecordSet.Close()
                Exit Sub
            End If
            sqlStr = "SELECT " & sqlRow & " AS Datenfeldinhalt, COUNT(*) AS 'Gesamt'"
            'Columns
            For Col = 1 To ColCount
                ' Concatenating with "" turns a NULL field value into an empty string.
                Dim ColTxt As String = "" & myRecordSet.Fields(0).Value
                Dim ColSql As String = MySqlHelper.EscapeString(ColTxt)
                ' One conditional count per column value. For values A and B the query reads
                ' SELECT row AS Datenfeldinhalt, COUNT(*) AS 'Gesamt', COUNT(CASE WHEN col = 'A'
                ' ...) AS 'A', COUNT(... 'B') AS 'B' FROM Mitglieder GROUP BY row.
                sqlStr &= ", COUNT(CASE WHEN " & sqlCol & " = '" & ColSql & "' THEN 1 ELSE NULL END) AS "
                If ColTxt = "" Then
                    ' An empty value would give an empty column alias, so it is shown as <>.
                    sqlStr &= "'<>' "
                Else
                    sqlStr &= "'" & ColSql & "' "
                End If
                myRecordSet.MoveNext()
            Next
            sqlStr &= "FROM Mitglieder"
            If checkRefDate.Checked Then sqlStr &= " WHERE " & QueryReplaceRefdate(DBRefDate(1))
            If checkQuery.Checked Then
                ' The reference-date clause opens the WHERE when present, so the query part must
                ' join it with AND.
                If checkRefDate.Checked Then sqlStr &= " AND " Else sqlStr &= " WHERE "
                sqlStr &= SelectQueryPart
            End If
            sqlStr &= " GROUP BY " & sqlRow & ";"
            myRecordSet.Close()
            SetMySqlAdapter(myMySqlDataAdapter, myDataSet, sqlStr, "Mitglieder", "MNr", False)
        Else
            'Access
            sqlStr = "TRANSFORM Count(*) SELECT " & sqlRow & " AS Datenfeldinhalt, Count(*) AS Gesamt FROM(Mitglieder)"
            If checkRefDate.Checked Then sqlStr &= " WHERE " & QueryReplaceRefdate(DBRefDate(1))
            If checkQuery.Checked Then
                If checkRefDate.Checked Then sqlStr &= " AND " Else sqlStr &= " WHERE "
                sqlStr &= SelectQueryPart
            End If
            ' Access builds one column per value of sqlCol itself, so no column count check is
            ' needed here.
            sqlStr &= " GROUP BY " & sqlRow & " PIVOT " & sqlCol & ";"
            SetOleDbAdapter(oledb, myDataSet, sqlStr, "Mitglieder", "MNr", False)
        End If
        ' In both paths column 0 holds the row value and column 1 the total; printing, the chart
        ' and the export rely on this order.
        dgridPivot.DataSource = myDataSet.Tables("Mitglieder")
        dgridPivot.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        If checkRefDate.Checked Then laAuswahl.Text = "aktuelle" Else laAuswahl.Text = "alle"
        laAuswahl.Text &= " Mitglieder"
    End Sub

    Private Sub checkQuery_Click(sender As Object, e As EventArgs) Handles checkQuery.Click
        If checkQuery.Checked Then
            checkQuery.ImageIndex = 1
            checkQuery.BackColor = Color.Yellow
        Else
            checkQuery.ImageIndex = 0
            checkQuery.BackColor = SystemColors.Control
        End If
        ' When the box is unchecked the label reads "keine".
        If checkQuery.Checked Then laQuerySel.Text = GetQueryPart(GloMiQuery, "W") Else laQuerySel.Text = "keine"
        If laQuerySel.Text = "keine" Then
            ' Keeps SelectQueryPart empty when there is no query, so the text "keine" never
            ' reaches the WHERE clause.
            SelectQueryPart = "" ' leer lassen, -> sonst select Problem
        Else
            SelectQueryPart = laQuerySel.Text
        End If

        dgridFill() 'just do it
    End Sub

    Private Sub chRowHeight_CheckedChanged(sender As Object, e As EventArgs) Handles chRowHeight.CheckedChanged
        If chRowHeight.Checked Then
            dgridPivot.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllHeaders
            chRowHeight.ImageIndex = 5
        Else
            dgridPivot.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            chRowHeight.ImageIndex = 4
        End If
        dgridFill()
    End Sub

    Private Sub btnPageSetUp_Click(sender As Object, e As EventArgs) Handles btnPageSetUp.Click
        PrintPageSetupDialog(PrintDocument1)

    End Sub

    Private Sub btnFont_Click(sender As Object, e As EventArgs) Handles btnFont.Click
        MyPrint.MyFontDialog()
    End Sub

    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        ' Resets any page range left from an earlier print dialog.
        PrintDocument1.PrinterSettings.PrintRange = PrintRange.AllPages
        Überschrift = GetInput("Statistik_4", "", "", "")
        'Printpreview in file
        If checkDatei.Checked Then
            ' When output goes to a file, the preview runs only if the file opened, and the file
            ' is closed after the preview.
            If MyPrint.FileOpen Then
                PrintPreviewDialog1.ShowDialog()
                MyPrint.FileClose()
            End If
        Else
            PrintPreviewDialog1.ShowDialog()
        End If
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Überschrift = GetInput("Statistik_4", "", "", "")
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDialog1.Document.PrintController = New Printing.StandardPrintController      ' to the printer, whatever controller a preview or the print dialog left on the document
            Dim i, Copies As Int16
            ' Each copy is printed as a separate single-copy job, and the chosen count is restored
            ' afterwards. For example, 3 copies means three Print calls with Copies set to 1.
            Copies = PrintDialog1.PrinterSettings.Copies
            PrintDialog1.PrinterSettings.Copies = 1
            For i = 1 To Copies
                PrintDialog1.Document.Print()
            Next i
            PrintDialog1.PrinterSettings.Copies = Copies
        End If
    End Sub

    Private Sub checkDatei_CheckStateChanged(sender As Object, e As EventArgs) Handles checkDatei.CheckStateChanged
        ' Printing directly is disabled while output goes to a file, so file output uses the
        ' preview path.
        btnPrint.Enabled = checkDatei.Checked = False
    End Sub

    Private Sub checkRefDate_Click(sender As Object, e As EventArgs) Handles checkRefDate.Click
        If checkRefDate.Checked Then
            ' Image 2 marks current members; image 3 marks all members.
            checkRefDate.ImageIndex = 2
        Else
            checkRefDate.ImageIndex = 3
        End If
        dgridFill() 'just do it
    End Sub

    Private Sub myCL_MyClick() Handles MyCL.MyClick
        Me.Close()
    End Sub

    Private Sub PrintDocument1_BeginPrint(sender As Object, e As PrintEventArgs) Handles PrintDocument1.BeginPrint
        PrintInit = True
    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim i, j As Int16
        Dim text As String = ""

        With MyPrint
            .e = e
            .PrintToFile = checkDatei.Checked
            'Begin print
            If PrintInit Then
                .PrintDoc = PrintDocument1
                PrintInit = False
            End If

            'Start
            .PrintÜberschrift(Überschrift, 0)

            .NewLine(2)
            .TAlign = "Center"
            .FStyle = FontStyle.Bold
            .RectW = .DocW
            text = "Kreuztabelle " & coxFieldRow.Text & "  " & coxFieldCol.Text
            .Print(text)
            ' Splits the page width evenly among the grid columns. For example, a DocW of 700 with
            ' 5 columns gives each cell 140.
            If dgridPivot.Columns.Count > 0 Then .RectW = CShort(.DocW / dgridPivot.Columns.Count)
            ' Everything goes on one page; rows past the page end are not carried over.
            .NewLine(2)

            .FStyle = FontStyle.Bold
            For j = 0 To dgridPivot.Columns.Count - 1 Step 1
                text = "" & dgridPivot.Columns(j).HeaderText
                .Print(text)
            Next j

            For i = 0 To dgridPivot.Rows.Count - 1
                .NewLine(1)
                For j = 0 To dgridPivot.Columns.Count - 1
                    .FStyle = FontStyle.Regular
                    .TAlign = "Center"
                    If j = 0 Then .TAlign = "Left"
                    If j = 0 Then .FStyle = FontStyle.Bold
                    ' Concatenating with "" prints a NULL cell as blank.
                    text = "" & dgridPivot.Item(j, i).Value
                    .Print(text)
                Next j
            Next i

            'Finish
            e.HasMorePages = False '= True = Loop again from Start
            ' In file mode the page text collected by MyPrint is written out after each page.
            If checkDatei.Checked Then .FileWrite()
        End With

    End Sub

    Private Sub btnGrafic_Click(sender As Object, e As EventArgs)
        Dim Col, Row, ColCount, RowCount As Int16
        ' One series per value of the column field (grid columns 2 on; column 1 is the total) and
        ' one point per value of the row field. Empty cells count 0.
        ColCount = dgridPivot.Columns.Count - 2
        ' For example, 4 grid columns give 2 series, taken from grid columns 2 and 3.
        RowCount = dgridPivot.Rows.Count
        If ColCount < 1 Or RowCount < 1 Then Exit Sub

        myfrmGrafik = New frm_Grafik
        myfrmGrafik.Show()
        myfrmGrafik.MyTitleSet = "Kreuztabelle " & coxFieldRow.Text & "  " & coxFieldCol.Text
        myfrmGrafik.MyPointsCountSet(ColCount, RowCount)
        For Col = 1 To ColCount
            myfrmGrafik.MyLegendSet(Col) = dgridPivot.Columns(Col + 1).HeaderText
            For Row = 1 To RowCount
                ' Val reads a blank cell as 0. Grid rows start at 0, so chart row Row maps to grid
                ' row Row - 1.
                myfrmGrafik(Col, Row) = Val("" & dgridPivot.Item(Col + 1, Row - 1).Value)
            Next
        Next
        For Row = 1 To RowCount
            ' Point labels come from the row-field values in column 0.
            myfrmGrafik.MyLabelSet(Row) = "" & dgridPivot.Item(0, Row - 1).Value
        Next
        myfrmGrafik.MyChartShow()
    End Sub

    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click
        Dim myPivot As String = "Kreuztabelle " & coxFieldRow.Text & "  " & coxFieldCol.Text
        If checkCSV.Checked Then
            Dim myCSVname As String = SaveNewCSVFileDialog()
            ExportDataGridToCSVFile(dgridPivot, myCSVname, myPivot)
        Else
            Dim mySheet As Excel.Worksheet = Nothing
            ' The grid is exported only when Excel could be started and a sheet was returned.
            If StartExcelFailed(mySheet) = False Then 'Excel works
                'Export dataGrid to Excel
                ExportDataGridToExcelSheet(dgridPivot, mySheet, myPivot)
                mySheet.Name = "Mitglieder Kreuztabelle"
                mySheet.Columns.AutoFit()
                ' Drops this form's reference to the sheet.
                mySheet = Nothing
            End If
        End If
    End Sub

    Private Sub texDistance_TextChanged(sender As Object, e As EventArgs) Handles texDistance.TextChanged
        ' Val returns 0 for empty or non-numeric text, so such input and zero do not refresh the
        ' grid.
        If Val(texDistance.Text) > 0 Then dgridFill()
    End Sub


    Private Sub coxField_SelectedValueChanged(sender As Object, e As EventArgs) Handles coxFieldCol.SelectedValueChanged, coxFieldRow.SelectedValueChanged
        ' Selecting either of these key fields in either combo switches the form to all members.
        If coxFieldCol.SelectedItem = KEYFIELDNAMES(KF_EIN) Or coxFieldCol.SelectedItem = KEYFIELDNAMES(KF_AUS) Then
            checkRefDate.CheckState = CheckState.Unchecked
            ' Setting CheckState in code does not raise Click, so the image is set here to match
            ' the unchecked state.
            checkRefDate.ImageIndex = 3
        End If
        If coxFieldRow.SelectedItem = KEYFIELDNAMES(KF_EIN) Or coxFieldRow.SelectedItem = KEYFIELDNAMES(KF_AUS) Then
            checkRefDate.CheckState = CheckState.Unchecked
            checkRefDate.ImageIndex = 3
        End If
        ' Runs after either combo changes.
        dgridFill()
    End Sub
End Class
