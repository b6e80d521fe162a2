' Shows, per value of a chosen member field, how many bookings fall in a date range and what they
' add up to, taken either from the collection records of one account or from cash-book entries of
' one position. BuildQuery builds the SQL; dgridFill and laCount_Fill both call it, so the grid
' and the count labels stay in step. The grid data then feeds printing, CSV or Excel export and a
' chart. Selections, fonts, page setup and window position are read from options on Load and
' written back under the same keys on FormClosing.
Imports ADODB
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms.DataVisualization.Charting

Public Class frmKB_Statistik
    ''' <summary>
    ''' Print helper shared by the font dialog, the page setup persistence and PrintPage; it keeps
    ''' the font, alignment and file-output state between calls.
    ''' </summary>
    Dim MyPrint As clsPrintText = New clsPrintText
    ''' <summary>
    ''' Set by BeginPrint so that PrintPage hands the document to MyPrint once per print job.
    ''' </summary>
    Dim PrintInit As Boolean
    ''' <summary>
    ''' Heading asked from the user before preview or print and printed at the top of the page.
    ''' </summary>
    Dim Überschrift As String

    Dim SelectQueryPart As String = ""
    Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Character code 27 is Escape, so Escape closes the form.
        If Asc(e.KeyChar) = 27 Then
            Me.Close()
        End If
    End Sub
    Private Sub myCL_MyClick() Handles MyCL.MyClick
        Me.Close()
    End Sub
    Private Sub frmKB_Statistik_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MyRec As Recordset = New Recordset
        SetHelpTopic(Me, "MenuStatistik_4")

        Call SetControlFont(Me)
        Dim Helper As ToolTip = New ToolTip
        Helper.SetToolTip(chRowHeight, "Zeilenhöhe ändern")
        Helper.SetToolTip(checkContinue, "... an die vorausgegangene Druckausgabe")
        OptionGetLocation(Me, "")
        MyPrint.MyFontGet("ST4")
        OptionGetDoc(PrintDocument1, "ST4")

        ' The member field, cash-book position and collection account last used are restored from
        ' the options that FormClosing saved.
        ComboFillFieldNames(coxMitglieder, "SELECT * FROM Mitglieder", False, OptionGet("ST4_MitFld"))
        ComboFillPosiKonten(coxKBuch, "HP", OptionGet("ST4_LastHP"), True)

        DBOpenADODBRecordSet(True, GloADOConn, MyRec, "SELECT DISTINCT Konto FROM Einzugsparameter", False)
        coxEinzug.Items.Clear()
        Do While MyRec.EOF = False
            coxEinzug.Items.Add(MyRec.Fields(0).Value)
            MyRec.MoveNext()
        Loop
        MyRec.Close()
        ' FindString gives -1 when the saved account is no longer listed; the next check then
        ' falls back to the first account, if there is one.
        coxEinzug.SelectedIndex = coxEinzug.FindString(OptionGet("ST4_LastZU"))
        If coxEinzug.Items.Count > 0 And coxEinzug.SelectedIndex < 0 Then
            coxEinzug.SelectedIndex = 0
        End If


        ' The start date defaults to 1 January of the current year.
        dtpVon.Value = CDate("01.01." & Str(Year(Now)))
        Call dgridFill()
    End Sub
    Private Sub frmKB_Statistik_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyPrint.MyFontPut("ST4")
        OptionPutDoc(PrintDocument1, "ST4")
        OptionPutLocation(Me, "")
        OptionPut("ST4_MitFld", coxMitglieder.Text)
        OptionPut("ST4_LastHP", coxKBuch.Text)
        OptionPut("ST4_LastZU", coxEinzug.Text)

    End Sub
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        dgridFill()
    End Sub

    Private Sub dgridFill()
        'ADO-Verbindungsdrähte anlegen
        Dim MyRec As Recordset = New Recordset
        Dim MySql As String

        MySql = Me.BuildQuery(False)
        ' An empty query means no member field is chosen, so the grid keeps its old rows.
        If MySql = "" Then
            Exit Sub
        End If
        ' Rows are cleared only after a valid query exists; if the query then returns nothing, the
        ' grid stays empty and the counter is not refreshed.
        dgridStati.Rows.Clear()
        Call DBOpenADODBRecordSet(True, GloADOConn, MyRec, MySql, False)
        If MyRec.RecordCount = 0 Then
            MyRec.Close()
            Exit Sub
        End If
        ' Do...Loop Until reads the first record before testing EOF, which is sound only because
        ' RecordCount was checked to be non-zero above.
        Do
            dgridStati.Rows.Add({MyRec.Fields(0).Value, MyRec.Fields(1).Value, MyRec.Fields(2).Value})
            MyRec.MoveNext()
        Loop Until MyRec.EOF
        MyRec.Close()
        ' The same filters without grouping give one row with the overall count and sum. It is
        ' added as the last grid row, which PrintPage prints in bold and btnGrafic leaves out.
        Call DBOpenADODBRecordSet(True, GloADOConn, MyRec, Me.BuildQuery(True), False)
        dgridStati.Rows.Add({"Summe:", MyRec.Fields(0).Value, MyRec.Fields(1).Value})
        MyRec.Close()
        Call Me.laCount_Fill()
    End Sub

    ''' <summary>
    ''' With Field "Ort" and collections selected, the result is "SELECT Mitglieder.[Ort],
    ''' Count(Einzugsdaten.[Betrag]),Sum(Einzugsdaten.[Betrag]) FROM … WHERE
    ''' (Einzugsparameter.[Datum] BETWEEN von AND bis) AND Einzugsparameter.[Konto]='…' GROUP BY
    ''' Mitglieder.[Ort];". With Sum True, the field column and GROUP BY are dropped.
    ''' </summary>
    Private Function BuildQuery(Sum As Boolean) As String

        Dim Query As String = "SELECT "
        'ADO-Verbindungsdrähte anlegen
        Dim MyRec As Recordset = New Recordset
        Dim Field As String = coxMitglieder.Text
        If Field = "" Then
            Query = ""
        Else
            If Sum = False Then
                Query = Query & "Mitglieder.[" & Field & "], "
            End If
            If radEinzug.Checked Then
                Query = Query & "Count(Einzugsdaten.[Betrag]),Sum(Einzugsdaten.[Betrag]) FROM Mitglieder INNER JOIN (Einzugsparameter INNER JOIN Einzugsdaten ON Einzugsparameter.[ID]=Einzugsdaten.[Einzug]) ON Mitglieder.[MNr] = Einzugsdaten.[MNr] WHERE "
                ' On a server connection the normalized dates are wrapped in single quotes;
                ' otherwise the unquoted form from DBDateToDBaseNorm is used.
                Query = Query & "(Einzugsparameter.[Datum] BETWEEN " & If(GloServerSelected, "'" & DBDateToDBaseNorm(dtpVon.Text, True) & "'", DBDateToDBaseNorm(dtpVon.Text, False)) & " AND " & If(GloServerSelected, "'" & DBDateToDBaseNorm(dtpBis.Text, True) & "'", DBDateToDBaseNorm(dtpBis.Text, False)) & ") AND "
                ' Doubling single quotes keeps an account name like A'B a valid literal: 'A''B'.
                Query = Query & "Einzugsparameter.[Konto]='" & Replace(coxEinzug.Text, "'", "''") & "'"
            Else
                Query = Query & "Count(Kassenbuch.[Betrag]),Sum(Kassenbuch.[Betrag]) FROM Mitglieder INNER JOIN Kassenbuch ON Mitglieder.[MNr] = Kassenbuch.[MNr] WHERE "
                Query = Query & "(Kassenbuch.[Datum] BETWEEN " & If(GloServerSelected, "'" & DBDateToDBaseNorm(dtpVon.Text, True) & "'", DBDateToDBaseNorm(dtpVon.Text, False)) & " AND " & If(GloServerSelected, "'" & DBDateToDBaseNorm(dtpBis.Text, True) & "'", DBDateToDBaseNorm(dtpBis.Text, False)) & ") AND "
                Dim PosRec As Recordset = New Recordset
                DBOpenADODBRecordSet(True, GloADOConn, PosRec, "SELECT * FROM [Position]", False)
                ' The position is filtered by ID, so the selected position name is looked up in
                ' the Position table first.
                Query = Query & "Kassenbuch.[Position]=" & Name_to_ID(PosRec, coxKBuch.Text, False)
                PosRec.Close()
            End If

            If Sum = False Then
                Query = Query & " GROUP BY Mitglieder.[" & coxMitglieder.Text & "]"
            End If

            Query = Query & ";"

            ' The query is written in one dialect and converted only when a server connection is
            ' selected.
            If GloServerSelected = True Then
                Query = QueryConvert(Query, True)
            End If
        End If
        Return Query
    End Function


    Private Sub chRowHeight_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chRowHeight.CheckedChanged
        If chRowHeight.Checked Then
            dgridStati.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllHeaders
            chRowHeight.ImageIndex = 1
        Else
            dgridStati.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            chRowHeight.ImageIndex = 0
        End If
        ' The grid is refilled so the new row sizing mode applies to fresh rows.
        Call dgridFill()
    End Sub

    Private Sub btnPageSetUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPageSetUp.Click
        PrintPageSetupDialog(PrintDocument1)
    End Sub

    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont.Click
        MyPrint.MyFontDialog()
    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        ' Every preview prints all pages, whatever range an earlier print dialog set.
        PrintDocument1.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.AllPages

        Überschrift = GetInput("Statistik_2", "", "", "")

        ' Output to file only happens through the preview: the file must open first, PrintPage
        ' writes into it, and it is closed after the preview closes.
        If Me.checkDatei.Checked Then
            If MyPrint.FileOpen() Then
                Me.PrintPreviewDialog1.ShowDialog()
                MyPrint.FileClose()
            End If
        Else
            Me.PrintPreviewDialog1.ShowDialog()
        End If
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Überschrift = GetInput("Statistik_2", "", "", "")

        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDialog1.Document.PrintController = New Printing.StandardPrintController      ' to the printer, whatever controller a preview or the print dialog left on the document

            'Druckdokument öffnen und drucken
            ' A single Print() call prints all requested copies.
            PrintDialog1.Document.Print()
        End If
    End Sub

    Private Sub checkDatei_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles checkDatei.CheckStateChanged
        ' Print is disabled while file output is on, so file output always goes through the
        ' preview path.
        btnPrint.Enabled = Not checkDatei.Checked
    End Sub
    Private Sub checkContinue_CheckStateChanged(sender As Object, e As System.EventArgs) Handles checkContinue.CheckStateChanged
        MyPrint.ContinuePrint = checkContinue.Checked
    End Sub
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        PrintInit = True
    End Sub
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim cCount, rCount As Short
        Dim Feld As String = ""

        MyPrint.e = e
        MyPrint.PrintToFile = checkDatei.Checked
        ' PrintDoc is assigned only on the first page after BeginPrint; later pages reuse it.
        If PrintInit Then
            MyPrint.PrintDoc = PrintDocument1
            PrintInit = False
        End If

        'Überschrift aus Dialogfeld   ==========================================================================
        MyPrint.PrintÜberschrift(Überschrift, 0)

        'Daten ausgeben  ==========================================================================
        MyPrint.NewLine(2)
        MyPrint.TAlign = "Center"
        MyPrint.FStyle = FontStyle.Bold
        ' The headline spans the full width; the columns below then split it into equal parts, one
        ' per grid column.
        MyPrint.RectW = MyPrint.DocW
        MyPrint.Print(Me.Headline)
        MyPrint.RectW = MyPrint.DocW / dgridStati.Columns.Count
        MyPrint.NewLine(2)
        MyPrint.FStyle = FontStyle.Bold
        Dim x As Decimal
        Dim A As Integer
        For cCount = 0 To dgridStati.Columns.Count - 1
            Feld = dgridStati.Columns(cCount).HeaderText & ""
            MyPrint.Print(Feld)
        Next
        MyPrint.TAlign = ""
        MyPrint.FStyle = FontStyle.Regular
        ' Each row is printed as text, an integer count and a currency sum, in that column order,
        ' so the grid must keep these three columns.
        For rCount = 0 To dgridStati.Rows.Count - 1
            MyPrint.NewLine(1)
            ' The last row is the total from dgridFill and is printed in bold.
            If rCount = dgridStati.Rows.Count - 1 Then
                MyPrint.FStyle = FontStyle.Bold
            End If
            MyPrint.OType = "String"
            Feld = "" & dgridStati.Item(0, rCount).Value
            MyPrint.Print(Feld)
            MyPrint.OType = "Integer"
            A = dgridStati.Item(1, rCount).Value
            MyPrint.Print(A)
            MyPrint.OType = "Currency"
            x = dgridStati.Item(2, rCount).Value
            MyPrint.Print(x)
        Next
        ' The whole grid goes onto a single page; rows beyond the page are not carried over to a
        ' further page.
        e.HasMorePages = False
        If checkDatei.Checked Then
            MyPrint.FileWrite()
        End If
    End Sub

    Private Sub btnExcel_Click(sender As System.Object, e As System.EventArgs) Handles btnExcel.Click
        Dim MyXLSheet As Excel.Worksheet = Nothing

        'neue Datei anlegen
        Dim MyPath As String
        ' CSV export asks for a file path; otherwise Excel is started and nothing is exported if
        ' that fails.
        If checkCSV.Checked Then
            MyPath = SaveNewCSVFileDialog()
            ExportDataGridToCSVFile(dgridStati, MyPath, Me.Headline)
        Else
            If StartExcelFailed(MyXLSheet) Then
                Exit Sub
            End If
            ExportDataGridToExcelSheet(dgridStati, MyXLSheet, Me.Headline)
            MyXLSheet.Name = "Kassenbuch<>Mitglieder"
            MyXLSheet.Columns.AutoFit()

            MyXLSheet = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Used as the title for printing, for both exports and for the chart, so all of them name the
    ''' source and the date range.
    ''' </summary>
    Private Function Headline() As String
        If radEinzug.Checked Then
            Headline = "Beitragseinzüge"
        Else
            Headline = "Buchungen im Kassenbuch"
        End If
        Headline = Headline & " von " & dtpVon.Text & " bis " & dtpBis.Text
    End Function
    Private Sub btnGrafic_Click(sender As System.Object, e As System.EventArgs) Handles btnGrafic.Click
        Dim i As Short
        Dim Max As Short
        myfrmGrafik = New frm_Grafik
        myfrmGrafik.Show()

        myfrmGrafik.MyTitleSet = Headline()

        ' The chart gets one point per grid row except the last one, which is the total. With 5
        ' grid rows, i runs from 1 to 4 over rows 0 to 3.
        myfrmGrafik.MyPointsCountSet(1, dgridStati.Rows.Count - 1)
        Max = dgridStati.Rows.Count - 1
        For i = 1 To Max
            ' A row whose count cell is DBNull gets a zero point and an empty label; otherwise the
            ' point is the sum column and the label is the group value.
            If dgridStati.Item(1, i - 1).Value Is DBNull.Value Then
                myfrmGrafik.MyPointSet(1, i) = 0
                myfrmGrafik.MyLabelSet(i) = ""
            Else
                myfrmGrafik.MyPointSet(1, i) = dgridStati.Item(2, i - 1).Value
                myfrmGrafik.MyLabelSet(i) = "" & dgridStati.Item(0, i - 1).Value
            End If

        Next

        Call myfrmGrafik.MyChartShow()
    End Sub

    Private Sub coxKBuch_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles coxEinzug.SelectedIndexChanged, coxKBuch.SelectedIndexChanged
        laCount_Fill()
    End Sub

    Private Sub dtpVon_ValueChanged(sender As System.Object, e As System.EventArgs) Handles dtpVon.ValueChanged
        laCount_Fill()
    End Sub

    Private Sub radKBuch_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radEinzug.CheckedChanged, radKBuch.CheckedChanged
        laCount_Fill()
    End Sub
    ''' <summary>
    ''' Shows the number of groups the current selection returns, written to the label of whichever
    ''' source is selected.
    ''' </summary>
    Private Sub laCount_Fill()
        Dim MyRec As Recordset = New Recordset
        Dim MySql As String

        ' Returns early when no member field is chosen, since BuildQuery then returns an empty
        ' query.
        MySql = BuildQuery(False)
        If MySql = "" Then
            Exit Sub
        End If

        DBOpenADODBRecordSet(True, GloADOConn, MyRec, MySql, False)
        If Me.radEinzug.Checked Then
            Me.laEinzugCount.Text = MyRec.RecordCount
        Else
            Me.laKBuchCount.Text = MyRec.RecordCount
        End If
        MyRec.Close()
    End Sub

End Class
