' Builds per-account statistics over the selected members and shows them in a grid that can be
' printed, previewed, written to a file, charted or exported. Load first fills the KontenStand and
' KontenZahl arrays in summieren, then TabellenFüllen turns them into grid columns. The print,
' chart and export handlers read the grid, not the arrays, so any change to the grid's layout also
' affects them. Print settings, font and window position are loaded under the key "ST2" and saved
' under the same key on closing.
Option Explicit On
Public Class frmStati_Beiträge
    ''' <summary>
    ''' Index order is (category, account). Category 0 is the contribution sum and member count, 1
    ''' to 3 are balances above, equal to and below zero, and 4 is balances below the negated
    ''' contribution. Account index 0 is never filled.
    ''' </summary>
    Private KontenStand(,) As Decimal
    Private KontenZahl(,) As Integer
    Private MyPrint As New clsPrintText
    Private PrintInit As Boolean
    Private Überschrift As String

    Private Sub myCL_MyClick() Handles MyCL.MyClick
        Close()
    End Sub

    Private Sub frmDB_Info_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        SetHelpTopic(Me, "MenuStatistik_2")
        Dim myToolTip As New ToolTip
        SetControlFont(Me)
        myToolTip.SetToolTip(Me.checkContinue, "... an die vorausgegangene Druckausgabe")
        OptionGetLocation(Me, "")
        ' Must run before TabellenFüllen, which only copies values out of the arrays.
        summieren()
        TabellenFüllen()
        MyPrint.MyFontGet("ST2")
        OptionGetDoc(Me.PrintDocument1, "ST2")
        MyPrint.PrintDoc = Me.PrintDocument1
    End Sub
    Private Sub frmDB_Statistik2_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyPrint.MyFontGet("ST2")
        OptionPutDoc(Me.PrintDocument1, "ST2")
        OptionPutLocation(Me, "")
    End Sub
    Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = CInt(Keys.Escape) Then Me.Close()
    End Sub

    Private Sub summieren()
        Dim ZahlBG, ZahlKTO As Decimal
        Dim I As Integer, SQLString As String
        Dim myMembers As New ADODB.Recordset
        Dim MyValue As Object

        ReDim KontenStand(4, Val(GloSollIstFields(1, 0)))
        ReDim KontenZahl(4, Val(GloSollIstFields(1, 0)))

        SQLString = GetMGSelectedQuery(1, True, "Mitglieder")
        DBOpenADODBRecordSet(False, GloADOConn, myMembers, SQLString, False)

        If myMembers.RecordCount > 0 Then myMembers.MoveFirst()
        Do While Not myMembers.EOF
            If Val(GloSollIstFields(1, 0)) > 0 Then
                For I = 1 To Val(GloSollIstFields(1, 0))
                    ZahlBG = 0
                    If GloSollIstFields(1, I) <> "" Then
                        MyValue = myMembers.Fields(GloSollIstFields(1, I)).Value
                        If MyValue Is System.DBNull.Value Then ZahlBG = 0 Else ZahlBG = CType(MyValue, Decimal)
                        KontenStand(0, I) = KontenStand(0, I) + ZahlBG
                    End If
                    ' Every member is counted for every account, even when the account has no
                    ' contribution field.
                    KontenZahl(0, I) = KontenZahl(0, I) + 1

                    MyValue = myMembers.Fields(GloSollIstFields(2, I)).Value
                    If MyValue Is System.DBNull.Value Then ZahlKTO = 0 Else ZahlKTO = CType(MyValue, Decimal)
                    ' Categories 1 to 3 are mutually exclusive, so their counts add up to the
                    ' member count. Category 2's sum always stays zero because only zeros are
                    ' added to it.
                    If ZahlKTO > 0 Then
                        KontenStand(1, I) += ZahlKTO
                        KontenZahl(1, I) += 1
                    End If
                    If ZahlKTO = 0 Then
                        KontenStand(2, I) += ZahlKTO
                        KontenZahl(2, I) += 1
                    End If
                    If ZahlKTO < 0 Then
                        KontenStand(3, I) += ZahlKTO
                        KontenZahl(3, I) += 1
                    End If
                    ' This overlaps with the categories above. For example, contribution 50 and
                    ' balance -80 land in category 3 and here, since -80 < -50. A zero balance
                    ' also lands here when the contribution is negative.
                    If ZahlKTO < -ZahlBG Then
                        KontenStand(4, I) += ZahlKTO
                        KontenZahl(4, I) += 1
                    End If
                Next
            End If
            myMembers.MoveNext()
        Loop
        myMembers.Close()
    End Sub

    Private Sub TabellenFüllen()
        ' The grid is kept in CellSelect while columns are added. FullColumnSelect is only
        ' accepted once no column is automatically sortable, which is set at the end.
        DataGrid.Columns.Clear()
        DataGrid.SelectionMode = DataGridViewSelectionMode.CellSelect

        DataGrid.Columns.Add("C", "BTG/KTO Konto")
        DataGrid.Rows.Add(6)
        DataGrid(0, 0).Value = "Summe BTG"
        DataGrid(0, 1).Value = "Summe KTO"
        DataGrid(0, 2).Value = "größer Null"
        DataGrid(0, 3).Value = "gleich Null"
        DataGrid(0, 4).Value = "kleiner Null"
        DataGrid(0, 5).Value = "kleiner BTG"
        DataGrid.Rows(5).DefaultCellStyle.BackColor = SystemColors.ControlLight

        ' Each account J adds a count column at index 2J-1 and an amount column at index 2J. Grid
        ' rows 1 to 5 take categories 0 to 4.
        For J As Int16 = 1 To Val(GloSollIstFields(1, 0))

            DataGrid.Columns.Add(Str(J), "Anzahl")
            DataGrid.Columns(DataGrid.Columns.Count - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGrid.Columns(DataGrid.Columns.Count - 1).DefaultCellStyle.Format = "d"
            DataGrid(DataGrid.Columns.Count - 1, 0).Value = KontenZahl(0, 1)
            For I As Int16 = 0 To 4
                DataGrid(DataGrid.Columns.Count - 1, I + 1).Value = KontenZahl(I, J)
            Next

            ' The balance field name minus its last three characters becomes the header. A name
            ' shorter than three characters makes Left throw.
            DataGrid.Columns.Add(Str(J), Strings.Left(GloSollIstFields(2, J), Len(GloSollIstFields(2, J)) - 3))
            DataGrid.Columns(DataGrid.Columns.Count - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGrid.Columns(DataGrid.Columns.Count - 1).DefaultCellStyle.Format = "c"
            DataGrid(DataGrid.Columns.Count - 1, 0).Value = KontenStand(0, J)
            Dim MySum As Decimal = 0
            ' Category 4 is left out of the row-1 total because it repeats members already in
            ' categories 1 to 3. For example, balances 30, 0 and -20 give a row-1 total of 10.
            For I As Int16 = 1 To 4
                DataGrid(DataGrid.Columns.Count - 1, I + 1).Value = KontenStand(I, J)
                If I < 4 Then MySum += KontenStand(I, J)
            Next
            DataGrid(DataGrid.Columns.Count - 1, 1).Value = MySum
        Next

        ' J * 2 addresses only the amount columns, so negative amounts turn red and counts never
        ' do.
        For J As Int16 = 1 To Val(GloSollIstFields(1, 0))
            For I As Int16 = 1 To 5
                If Val(DataGrid(J * 2, I).Value) < 0 Then DataGrid(J * 2, I).Style.ForeColor = Color.Red
            Next
        Next

        For I As Int16 = 0 To DataGrid.Columns.Count - 1
            DataGrid.Columns(I).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        DataGrid.SelectionMode = DataGridViewSelectionMode.FullColumnSelect
        For I As Int16 = 0 To DataGrid.Columns.Count - 1
            DataGrid.Columns(I).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Next
    End Sub

    Private Sub btnPageSetUp_Click(sender As Object, e As EventArgs) Handles btnPageSetUp.Click
        PrintPageSetupDialog(Me.PrintDocument1)
    End Sub

    Private Sub btnFont_Click(sender As Object, e As EventArgs) Handles btnFont.Click
        MyPrint.MyFontDialog()
    End Sub

    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        PrintDocument1.PrinterSettings.PrintRange = Printing.PrintRange.AllPages

        Überschrift = GetInput("Statistik_3", "", "", "")
        ' With file output, the preview's PrintPage calls write into the file opened here.
        ' FileClose runs only after the preview dialog is closed.
        If Me.checkDatei.Checked Then
            If MyPrint.FileOpen() Then
                Me.PrintPreviewDialog1.ShowDialog()
                MyPrint.FileClose()
            End If
        Else
            Me.PrintPreviewDialog1.ShowDialog()
        End If
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        Überschrift = GetInput("Statistik_3", "", "", "")
        If Me.PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            PrintDialog1.Document.PrintController = New Printing.StandardPrintController      ' to the printer, whatever controller a preview or the print dialog left on the document
            Me.PrintDialog1.Document.Print()
        End If
    End Sub

    Private Sub checkDatei_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles checkDatei.CheckStateChanged
        ' Turning file output on disables direct printing, which leaves preview as the only way to
        ' write the file.
        btnPrint.Enabled = Not checkDatei.Checked
    End Sub

    Private Sub checkContinue_CheckStateChanged(sender As Object, e As EventArgs) Handles checkContinue.CheckStateChanged
        MyPrint.ContinuePrint = checkContinue.Checked
    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' This flag lets PrintPage hand the document to MyPrint only on the first page of each
        ' job.
        PrintInit = True
    End Sub
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim Line As Int16, Zeile As Int16, Start As Int16
        Static ColCount As Int16

        MyPrint.e = e
        MyPrint.PrintToFile = Me.checkDatei.Checked
        If PrintInit Then
            MyPrint.PrintDoc = PrintDocument1
            PrintInit = False
        End If

        MyPrint.PrintÜberschrift(Überschrift, 0)

        ' Fourteen character widths is the average of a 10-wide count column and an 18-wide amount
        ' column. ColCount is therefore how many data columns fit beside the label column.
        MyPrint.RectW = MyPrint.ChrW * 14
        ColCount = (MyPrint.DocW - MyPrint.RectW) / MyPrint.RectW
        ' An even count keeps each count/amount pair in the same block. For example, a width of
        ' 120 characters gives (120-14)/14 ≈ 7.57. Assigning that to Int16 rounds it to 8, which
        ' means four accounts per block.
        If ColCount Mod 2 <> 0 Then ColCount -= 1
        MyPrint.NewLine(3)
        MyPrint.TAlign = "Left"
        MyPrint.OType = "String"
        MyPrint.FStyle = FontStyle.Bold
        MyPrint.Print("Kontostände:")
        ' Blocks are printed one under another. For example, with 3 accounts there are 7 columns.
        ' With ColCount 4 that gives (7-2)\4 = 1, so block 0 prints columns 1 to 4 and block 1
        ' prints columns 5 and 6.
        For Start = 0 To (DataGrid.Columns.Count - 2) \ ColCount
            MyPrint.NewLine(1)
            MyPrint.FStyle = FontStyle.Bold
            For Zeile = 0 To 6
                MyPrint.NewLine(1)
                MyPrint.RectW = MyPrint.ChrW * 14
                MyPrint.TAlign = "Left"
                MyPrint.OType = "String"
                If Zeile = 0 Then
                    MyPrint.Print(DataGrid.Columns(0).HeaderText)
                Else
                    MyPrint.Print(DataGrid(0, Zeile - 1).Value)
                End If
                MyPrint.TAlign = "Right"
                For Line = 1 To ColCount
                    If CShort(Line + Start * ColCount) < DataGrid.Columns.Count Then
                        ' Since blocks start at an odd column and ColCount is even, an even Line
                        ' is always an amount column and an odd Line a count column.
                        If Line Mod 2 = 0 Then
                            MyPrint.RectW = MyPrint.ChrW * 18
                            If Zeile > 0 Then MyPrint.OType = "Currency"
                        Else
                            MyPrint.RectW = MyPrint.ChrW * 10
                            If Zeile > 0 Then MyPrint.OType = "Integer"
                        End If
                        If Zeile = 0 Then
                            MyPrint.Print(DataGrid.Columns(CShort(Line + Start * ColCount)).HeaderText)
                        Else
                            MyPrint.Print(DataGrid(Line + Start * ColCount, Zeile - 1).Value)
                        End If
                    End If
                Next
                If Zeile = 0 Then MyPrint.FStyle = FontStyle.Regular
            Next
        Next

        ' All blocks are drawn on one page, however many accounts there are.
        e.HasMorePages = False
        If checkDatei.Checked = True Then MyPrint.FileWrite()
    End Sub

    Private Sub btnGrafic_Click(sender As Object, e As EventArgs) Handles btnGrafic.Click
        Dim X As Int16, I As Int16, MyTitel As String
        If Me.DataGrid.SelectedColumns.Count = 0 Then Exit Sub

        X = Me.DataGrid.SelectedColumns(0).HeaderCell.ColumnIndex
        If X = 0 Then Exit Sub

        myfrmGrafik = New frm_Grafik
        myfrmGrafik.Show()

        MyTitel = "Konto: "

        ' Selecting a count column takes the account name from the amount column to its right. The
        ' "Summe" is then that column's row 1, which is the member count, so it is left
        ' unformatted.
        If Me.DataGrid.Columns(X).HeaderText = "Anzahl" Then
            MyTitel += Me.DataGrid.Columns(X + 1).HeaderText
            MyTitel &= ";  Summe: " & Me.DataGrid(X, 1).Value
        Else
            MyTitel += Me.DataGrid.Columns(X).HeaderText
            MyTitel += ";  Summe: " & Format(Me.DataGrid(X, 1).Value, "c")
        End If

        myfrmGrafik.MyTitleSet = MyTitel
        myfrmGrafik.MyPointsCountSet(1, 3)
        ' Only grid rows 2 to 4 (above, equal to and below zero) are charted. Row 5 is skipped
        ' because it overlaps them.
        For I = 2 To 4
            myfrmGrafik(1, I - 1) = Me.DataGrid(X, I).Value
            myfrmGrafik.MyLabelSet(I - 1) = Me.DataGrid(0, I).Value
        Next

        myfrmGrafik.MyChartShow()
    End Sub

    Private Sub btnExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcel.Click

        ' With CSV checked, the grid goes to a file chosen in a save dialog. Otherwise it goes to
        ' an Excel worksheet, and only if Excel started.
        If Me.checkCSV.Checked Then
            Dim MyFilename As String = SaveNewCSVFileDialog()
            ExportDataGridToCSVFile(Me.DataGrid, MyFilename, Me.Text)
        Else
            Dim myXL As Microsoft.Office.Interop.Excel.Worksheet = Nothing
            If Not StartExcelFailed(myXL) Then
                ExportDataGridToExcelSheet(Me.DataGrid, myXL, Me.Text)
                myXL = Nothing
            End If
        End If
    End Sub

End Class
