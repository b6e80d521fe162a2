' Shows counts of members in a grid, in one of four modes chosen by radio buttons: counts grouped
' by a chosen data field, the year-by-year number of members, and members grouped into year bands
' by time since entry or by age. NewStatistic dispatches to the mode's query routine. The routine
' fills dgridStatistic, mostly through adoToGrid. That grid is the single source for preview,
' printing, Excel or CSV export and the chart. Font, page settings, window location and the last
' used field are read on Load and written back on FormClosing under the "ST1" keys.
Imports Microsoft.Office.Interop 'Excel

Public Class frmStati_Mitgl
    ''' <summary>
    ''' Shared by preview, print and PrintPage; it holds the print font, the current print position
    ''' and the optional text-file output.
    ''' </summary>
    Private MyPrint As New clsPrintText
    ''' <summary>
    ''' Set by BeginPrint and cleared by the first PrintPage, so PrintDoc is handed to MyPrint once
    ''' per job.
    ''' </summary>
    Private PrintInit As Boolean

    ''' <summary>
    ''' Asked for before each preview or print and printed at the top of the page by PrintPage.
    ''' </summary>
    Private Überschrift As String
    Private SelectQueryPart As String = ""
    ''' <summary>
    ''' Read from the options when the form is constructed, updated by FeldStatistik whenever a
    ''' field is evaluated, and saved on closing; it also preselects the field in coxField.
    ''' </summary>
    Private LastField As String = OptionGet("ST1_Field")

    Private Sub frmStati_Mitgl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Character code 27 is Escape.
        If Asc(e.KeyChar) = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Me.Close()
    End Sub

    Private Sub frmStatistik_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetHelpTopic(Me, "MenuStatistik_1")
        Dim QueryUsed As String
        ' A Static local keeps its value between calls on the same form instance; while it is
        ' still 0, the width restored by OptionGetLocation is kept.
        Static LastWidth As Short

        OptionGetLocation(Me, "")
        If LastWidth > 0 Then
            Me.Width = LastWidth
        End If
        LastWidth = Me.Width

        Dim ttChangeRow As New ToolTip
        SetControlFont(Me)
        ttChangeRow.SetToolTip(Me.chRowHeight, "Zeilenhöhe ändern")
        ttChangeRow.SetToolTip(Me.checkContinue, "... an die vorausgegangene Druckausgabe")

        MyPrint.MyFontGet("ST1")
        OptionGetDoc(PrintDocument1, "ST1")

        SetlabMZahl()

        ' Reference 0 is used here only to get the query whose field names fill coxField.
        QueryUsed = GetMGSelectedQuery(0, True, "Mitglieder")

        Call ComboFillFieldNames(Me.coxField, QueryUsed, False, LastField)
        Call NewStatistic()
    End Sub

    Private Sub frmDB_Info_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyPrint.MyFontPut("ST1")
        OptionPutDoc(PrintDocument1, "ST1")
        OptionPutLocation(Me, "")
        Call OptionPut("ST1_Field", LastField)
    End Sub

    Private Sub rad_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDatenfeld.CheckedChanged, radZugehörig.CheckedChanged, radEntwicklung.CheckedChanged, radAlter.CheckedChanged
        ' Both the button being unchecked and the one being checked raise this event; only the
        ' newly checked one rebuilds, so each switch computes once.
        If sender.checked Then
            SetMeText()
            NewStatistic()
        End If
    End Sub

    Private Sub btnPageSetUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPageSetUp.Click
        PrintPageSetupDialog(PrintDocument1)
    End Sub

    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont.Click
        MyPrint.MyFontDialog()
    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click

        Me.TopMost = False
        PrintDocument1.PrinterSettings.PrintRange = Drawing.Printing.PrintRange.AllPages
        Überschrift = GetInput("Statistik_1", "", "", "")

        ' With file output, the preview rendering runs PrintPage, which writes into the file
        ' opened here; the file is closed when the dialog returns, and if FileOpen returns False
        ' nothing is shown.
        If Me.checkDatei.Checked Then
            If MyPrint.FileOpen Then
                PrintPreviewDialog1.ShowDialog()
                MyPrint.FileClose()
            End If
        Else
            PrintPreviewDialog1.ShowDialog()
        End If
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Überschrift = GetInput("Statistik_1", "", "", "")
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PrintDialog1.Document.PrintController = New Printing.StandardPrintController      ' to the printer, whatever controller a preview or the print dialog left on the document
            ' One print job; the printer produces the copies set in the dialog.
            PrintDialog1.Document.Print()
        End If
    End Sub

    Private Sub checkDatei_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkDatei.CheckStateChanged
        ' Output to a file is produced only through the preview, so direct printing is blocked
        ' while it is chosen.
        btnPrint.Enabled = Not checkDatei.Checked
    End Sub

    Private Sub checkContinue_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkContinue.CheckStateChanged
        MyPrint.ContinuePrint = Me.checkContinue.Checked
    End Sub

    Private Sub PrintDocument1_BeginPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        PrintInit = True
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' The page arguments change for every page, so they are handed over on each call.
        MyPrint.e = e
        MyPrint.PrintToFile = checkDatei.Checked

        If PrintInit Then
            MyPrint.PrintDoc = Me.PrintDocument1
            PrintInit = False
        End If
        MyPrint.PrintÜberschrift(Überschrift, 0)

        Call MyPrintGrid(MyPrint)

        ' The job always ends after this single page, which MyPrintGrid has filled with the whole
        ' grid.
        e.HasMorePages = False
        ' Written only after the page content has been produced.
        If checkDatei.Checked Then MyPrint.FileWrite()

    End Sub

    Private Sub btnExcel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcel1.Click
        Dim TextFileName As String
        If checkCSV.Checked Then
            TextFileName = SaveNewCSVFileDialog()
            Call MyExportToCSVFile(TextFileName)
        Else
            Dim xlWS As Excel.Worksheet = Nothing
            ' On success StartExcelFailed supplies the worksheet through the ByRef argument; the
            ' name and column widths are set after the data is written.
            If Not StartExcelFailed(xlWS) Then
                Call MyExportToExcel(xlWS)
                xlWS.Name = "Mitgliederstatistik"
                xlWS.Columns.AutoFit()
                xlWS = Nothing
            End If
        End If
    End Sub

    Private Sub chRowHeight_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chRowHeight.CheckedChanged
        If chRowHeight.Checked Then
            chRowHeight.ImageIndex = 1
            dgridStatistic.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllHeaders
        Else
            chRowHeight.ImageIndex = 0
            dgridStatistic.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        End If
        ' Rebuilds the grid so the new row sizing applies to freshly added rows.
        Call NewStatistic()
    End Sub

    Private Sub texDistance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles texDistance.TextChanged
        ' Empty, zero or non-numeric text gives Val ≤ 0 and leaves the current statistic
        ' unchanged.
        If Val(texDistance.Text) > 0 Then Call NewStatistic()
    End Sub

    Private Sub NewStatistic()

        ' Re-enabled for every rebuild; adoToGrid disables it again in field mode for fields
        ' without a numeric, currency or date type.
        texDistance.Enabled = True
        ' coxField is only visible in field mode; the export and print routines test
        ' coxField.Visible to decide whether to append the field name.
        If radDatenfeld.Checked Then
            MyQSelection.Visible = True
            coxField.Visible = True
        Else
            MyQSelection.Visible = False
            coxField.Visible = False
        End If

        If radDatenfeld.Checked Then
            Call FeldStatistik()
        End If

        If radEntwicklung.Checked Then
            Call Entwicklung()
        End If

        If radZugehörig.Checked Then
            Call Struktur_Zugehör("Eintritt")
        End If

        If radAlter.Checked Then
            Call Struktur_Zugehör("Geburtstag")
        End If

    End Sub

    ''' <summary>
    ''' The caption built here doubles as the title of exports, printouts and the chart.
    ''' </summary>
    Private Sub SetMeText()
        Dim MyText As String

        MyText = "Mitgliederstatistik "
        If radDatenfeld.Checked Then
            MyText = MyText & radDatenfeld.Text & ": " & coxField.Text
        End If

        If radEntwicklung.Checked Then
            MyText = MyText & radEntwicklung.Text
        End If

        If radZugehörig.Checked Then
            MyText = MyText & radZugehörig.Text
        End If

        If radAlter.Checked Then
            MyText = MyText & radAlter.Text
        End If

        Me.Text = MyText

    End Sub

    Private Sub coxField_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles coxField.SelectedValueChanged
        ' For the entry and exit fields, the member selection reference is reset to 0 before the
        ' statistic is rebuilt.
        If coxField.SelectedItem = "Eintritt" Or coxField.SelectedItem = "Austritt" Then MyQSelection.MyRefValue = 0
        Call FeldStatistik()
    End Sub

    Private Sub FeldStatistik()
        Dim RSet As New ADODB.Recordset
        Dim FeldType, MyQueryText, SelectPart As String
        Dim Dist As Short = 1

        ' No query runs while the form is hidden, and none runs unless a list entry is selected,
        ' so typed text that matches no entry produces no statistic.
        If Me.Visible Then
            FeldType = coxField.Text
            If FeldType <> "" Then
                LastField = FeldType
                If coxField.SelectedIndex >= 0 Then
                    dgridStatistic.Columns(0).HeaderText = FeldType
                    ' When texDistance is disabled or holds no valid step, the step stays at 1.
                    If texDistance.Enabled AndAlso Val(texDistance.Text) >= 1 Then
                        Dist = CShort(Val(texDistance.Text))
                    End If
                    ' The same expression is used in SELECT, GROUP BY and ORDER BY, so the groups
                    ' and their sort order follow the step applied by AddDiffToField.
                    FeldType = AddDiffToField(FeldType, CShort(Dist))

                    MyQueryText = "SELECT " & FeldType & ", Count(*) FROM Mitglieder"

                    ' The "W" part of the selected member query is its condition; "keine" stands
                    ' for no condition, and the query is then built without a WHERE.
                    SelectPart = GetQueryPart(GetMGSelectedQuery(MyQSelection.MyRefValue, False, "Mitglieder"), "W")

                    If SelectPart = "keine" Then SelectPart = ""
                    If SelectPart <> "" Then
                        MyQueryText = MyQueryText & " WHERE " & SelectPart
                    End If
                    MyQueryText = MyQueryText & " GROUP BY " & FeldType & " ORDER BY " & FeldType & ";"
                    DBOpenADODBRecordSet(False, GloADOConn, RSet, MyQueryText, False)

                    Call adoToGrid(RSet)

                    RSet.Close()
                End If
            End If
        End If
    End Sub

    Private Sub MyQSelection_MyRefChanged() Handles MyQSelection.MyRefChanged
        Call SetlabMZahl()
        Call NewStatistic()
    End Sub

    Private Sub SetlabMZahl()
        Dim RSet As New ADODB.Recordset
        Dim MyQueryText As String

        ' Counts the members in the current selection and shows the count in labMZahl; it is
        ' called on load and whenever the selection reference changes.
        MyQueryText = GetMGSelectedQuery(Me.MyQSelection.MyRefValue, True, "Mitglieder")
        DBOpenADODBRecordSet(True, GloADOConn, RSet, MyQueryText, False)
        labMZahl.Text = RSet.RecordCount
        RSet.Close()
    End Sub

    Private Sub Entwicklung()
        Dim RT1 As String
        Dim MinZeit, MaxZeit, Dist, ZT, Jahr As Short
        Dim RSet As New ADODB.Recordset
        Dim DataField As String

        ' MinZeit is the year of the earliest entry and MaxZeit the number of years from it to
        ' now. Result row ZT holds year MinZeit+ZT and the count of members who had entered by 31
        ' December of that year and had not left by then. Example: if the earliest entry is nine
        ' years back, MaxZeit is 9 and Result has 10 rows.
        If texDistance.Text <> "" Then
            DataField = "SELECT MIN(Eintritt) FROM Mitglieder"
            If SelectQueryPart <> "" Then
                DataField = DataField & " WHERE " & SelectQueryPart
            End If
            DBOpenADODBRecordSet(False, GloADOConn, RSet, DataField, False)
            MinZeit = Year(RSet.Fields(0).Value)
            RSet.Close()
            MaxZeit = Year(Now) - MinZeit

            Dim Result(MaxZeit, 1) As Short

            For ZT = 0 To MaxZeit
                ' Zeitraum jeweils bis zum 31. Dezember des Jahres XXXX
                DataField = "SELECT COUNT(*) FROM Mitglieder WHERE(Eintritt <= #12/31/XXXX# And (Austritt > #12/31/XXXX# Or Austritt Is NULL))"
                ' On the server connection, the bracketed date literal is replaced by a quoted ISO
                ' date string before the year is filled in.
                If GloServerSelected Then DataField = DataField.Replace("#12/31/XXXX#", "'XXXX-12-31'")
                If SelectQueryPart <> "" Then
                    DataField = DataField & " AND " & SelectQueryPart
                End If
                Jahr = Trim(Str(MinZeit + ZT))
                DataField = DataField.Replace("XXXX", Jahr)
                DBOpenADODBRecordSet(False, GloADOConn, RSet, DataField, False)
                Result(ZT, 0) = Jahr
                Result(ZT, 1) = RSet.Fields(0).Value
                RSet.Close()
            Next
            Dist = CShort(Val(texDistance.Text))
            ' A step below 1 or larger than MaxZeit leaves the grid as it was.
            If Dist >= 1 AndAlso Dist <= MaxZeit Then
                With dgridStatistic
                    .Rows.Clear()
                    RT1 = Result(0, 1)
                    .Rows.Clear()
                    ' After the loop ZT is the first step beyond MaxZeit, so the last year is
                    ' added only if the loop skipped it. With MaxZeit 9 and Dist 4, rows 0, 4 and
                    ' 8 are written, ZT ends at 12 < 13, and row 9 is appended. With Dist 3, rows
                    ' 0, 3, 6 and 9 are written, and 12 < 12 fails, so no duplicate is added.
                    For ZT = 0 To MaxZeit Step Dist
                        .Rows.Add(1)
                        .Item(0, .RowCount - 1).Value = Result(ZT, 0)
                        .Item(1, .RowCount - 1).Value = Result(ZT, 1)
                    Next
                    If ZT < MaxZeit + Dist Then
                        .Rows.Add(1)
                        .Item(0, .RowCount - 1).Value = Result(MaxZeit, 0)
                        .Item(1, .RowCount - 1).Value = Result(MaxZeit, 1)
                    End If
                    .Columns(0).HeaderText = "Jahre"
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' DFeld is "Eintritt" or "Geburtstag"; each member is assigned the elapsed whole years,
    ''' rounded up to a multiple of Dist.
    ''' </summary>
    Private Sub Struktur_Zugehör(ByVal DFeld As String)
        Dim MyQ As String, TD As String
        Dim SelectPart As String
        Dim Dist As Short
        Dim RSet As New ADODB.Recordset

        If texDistance.Text <> "" Then
            Dist = CShort(Val(texDistance.Text))
            ' Datumsfunktionen garantieren in Dist-Jahres-Perioden Zuordnung
            TD = "((INT((NOW-" & DFeld & ")/365.25)+" & Dist & "-1)\" & Dist & ")*" & Dist
            If GloServerSelected Then TD = "((FLOOR(DATEDIFF(NOW," & DFeld & ")/365.25)+" & Dist & "-1) DIV " & Dist & ")*" & Dist

            MyQ = "SELECT " & TD & ", COUNT(*) FROM Mitglieder"

            ' The date condition from QueryReplaceRefdate(DBRefDate(1)) is always applied; any
            ' further selection is appended with AND.
            MyQ = MyQ & " WHERE " & QueryReplaceRefdate(DBRefDate(1))

            If SelectQueryPart <> "" Then
                MyQ = MyQ & " AND " & SelectQueryPart
            End If
            ' The full expression is repeated in GROUP BY because the SELECT column has no alias.
            MyQ = MyQ & " GROUP BY " & TD & ";"

            'Zuerst alle mit/ohne Geburtstagsdatum
            Try
                ' If the query fails, the grid is emptied and the recordset closed, but
                ' the header still switches to "Jahre".
                DBOpenADODBRecordSet(False, GloADOConn, RSet, MyQ, False)

                Call adoToGrid(RSet)

                RSet.Close()
            Catch ex As Exception
                dgridStatistic.Rows.Clear()
                If (RSet.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then RSet.Close()
            End Try
            dgridStatistic.Columns(0).HeaderText = "Jahre"
        End If
    End Sub

    ''' <summary>
    ''' Copies a two-column recordset (group value, count) into the grid in record order, using
    ''' RecordCount to size the rows; currency values are formatted, and counts are stored as
    ''' numbers through Val so the chart can convert them.
    ''' </summary>
    Private Sub adoToGrid(ByVal RSet As ADODB.Recordset)
        Dim rt As String, iC, RowCount As Short
        Dim FeldType As String

        FeldType = GetFieldType(coxField.Text)
        ' A step width only makes sense for numeric, currency and date fields, so in the field view
        ' texDistance is disabled for the others.
        texDistance.Enabled = Not radDatenfeld.Checked OrElse (FeldType = "N" Or FeldType = "C" Or FeldType = "D")

        With dgridStatistic
            .Rows.Clear()
            RowCount = RSet.RecordCount
            If RowCount > 0 Then
                ' All rows are added at once and then filled by index.
                .Rows.Add(RowCount)
                For iC = 0 To RowCount - 1
                    rt = "" & RSet.Fields(0).Value
                    If FeldType = "C" Then
                        rt = Format(rt, "currency")
                    End If
                    .Item(0, iC).Value = rt
                    rt = "" & RSet.Fields(1).Value
                    .Item(1, iC).Value = Val(rt)
                    RSet.MoveNext()
                Next
            End If
        End With
        ' Refreshes the caption so it names the current mode and field.
        Call SetMeText() 'Header Text
    End Sub

    Private Sub btnGrafic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrafic.Click
        Dim C1 As Short, CN As Short
        ' Point indices in the chart start at 1, so grid row C1-1 becomes point C1, with its label
        ' from column 0 and its value from column 1.
        myfrmGrafik = New frm_Grafik
        myfrmGrafik.Show()
        myfrmGrafik.MyTitleSet = Me.Text
        CN = dgridStatistic.Rows.Count
        myfrmGrafik.MyPointsCountSet(1, CN)

        For C1 = 1 To CN
            myfrmGrafik(1, C1) = CInt(dgridStatistic.Item(1, C1 - 1).Value)
            myfrmGrafik.MyLabelSet(C1) = dgridStatistic.Item(0, C1 - 1).Value
        Next

        Call myfrmGrafik.MyChartShow()

    End Sub

    Private Sub MyExportToExcel(ByRef WS As Excel.Worksheet)
        Dim MyText As String = Me.Text

        If coxField.Visible Then MyText = MyText & ": " & coxField.Text

        ExportDataGridToExcelSheet(dgridStatistic, WS, MyText)
    End Sub

    Private Sub MyExportToCSVFile(ByVal TextFileName As String)
        Dim MyText As String = Me.Text

        If coxField.Visible Then MyText = MyText & ": " & coxField.Text

        ExportDataGridToCSVFile(dgridStatistic, TextFileName, MyText)
    End Sub

    ''' <summary>
    ''' Prints the title centred over the full width, then the grid transposed: each block holds
    ''' ColWidth grid rows side by side, with the labels as one bold line and the counts as one
    ''' regular line beneath. ColWidth is the page width divided by the cell width, which is the
    ''' character width times texColWidth.
    ''' </summary>
    Private Sub MyPrintGrid(ByVal MyPrint As clsPrintText)
        Dim ColWidth, I, C, N As Short
        Dim Ret As String = ""
        'beeinhaltet aktuell Zeile für Zeile, nicht Spalte
        MyPrint.NewLine(2)
        MyPrint.TAlign = "Center"
        MyPrint.FStyle = FontStyle.Bold
        MyPrint.RectW = MyPrint.DocW

        Ret = MyQSelection.MyText & "  " & Me.Text
        If coxField.Visible Then Ret = Ret & ": " & coxField.Text

        MyPrint.Print(Ret)
        MyPrint.RectW = MyPrint.ChrW * Val(texColWidth.Text)
        ColWidth = MyPrint.DocW / MyPrint.RectW
        MyPrint.TAlign = "Center"
        ' Example: 23 rows with ColWidth 10 give blocks C = 0 to 2, covering rows 0–9, 10–19 and
        ' 20–22. With 20 rows the third block passes the bounds test for no row and prints only
        ' its line breaks.
        For C = 0 To (dgridStatistic.Rows.Count \ ColWidth)
            MyPrint.NewLine(2)
            MyPrint.FStyle = FontStyle.Bold
            For I = 0 To 1
                For N = 0 To ColWidth - 1
                    If N + C * ColWidth < dgridStatistic.Rows.Count Then
                        MyPrint.Print(dgridStatistic.Item(I, N + C * ColWidth).Value)
                    End If
                Next
                MyPrint.NewLine(1)
                ' Set after the label line, so the count line prints regular; the next block sets
                ' bold again.
                MyPrint.FStyle = FontStyle.Regular
            Next
        Next
    End Sub
End Class
