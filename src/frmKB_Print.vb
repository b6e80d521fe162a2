''' <summary>
''' Prints a cash book from an ADODB recordset, optionally followed by two-column position and
''' account summaries or by those summaries alone, and prints a separate plan report from the same
''' form. The radio buttons choose the report: the booking modes reopen the shared recordset through
''' OpenRSetKB, which also counts rows, sets the member/group flags and keeps the last sequence
''' number. Each print run starts with a BeginPrint handler that sets PrintInit, so the first
''' PrintPage call works out the rows per page and the page range. Each later call renders one page,
''' counting SeitenNr up and skipping pages before the requested range. The summary blocks read
''' GloPlanSpeicher and GloKontoSpeicher, which Berechnen_Plan and Berechnen_Konten fill, and page
''' setup, font, line height and club name are loaded on Load and stored again on FormClosing.
''' </summary>
Public Class frmKB_Print
    ''' <summary>
    ''' Row count of adoRSetKB, set by OpenRSetKB; it stays 0 when no booking mode is selected or
    ''' the query is empty.
    ''' </summary>
    Dim RCountKB As Short
    ''' <summary>
    ''' UBound of GloKontoSpeicher. Entries 0 to RCountKP-1 are printed as account rows, and entry
    ''' RCountKP is read as the total (see the SUMME line).
    ''' </summary>
    Dim RCountKP As Short
    ''' <summary>
    ''' UBound of GloPlanSpeicher. Entries 0 to RCountHP-1 are position rows and entry RCountHP is
    ''' printed as the total; the plan report prints up to RCountHP+1 entries for that reason.
    ''' </summary>
    Dim RCountHP As Short
    Dim LeftMargin, TopMargin As Short
    ''' <summary>
    ''' SQL of the currently open booking recordset. DruckKopf reads its WHERE part for the heading,
    ''' and the selection total reuses that WHERE part.
    ''' </summary>
    Dim KBQuery As String
    ''' <summary>
    ''' adoKonto is opened once on Load and kept for Name_to_ID, which turns an account name into
    ''' the short ID printed in the narrow Konto column.
    ''' </summary>
    Dim adoRSetKB As New ADODB.Recordset, adoKonto As New ADODB.Recordset
    Dim MyPrint As New clsPrintText
    ''' <summary>
    ''' Paging state shared by the PrintPage calls of one run. SeitenNr counts every page, including
    ''' skipped ones, and LastFolgeNummer is the default for the "up to which booking" box.
    ''' </summary>
    Dim SeitenZahl, FirstPrintPage, LastPrintPage, LastFolgeNummer, SeitenNr, RecPerPage, LastPage As Short
    ''' <summary>
    ''' Untyped flag. Both BeginPrint handlers and a line-height change set it True, and the first
    ''' PrintPage call that sees it recomputes the layout and then clears it.
    ''' </summary>
    Dim PrintInit
    ''' <summary>
    ''' Set by OpenRSetKB when any row has a member (MNr) or group (GNr) number; it decides whether
    ''' the member/group column is printed at all.
    ''' </summary>
    Dim MitglFound As Boolean
    Dim GruppFound As Boolean

    Private Sub frmKB_Print_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetHelpTopic(Me, "MenuDatei_DruckKassenbuch")
        MyPrint.MyFontGet("KB")
        OptionGetDoc(PrintDocument1, "KB")

        ' The value is stored with Str, which always writes a period, so the period is turned into
        ' a comma before the text goes back into the line-height field.
        myLineH.MyText = Replace(OptionGet("KB_LineHight"), ".", ",")

        ' Opened read-only for the whole life of the form and closed in FormClosing.
        DBOpenADODBRecordSet(True, GloADOConn, adoKonto, "SELECT * FROM Konto", False)
        'Wenn gesetzt, dann Werte löschen
        Berechnen_Plan(False, 0)
        ' Berechnen_Plan is called here only so the array exists and has its final size; the row
        ' counts come from UBound right after each call.
        RCountHP = UBound(GloPlanSpeicher)
        Berechnen_Konten(False, 0)
        RCountKP = UBound(GloKontoSpeicher)

        ' With no stored line height the factor defaults to 1.0.
        If myLineH.MyText = "" Then myLineH.MyText = Format(1.0, "#.0")

        texVereinsname.Text = OptionGet("KB_Name")
        ' Keeps only the date part of the current time, for the headings.
        texDatum.Text = CStr(DateValue(CStr(Now)))

        OpenRSetKB()

        ' The selection option is offered only when a global booking query exists. Checking it
        ' raises radBuchungen_CheckedChanged, which reopens the recordset with the selection
        ' query.
        radBuchungen.Enabled = GloKBQuery <> ""
        radBuchungen.Checked = GloKBQuery <> ""
    End Sub

    ''' <summary>
    ''' Rebuilds adoRSetKB for the chosen booking mode. It scans every row once to set MitglFound
    ''' and GruppFound, takes LastFolgeNummer from the last row and returns to the first row.
    ''' </summary>
    Private Sub OpenRSetKB()
        KBQuery = ""
        RCountKB = 0
        ' Close raises an error when the recordset is not open, as on the first call; that error
        ' is ignored here.
        On Error Resume Next
        adoRSetKB.Close()
        On Error GoTo 0
        ' Query type 1 is the whole cash book and type 4 the current selection. In the
        ' summary-only modes neither applies, so KBQuery stays empty and RCountKB stays 0.
        If radKBuch.Checked Then KBQuery = GetKBSelectedQuery(1, True)
        If radBuchungen.Checked Then KBQuery = GetKBSelectedQuery(4, True)

        If KBQuery <> "" Then
            DBOpenADODBRecordSet(False, GloADOConn, adoRSetKB, KBQuery, False)
            RCountKB = adoRSetKB.RecordCount
            'Wird gebraucht um die Spaltenbreite für MitgliedNr entscheiden zu können
            MitglFound = False
            GruppFound = False
            ' An empty result leaves both flags False and LastFolgeNummer at its previous value.
            If adoRSetKB.EOF = False Then
                Do
                    If adoRSetKB.Fields("MNr").Value IsNot DBNull.Value Then MitglFound = True
                    If adoRSetKB.Fields("GNr").Value IsNot DBNull.Value Then GruppFound = True
                    adoRSetKB.MoveNext()
                Loop While adoRSetKB.EOF = False
                adoRSetKB.MoveLast()
                ' The third field is taken by position, so this depends on the column order of the
                ' query's SELECT list.
                LastFolgeNummer = adoRSetKB.Fields(2).Value
                adoRSetKB.MoveFirst()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores font, page setup, line height and club name so the next Load restores them, then
    ''' closes both recordsets while ignoring errors from ones that are not open.
    ''' </summary>
    Private Sub frmKB_Print_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        MyPrint.MyFontPut("KB")
        OptionPutDoc(PrintDocument1, "KB")
        OptionPut("KB_LineHight", Str(myLineH.MyText))
        ' An empty club name is not stored, so the previously saved name survives.
        If texVereinsname.Text <> "" Then OptionPut("KB_Name", texVereinsname.Text)
        On Error Resume Next
        adoRSetKB.Close()
        adoKonto.Close()
    End Sub

    Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Character code 27 is Escape, so Escape closes the form.
        If Asc(e.KeyChar) = 27 Then Me.Close()
    End Sub

    Private Sub btnPageSetUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPageSetUp.Click
        PrintPageSetupDialog(PrintDocument1)
    End Sub

    Private Sub btnFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFont.Click
        MyPrint.MyFontDialog()
    End Sub

    ''' <summary>
    ''' The preview always shows all pages, because the print range is reset to AllPages on
    ''' whichever document is chosen.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        If radHPlan.Checked Then
            PrintDocHPlan.PrinterSettings.PrintRange = Printing.PrintRange.AllPages
            PrintPreviewDialog1.Document = PrintDocHPlan
        Else
            PrintDocument1.PrinterSettings.PrintRange = Printing.PrintRange.AllPages
            PrintPreviewDialog1.Document = PrintDocument1
        End If
        ' For file output the file must open first. PrintPage calls FileWrite for each rendered
        ' page, and the file is closed after the preview dialog returns.
        If checkDatei.Checked Then
            If MyPrint.FileOpen() Then
                PrintPreviewDialog1.ShowDialog()
                MyPrint.FileClose()
            End If
        Else
            PrintPreviewDialog1.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' The print dialog and the preview both get the document for the chosen mode, so the dialog's
    ''' range and copy count apply to it.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If radHPlan.Checked Then
            PrintDialog1.Document = PrintDocHPlan
            PrintPreviewDialog1.Document = PrintDocHPlan
        Else
            PrintDialog1.Document = PrintDocument1
            PrintPreviewDialog1.Document = PrintDocument1
        End If
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDialog1.Document.PrintController = New Printing.StandardPrintController      ' to the printer, whatever controller a preview or the print dialog left on the document
            ' The loop bound is read once, and Copies is then forced to 1, so each Print call
            ' makes one copy. For example, 3 copies give three separate print runs, and each run
            ' raises BeginPrint again.
            For NrCopys As Short = 1 To PrintDialog1.PrinterSettings.Copies
                PrintDialog1.PrinterSettings.Copies = 1
                PrintDialog1.Document.Print()
            Next
        End If
        ' The message also appears when the print dialog was cancelled.
        MessageBox.Show("FERTIG!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub checkDatei_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles checkDatei.CheckStateChanged
        ' While file output is checked only the preview can be used, because the preview is the
        ' path that opens and closes the file.
        btnPrint.Enabled = checkDatei.Checked = False
    End Sub

    Private Sub MyCL_MyClick() Handles MyCL.MyClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clamps the line-height factor to 0.5 to 2 for printing. The text-change handler allows up to
    ''' 3, so a value between 2 and 3 is cut to 2 here.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        Dim LineHFact As Single = CSng(myLineH.MyText)
        If LineHFact < 0.5 Then
            LineHFact = 0.5 : myLineH.MyText = 0.5
        End If
        ' In a single-line If every statement after the colon is part of the condition, so the
        ' field is reset only when the factor is too large.
        If LineHFact > 2 Then _
             LineHFact = 2 : myLineH.MyText = 2
        MyPrint.LineHFact = LineHFact
        PrintInit = True
    End Sub

    ''' <summary>
    ''' Renders one page per call. The first call of a run computes the rows per page, LastPage and
    ''' the page range; later calls continue from SeitenNr and set HasMorePages until LastPrintPage
    ''' is reached.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim Netto, Betrag, Steuersatz, Steuer As Decimal
        Dim MNr As Integer
        Dim i, FolgeNr, LastRecKB, FirstRecKB As Short
        Dim BreitePosition, BreitePositionB, MittePos As Short
        Dim KPRecInSpalte As Short
        Dim BuchungsKontenDruck, BuchungsFolgeNrDruck As Boolean
        Dim GruppenNr As Integer

        ' MyPrint draws through the event arguments of the current page, so they must be handed
        ' over on every call.
        MyPrint.e = e
        MyPrint.PrintToFile = checkDatei.Checked

        If PrintInit Then
            MyPrint.PrintDoc = PrintDocument1

            SeitenNr = 0
            If radBuchungen.Checked Then
                ' Rows per page are the lines on the page minus 3 for the heading. With DocH 1000
                ' and LineH 20 that is 1000 \ 20 - 3 = 47.
                RecPerPage = MyPrint.DocH \ MyPrint.LineH - 3
                LastPage = (RCountKB - 1) \ RecPerPage + 1
            End If
            If radKBuch.Checked Then
                RecPerPage = MyPrint.DocH \ MyPrint.LineH - 3
                ' Room is kept for the two-column summary: half the entries rounded up, plus 2
                ' lines. With 9 plan entries that is (9 + 1) \ 2 + 2 = 7 lines fewer.
                If chPlusPos.Checked Then RecPerPage -= (RCountHP + 1) \ 2 + 2
                If chPlusKto.Checked Then RecPerPage -= (RCountKP + 1) \ 2 + 2
                ' For example, 100 bookings at 47 per page give (100 - 1) \ 47 + 1 = 3 pages.
                LastPage = (RCountKB - 1) \ RecPerPage + 1
                ' When fewer than 5 booking rows are left, the run is cancelled instead of
                ' printing.
                If RecPerPage < 5 Then
                    MessageBox.Show("Auf der Seite bleibt kein Platz für Buchungen.", "Kassenbuch drucken", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            If radPosKto.Checked Then
                ' The summary lists use two columns, so a page holds twice the rows left after 8
                ' heading and total lines.
                RecPerPage = (MyPrint.DocH \ MyPrint.LineH - 8) * 2
                ' Positions and accounts together must fit on one page; otherwise the run is
                ' cancelled and the user is asked to print them separately.
                LastPage = (RCountHP + RCountKP) \ RecPerPage + 1
                If LastPage > 1 Then
                    MessageBox.Show("Passt nicht auf eine Seite. Bitte Positionen und Konten getrennt drucken.", "Positionen + Konten drucken", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            If radPositionen.Checked Then
                RecPerPage = (MyPrint.DocH \ MyPrint.LineH - 8) * 2
                LastPage = RCountHP \ RecPerPage + 1
            End If
            If radKonten.Checked Then
                RecPerPage = (MyPrint.DocH \ MyPrint.LineH - 8) * 2
                LastPage = RCountKP \ RecPerPage + 1
            End If

            ' The range is read from PrintDialog1's settings. ToPage is clipped to LastPage, and
            ' FromPage is used as given.
            If PrintDialog1.PrinterSettings.PrintRange = Printing.PrintRange.AllPages Then
                FirstPrintPage = 1
                LastPrintPage = LastPage
            Else
                FirstPrintPage = PrintDialog1.PrinterSettings.FromPage
                LastPrintPage = PrintDialog1.PrinterSettings.ToPage
                If LastPrintPage > LastPage Then LastPrintPage = LastPage
            End If
            PrintInit = False
        End If
        ' Pages before FirstPrintPage are counted but not drawn, and the loop runs until the first
        ' requested page is reached. For range 3 to 4 the first call passes SeitenNr 1 and 2 and
        ' draws page 3.
        Do
            SeitenNr += 1
            ' Rows of the current page, counted from 1. With 47 rows per page, page 2 covers rows
            ' 48 to 94, and the last page is clipped to the row count.
            FirstRecKB = (SeitenNr - 1) * RecPerPage + 1
            LastRecKB = FirstRecKB + RecPerPage - 1
            If (radBuchungen.Checked Or radKBuch.Checked) And LastRecKB > RCountKB Then LastRecKB = RCountKB
            If radPositionen.Checked And LastRecKB > RCountHP Then LastRecKB = RCountHP
            If radKonten.Checked And LastRecKB > RCountKP Then LastRecKB = RCountKP
            If SeitenNr >= FirstPrintPage And SeitenNr <= LastPrintPage Then
                MyPrint.NewPage()
                BuchungsKontenDruck = False
                BuchungsFolgeNrDruck = False
                If radBuchungen.Checked Or radKBuch.Checked Then 'only for Kassenbuch-print
                    Dim rS As New ADODB.Recordset
                    ' When the current section's Kontenplan has exactly one account and full
                    ' account names are not asked for, the Konto column is left out;
                    ' BuchungsKontenDruck True means "omit".
                    DBOpenADODBRecordSet(True, GloADOConn, rS, "SELECT COUNT(Konto) FROM Kontenplan WHERE Abschnitt=" & GloKBAbschnitt & ";", False)
                    If rS.Fields(0).Value = 1 And chKonten.Checked = False Then BuchungsKontenDruck = True
                    rS.Close()
                    ' If the statement numbers add up to less than 2, no statement number is in
                    ' use, so the Nr. column is left out. Without any number the sum is NULL,
                    ' which Val("" & ...) turns into 0.
                    DBOpenADODBRecordSet(True, GloADOConn, rS, "SELECT SUM(Auszugsnummer) FROM Kassenbuch WHERE Abschnitt=" & GloKBAbschnitt & ";", False)
                    If Val("" & rS.Fields(0).Value) < 2 Then BuchungsFolgeNrDruck = True
                    rS.Close()
                    DruckKopf("Kassenbuch")
                End If
                If radPosKto.Checked Then DruckKopf("Positionen, Konten")
                If radPositionen.Checked Then DruckKopf("Positionen")
                If radKonten.Checked Then DruckKopf("Konten")
                MyPrint.NewLine(1)

                ' What is left of the page width, after the fixed columns, is shared by Position,
                ' Verwendungszweck and member. 34 character widths are reserved, or 46 with the
                ' balance column.
                If chPlusSaldo.Checked Then
                    BreitePosition = MyPrint.DocW - MyPrint.ChrW * 46
                Else
                    BreitePosition = MyPrint.DocW - MyPrint.ChrW * 34
                End If
                ' Separate income and expense columns need 12 more characters.
                If chEinAus.Checked Then BreitePosition -= MyPrint.ChrW * 12

                ' A full account name takes 12 characters instead of 4, so 8 more are reserved. An
                ' omitted Konto column gives its 4 back.
                If chKonten.Checked Then
                    BreitePosition -= MyPrint.ChrW * 8
                Else
                    If BuchungsKontenDruck Then BreitePosition += MyPrint.ChrW * 4
                End If
                ' The tax columns are reserved as a fixed 220 units rather than in character
                ' widths.
                If chSteuern.Checked Then BreitePosition -= 220
                ' Without a member column the width is divided by 0.7, so Position (0.3) and
                ' Verwendungszweck (0.4) share the full width: 0.3/0.7 + 0.4/0.7 = 1.
                If (MitglFound Or GruppFound) = False Then BreitePosition /= 0.7
                If BuchungsFolgeNrDruck Then BreitePosition += MyPrint.ChrW * 5
                ' Width used for the name column of the position and account summaries,
                ' independent of the booking options.
                BreitePositionB = MyPrint.DocW - MyPrint.ChrW * 34

                If radBuchungen.Checked Or radKBuch.Checked Then
                    MyPrint.TAlign = "Center"
                    MyPrint.RectW = MyPrint.ChrW * 4 : MyPrint.Print("Folge")
                    MyPrint.RectW = MyPrint.ChrW * 11 : MyPrint.Print("Datum")
                    MyPrint.TAlign = "Left"
                    MyPrint.RectW = BreitePosition * 0.3 : MyPrint.Print("Position")
                    MyPrint.RectW = BreitePosition * 0.4 : MyPrint.Print("Verwendungszweck")
                    If MitglFound Or GruppFound Then
                        MyPrint.RectW = BreitePosition * 0.3
                        If GruppFound Then MyPrint.Print("Mitglied/Gruppe") Else MyPrint.Print("Mitglied")
                    End If
                    If chSteuern.Checked Then
                        MyPrint.TAlign = "Center"
                        MyPrint.RectW = MyPrint.ChrW * 8 : MyPrint.Print("v.H.")
                        MyPrint.TAlign = "Right"
                        MyPrint.Print("Steuer")
                        MyPrint.RectW = MyPrint.ChrW * 12 : MyPrint.Print("Netto")
                    End If
                    MyPrint.TAlign = "Right"
                    MyPrint.RectW = MyPrint.ChrW * 12
                    If chEinAus.Checked Then
                        MyPrint.Print("Einnahmen")
                        MyPrint.Print("Ausgaben")
                    Else
                        MyPrint.Print("Betrag")
                    End If

                    MyPrint.TAlign = "Center"
                    If BuchungsKontenDruck = False Then
                        If chKonten.Checked Then
                            MyPrint.RectW = MyPrint.ChrW * 12 : MyPrint.Print("Konto")
                        Else
                            MyPrint.RectW = MyPrint.ChrW * 4 : MyPrint.Print("Konto")
                        End If
                    End If
                    If BuchungsFolgeNrDruck = False Then
                        MyPrint.RectW = MyPrint.ChrW * 5
                        MyPrint.Print("Nr.")
                    End If
                    If chPlusSaldo.Checked Then
                        MyPrint.RectW = MyPrint.ChrW * 12
                        MyPrint.Print("Kontostand")
                    End If
                    MyPrint.NewLine(1)

                    MyPrint.FStyle = FontStyle.Regular

                    ' The recordset is walked again from the first row on every page, so pages
                    ' that are skipped or requested out of order still start at the right row.
                    adoRSetKB.MoveFirst()
                    For i = 1 To FirstRecKB - 1
                        adoRSetKB.MoveNext()
                    Next
                    For i = FirstRecKB To LastRecKB
                        If SeitenNr >= FirstPrintPage And SeitenNr <= LastPrintPage Then
                            MyPrint.OType = "Auto"
                            MyPrint.TAlign = "Center"
                            MyPrint.RectW = MyPrint.ChrW * 4
                            ' FolgeNr keeps the last printed booking's sequence number after the
                            ' loop; the summaries below use it as the booking up to which they are
                            ' computed.
                            FolgeNr = adoRSetKB.Fields("Folge").Value
                            MyPrint.Print(FolgeNr)
                            MyPrint.RectW = MyPrint.ChrW * 11
                            MyPrint.Print(Format(adoRSetKB.Fields("Datum").Value, "dd.MM.yyyy"))
                            MyPrint.TAlign = "Auto"
                            MyPrint.RectW = BreitePosition * 0.3 : MyPrint.Print(adoRSetKB.Fields("Position").Value)
                            MyPrint.RectW = BreitePosition * 0.4 : MyPrint.Print("" & adoRSetKB.Fields("Verwendungszweck").Value)

                            MyPrint.RectW = BreitePosition * 0.3
                            If MitglFound Or GruppFound Then
                                ' Val("" & value) turns a NULL number into 0, so rows without a
                                ' member or group print an empty cell and the column still lines
                                ' up.
                                MNr = Val("" & adoRSetKB.Fields("MNr").Value)
                                GruppenNr = Val("" & adoRSetKB.Fields("GNr").Value)
                                If MNr = 0 And GruppenNr = 0 Then
                                    MyPrint.Print("")
                                ElseIf GruppFound Then
                                    If MNr > 0 Then MyPrint.Print("M:" + MitgliedPlusID(MNr, True))
                                    If GruppenNr > 0 Then MyPrint.Print("G:" + GruppePlusID(GruppenNr, True))
                                ElseIf MNr > 0 Then
                                    MyPrint.Print(MitgliedPlusID(MNr, True))
                                End If
                            End If

                            If chSteuern.Checked Then
                                MyPrint.TAlign = "Center"
                                MyPrint.RectW = MyPrint.ChrW * 8
                                Steuersatz = 0
                                ' A NULL or zero tax rate, tax or net amount prints an empty cell;
                                ' OType is cleared for the blank so no currency format is applied.
                                If adoRSetKB.Fields("Steuersatz").Value IsNot DBNull.Value Then Steuersatz = adoRSetKB.Fields("Steuersatz").Value
                                If Steuersatz > 0 Then
                                    MyPrint.Print(Steuersatz)
                                Else
                                    MyPrint.OType = ""
                                    MyPrint.Print("")
                                End If
                                MyPrint.OType = "Currency"
                                MyPrint.TAlign = "Right"
                                Steuer = 0
                                If adoRSetKB.Fields("Steuer").Value IsNot DBNull.Value Then Steuer = adoRSetKB.Fields("Steuer").Value
                                If Steuer > 0 Then
                                    MyPrint.Print(Steuer)
                                Else
                                    MyPrint.OType = ""
                                    MyPrint.Print("")
                                End If
                                Netto = 0
                                If adoRSetKB.Fields("Netto").Value IsNot DBNull.Value Then Netto = adoRSetKB.Fields("Netto").Value
                                MyPrint.RectW = MyPrint.ChrW * 12
                                If Netto > 0 Then
                                    MyPrint.Print(Netto)
                                Else
                                    MyPrint.OType = ""
                                    MyPrint.Print("")
                                End If
                            End If

                            MyPrint.RectW = MyPrint.ChrW * 12

                            MyPrint.OType = "Currency"
                            Betrag = adoRSetKB.Fields("Betrag").Value
                            ' Positive amounts go to the income column followed by an empty
                            ' expense cell. Zero or negative amounts are right-aligned in one
                            ' 24-character cell that spans both columns, so -50 lands under
                            ' Ausgaben.
                            If chEinAus.Checked Then
                                If Betrag > 0 Then
                                    MyPrint.Print(Betrag)
                                    MyPrint.OType = ""
                                    MyPrint.Print("")
                                Else
                                    MyPrint.RectW = MyPrint.ChrW * 24 : MyPrint.Print(Betrag)
                                End If
                            Else
                                MyPrint.Print(Betrag)
                            End If

                            MyPrint.OType = "Auto"
                            If BuchungsKontenDruck = False Then
                                MyPrint.TAlign = "Center"
                                If chKonten.Checked Then
                                    MyPrint.RectW = MyPrint.ChrW * 12
                                    ' With full account names the name is cut to its first 10
                                    ' characters.
                                    MyPrint.Print(Strings.Left(adoRSetKB.Fields("Konto").Value, 10))
                                Else
                                    MyPrint.RectW = MyPrint.ChrW * 4
                                    ' In the narrow column the account name is replaced by its ID,
                                    ' looked up in adoKonto.
                                    MyPrint.Print(Name_to_ID(adoKonto, adoRSetKB.Fields("Konto").Value, False))
                                End If
                            End If
                            MyPrint.TAlign = "Right"
                            If BuchungsFolgeNrDruck = False Then
                                MyPrint.RectW = MyPrint.ChrW * 5
                                MyPrint.Print(adoRSetKB.Fields("Auszugsnummer").Value)
                            End If
                            If chPlusSaldo.Checked Then
                                MyPrint.RectW = MyPrint.ChrW * 12
                                MyPrint.OType = "Currency"
                                ' The balance column shows what Calc_Konto returns for the row's
                                ' account and sequence number.
                                MyPrint.Print(Calc_Konto(adoRSetKB.Fields("Konto").Value, adoRSetKB.Fields("Folge").Value))
                            End If
                            MyPrint.NewLine(1)
                        End If
                        adoRSetKB.MoveNext()
                    Next
                    ' The count and total line is printed only in selection mode and only on the
                    ' last page.
                    If (SeitenNr >= FirstPrintPage And SeitenNr <= LastPrintPage) And radBuchungen.Checked And (SeitenNr = LastPage) Then
                        Dim rS As New ADODB.Recordset
                        Dim MySel As String = "SELECT SUM(Betrag) FROM Kassenbuch", WherePos, OrderPos As Short
                        WherePos = InStr(KBQuery, "WHERE", CompareMethod.Binary)
                        OrderPos = InStr(KBQuery, "ORDER BY", CompareMethod.Binary)
                        ' The WHERE clause of KBQuery is copied up to just before the space that
                        ' precedes ORDER BY, so the SUM covers the same rows. This requires ORDER
                        ' BY to follow WHERE in KBQuery.
                        If WherePos > 0 Then MySel += " " + Mid(KBQuery, WherePos, OrderPos - WherePos - 1)
                        DBOpenADODBRecordSet(True, GloADOConn, rS, MySel, False)
                        MyPrint.PosX += MyPrint.ChrW * 14
                        MyPrint.RectW = BreitePosition * 0.3
                        MyPrint.FStyle = FontStyle.Bold
                        ' The count is the number of rows in the recordset, not the number on this
                        ' page.
                        MyPrint.Print(adoRSetKB.RecordCount & " Buchungen")
                        MyPrint.RectW = BreitePosition * 0.4
                        MyPrint.Print("SUMME:")
                        MyPrint.RectW = MyPrint.ChrW * 12
                        MyPrint.OType = "Currency"
                        MyPrint.Print(rS.Fields(0).Value)
                        rS.Close()
                    End If
                End If
            End If

            '--------------------------------------------------------------------
            'Hier wird Position berechnet und gedruckt
            '--------------------------------------------------------------------
            If (radKBuch.Checked And chPlusPos.Checked) Or radPosKto.Checked Or radPositionen.Checked Then
                ' In cash book mode the plan is computed up to the last booking printed on this
                ' page. In the summary modes it uses the number typed in teDruck, where Val makes
                ' non-numeric text 0.
                If radKBuch.Checked Then Berechnen_Plan(False, FolgeNr)
                If radPosKto.Checked Or radPositionen.Checked Then Berechnen_Plan(False, Val(teDruck.Text))
                If SeitenNr >= FirstPrintPage And SeitenNr <= LastPrintPage Then MyPrint.NewLine(1)
                MyPrint.FStyle = FontStyle.Regular
                ' MittePos remembers the top of the summary block, and both columns are placed
                ' relative to it.
                MittePos = MyPrint.PosY
                MyPrint.TAlign = "Auto"
                ' Cash book and combined modes always list the whole plan. In positions-only mode
                ' FirstRecKB and LastRecKB keep the page's slice from the calculation above, so
                ' that mode can span pages.
                If radKBuch.Checked Then FirstRecKB = 1 : LastRecKB = RCountHP
                If radPosKto.Checked Then FirstRecKB = 1 : LastRecKB = RCountHP
                ' The left column takes the larger half: for 9 entries (9 - 1 + 2) \ 2 = 5 go left
                ' and 4 go right.
                KPRecInSpalte = (LastRecKB - FirstRecKB + 2) \ 2
                For i = FirstRecKB To LastRecKB
                    If SeitenNr >= FirstPrintPage And SeitenNr <= LastPrintPage Then
                        If i - FirstRecKB < KPRecInSpalte Then
                            MyPrint.PosX = PrintDocument1.DefaultPageSettings.Margins.Left + MyPrint.ChrW * 4
                            MyPrint.PosY = MittePos + MyPrint.LineH * (i - FirstRecKB + 1)
                        Else
                            MyPrint.PosX = PrintDocument1.DefaultPageSettings.Margins.Left + MyPrint.DocW / 2 + MyPrint.ChrW * 4
                            MyPrint.PosY = MittePos + MyPrint.LineH * ((i - FirstRecKB) - KPRecInSpalte + 1)
                        End If
                        MyPrint.RectW = BreitePositionB / 2
                        MyPrint.OType = "Auto"
                        MyPrint.TAlign = "Left"
                        ' The loop counts from 1 and the arrays from 0, hence i - 1.
                        MyPrint.Print(GloPlanSpeicher(i - 1).Name)
                        ' Entries whose name starts with "." are printed as text only, without an
                        ' amount.
                        If Strings.Left(GloPlanSpeicher(i - 1).Name, 1) <> "." Then
                            MyPrint.OType = "Currency"
                            MyPrint.TAlign = "Auto"
                            MyPrint.RectW = MyPrint.ChrW * 12
                            MyPrint.Print(GloPlanSpeicher(i - 1).Sum)
                        End If
                    End If
                Next
                If SeitenNr >= FirstPrintPage And SeitenNr <= LastPrintPage Then
                    ' And binds tighter than Or, so this holds in combined mode or on the last
                    ' page of positions-only mode.
                    If radPosKto.Checked Or radPositionen.Checked And SeitenNr = LastPage Then
                        MyPrint.PosX = PrintDocument1.DefaultPageSettings.Margins.Left + MyPrint.ChrW * 4
                        ' The total goes one line below the last row of the left column.
                        MyPrint.PosY = MittePos + MyPrint.LineH * (KPRecInSpalte + 1)
                        MyPrint.RectW = BreitePositionB / 2
                        MyPrint.FStyle = FontStyle.Bold
                        MyPrint.OType = "Auto"
                        MyPrint.Print("SUMME:")
                        MyPrint.RectW = MyPrint.ChrW * 12
                        MyPrint.OType = "Currency"
                        MyPrint.Print(GloPlanSpeicher(RCountHP).Sum)
                        MyPrint.FStyle = FontStyle.Regular
                        MyPrint.NewLine(1)
                        MyPrint.RectW = 0
                        MyPrint.OType = "Auto"
                        MyPrint.Print("Letzte berücksichtigte Buchung Nr.: " + teDruck.Text)
                    End If
                End If
            End If
            '--------------------------------------------------------------------
            'Hier wird Konten berechnet und gedruckt
            '--------------------------------------------------------------------
            If (radKBuch.Checked And chPlusKto.Checked) Or radKonten.Checked Or radPosKto.Checked Then
                ' In cash book mode the account sums are recomputed up to the page's last booking,
                ' like the plan above.
                If radKBuch.Checked Then Berechnen_Konten(False, FolgeNr)
                If radKBuch.Checked Then LastRecKB = RCountKP

                If radPosKto.Checked And LastPage = 1 Then FirstRecKB = 1 : LastRecKB = RCountKP
                If radPosKto.Checked Or radKonten.Checked Then Berechnen_Konten(False, Val(teDruck.Text))
                If SeitenNr >= FirstPrintPage And SeitenNr <= LastPrintPage Then MyPrint.NewLine(1)
                MyPrint.FStyle = FontStyle.Regular
                MittePos = MyPrint.PosY
                MyPrint.OType = "Auto"
                If radKBuch.Checked Then FirstRecKB = 1 : LastRecKB = RCountKP
                If radPosKto.Checked Then FirstRecKB = 1 : LastRecKB = RCountKP
                ' The two-column split uses the same rule as for positions.
                KPRecInSpalte = (LastRecKB - FirstRecKB + 2) \ 2

                For i = FirstRecKB To LastRecKB
                    If SeitenNr >= FirstPrintPage And SeitenNr <= LastPrintPage Then
                        If i - FirstRecKB < KPRecInSpalte Then
                            MyPrint.PosX = PrintDocument1.DefaultPageSettings.Margins.Left
                            MyPrint.PosY = MittePos + MyPrint.LineH * (i - FirstRecKB + 1)
                        Else
                            MyPrint.PosX = PrintDocument1.DefaultPageSettings.Margins.Left + MyPrint.DocW / 2
                            MyPrint.PosY = MittePos + MyPrint.LineH * ((i - FirstRecKB) - KPRecInSpalte + 1)
                        End If
                        MyPrint.OType = "Auto"
                        MyPrint.RectW = MyPrint.ChrW * 4
                        ' Each account row shows its ID, name and sum.
                        MyPrint.Print(GloKontoSpeicher(i - 1).ID)
                        MyPrint.RectW = BreitePositionB / 2
                        MyPrint.TAlign = "Left"
                        MyPrint.Print(GloKontoSpeicher(i - 1).Name)
                        MyPrint.TAlign = "Auto"
                        MyPrint.OType = "Currency"
                        MyPrint.RectW = MyPrint.ChrW * 12
                        MyPrint.Print(GloKontoSpeicher(i - 1).Sum)
                    End If
                Next
                ' The account total is printed on every drawn page of the modes that list
                ' accounts. In the summary modes it is followed by the booking number the figures
                ' go up to.
                If SeitenNr >= FirstPrintPage And SeitenNr <= LastPrintPage Then
                    MyPrint.PosX = PrintDocument1.DefaultPageSettings.Margins.Left + MyPrint.ChrW * 4
                    MyPrint.PosY = MittePos + MyPrint.LineH * (KPRecInSpalte + 1)
                    MyPrint.RectW = BreitePositionB / 2
                    MyPrint.FStyle = FontStyle.Bold
                    MyPrint.OType = "Auto"
                    MyPrint.Print("SUMME:")
                    MyPrint.RectW = MyPrint.ChrW * 12
                    MyPrint.OType = "Currency"
                    MyPrint.Print(GloKontoSpeicher(RCountKP).Sum)
                    MyPrint.OType = "Auto"
                    If radPosKto.Checked Or radKonten.Checked Then
                        MyPrint.FStyle = FontStyle.Regular
                        MyPrint.NewLine(1)
                        MyPrint.RectW = 0
                        MyPrint.Print("Letzte berücksichtigte Buchung Nr.: " + teDruck.Text)
                    End If
                End If
            End If
        Loop Until SeitenNr >= FirstPrintPage

        ' More pages are requested until LastPrintPage is drawn. With LastPrintPage 3, calls 1 and
        ' 2 set True and call 3 sets False.
        If SeitenNr < LastPrintPage Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If

        ' In file mode each finished page is written out right away.
        If checkDatei.Checked Then MyPrint.FileWrite()
    End Sub

    Private Sub PrintDocHPlan_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocHPlan.BeginPrint
        ' The plan report uses the page setup of the main document, which is the one saved and
        ' restored with the options.
        PrintDocHPlan.DefaultPageSettings = PrintDocument1.DefaultPageSettings
        PrintInit = True
    End Sub

    ''' <summary>
    ''' Prints the plan array with up to five amount columns. StartRec is Static, so it carries the
    ''' next entry over to the next page call, and it is reset to 1 on the first page of a run.
    ''' </summary>
    Private Sub PrintDocHPlan_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocHPlan.PrintPage
        Static StartRec As Short = 1
        Dim Name2 As String
        Dim i, LastRecHP, LenDatum As Short

        MyPrint.e = e
        MyPrint.PrintToFile = checkDatei.Checked
        If PrintInit Then
            MyPrint.PrintDoc = PrintDocHPlan

            ' Four lines per page are reserved for the title and column headings.
            RecPerPage = MyPrint.DocH \ MyPrint.LineH - 4

            StartRec = 1
            PrintInit = False
        End If
        ' Entries up to RCountHP + 1 are printed, so the total at index RCountHP is included. With
        ' 30 entries and 50 rows per page, page one prints entries 1 to 31.
        LastRecHP = StartRec + RecPerPage - 1
        If LastRecHP > RCountHP + 1 Then LastRecHP = RCountHP + 1
        MyPrint.NewPage()

        MyPrint.NewLine(1)
        Dim PrintLine As Boolean
        Dim BreitePosition, BreiteSumme As Short
        PrintLine = False
        ' Column widths as shares of the page: 43% for the position name and 19% per amount by
        ' default, 40/15 with one of the next-period or difference columns, 30/14 with both.
        BreitePosition = MyPrint.DocW * 0.43
        BreiteSumme = MyPrint.DocW * 0.19
        If chPlusJahr.Checked Or chPlusZiel.Checked Then
            BreitePosition = MyPrint.DocW * 0.4
            BreiteSumme = MyPrint.DocW * 0.15
        End If
        If chPlusJahr.Checked And chPlusZiel.Checked Then
            BreitePosition = MyPrint.DocW * 0.3
            BreiteSumme = MyPrint.DocW * 0.14
        End If

        LenDatum = Len(texDatum.Text)

        MyPrint.NewPage()
        MyPrint.FStyle = FontStyle.Bold
        MyPrint.TAlign = "Center"
        MyPrint.OType = "Auto"
        ' The centred title leaves room on the right for the date.
        MyPrint.RectW = MyPrint.DocW - MyPrint.ChrW * LenDatum
        MyPrint.Print("Rechnungslegung und Planung für: " & texVereinsname.Text)
        MyPrint.TAlign = "Right"
        MyPrint.RectW = MyPrint.ChrW * LenDatum
        MyPrint.Print(texDatum.Text)
        MyPrint.DrawL(MyPrint.MarginL, MyPrint.PosY + MyPrint.ChrH, MyPrint.DocW, 0)

        MyPrint.NewLine(2)
        MyPrint.TAlign = "Left"
        MyPrint.RectW = BreitePosition
        MyPrint.Print("Position")
        MyPrint.TAlign = "Right"
        MyPrint.RectW = BreiteSumme
        MyPrint.Print("Summe")
        ' Name2 first holds the current section's name for the plan headings and is then reused
        ' for each row's name.
        Name2 = GloKBAbschnittName()
        MyPrint.Print("Plan" & Name2)
        If chPlusZiel.Checked Then MyPrint.Print("Differenz")
        If chPlusJahr.Checked Then MyPrint.Print("Plan" & NextAbschnitt(1, Name2))
        If chPlusPlusJahr.Checked Then MyPrint.Print("Plan" & NextAbschnitt(2, Name2))

        MyPrint.FStyle = FontStyle.Regular
        MyPrint.TAlign = "Auto"
        For i = StartRec To LastRecHP
            Name2 = GloPlanSpeicher(i - 1).Name
            ' A row starting with "/" is printed without amounts and ends the page; the next page
            ' starts after it.
            If Strings.Left(Name2, 1) = "/" Then PrintLine = True
            MyPrint.NewLine(1)
            MyPrint.RectW = BreitePosition : MyPrint.Print(Name2)
            ' A row starting with "#" gets a rule under it across the page.
            If Strings.Left(Name2, 1) = "#" Then
                MyPrint.DrawL(MyPrint.MarginL, MyPrint.PosY + MyPrint.ChrH, MyPrint.DocW, 0)
            End If
            If Strings.Left(Name2, 1) <> "." And PrintLine = False Then
                MyPrint.RectW = BreiteSumme
                MyPrint.OType = "Currency"
                MyPrint.Print(GloPlanSpeicher(i - 1).Sum)
                MyPrint.Print(GloPlanSpeicher(i - 1).HPlan0)
                If chPlusZiel.Checked Then MyPrint.Print(GloPlanSpeicher(i - 1).Differenz)
                If chPlusJahr.Checked Then MyPrint.Print(GloPlanSpeicher(i - 1).HPlan1)
                If chPlusPlusJahr.Checked Then MyPrint.Print(GloPlanSpeicher(i - 1).HPlan2)
                MyPrint.OType = "Auto"
            End If
            If PrintLine Then
                ' Setting LastRecHP to the "/" row makes the next page resume directly after it.
                LastRecHP = i : Exit For
            End If
        Next
        StartRec = LastRecHP + 1

        ' More pages follow while the last printed entry is before RCountHP + 1, the total.
        If LastRecHP <= RCountHP Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If

        If checkDatei.Checked Then MyPrint.FileWrite()
    End Sub


    ''' <summary>
    ''' The mode handlers first disable all option boxes through CheckDisable and then enable the
    ''' ones that apply. The cash book mode allows balance, accounts and positions, and reopens the
    ''' recordset.
    ''' </summary>
    Private Sub radKBuch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radKBuch.CheckedChanged
        If radKBuch.Checked = False Then Exit Sub
        CheckDisable()
        chPlusSaldo.Enabled = True
        chPlusKto.Enabled = True
        chPlusPos.Enabled = True
        laDruck.Visible = False
        teDruck.Visible = False
        OpenRSetKB()
    End Sub

    Private Sub radBuchungen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radBuchungen.CheckedChanged
        If radBuchungen.Checked = False Then Exit Sub
        CheckDisable()
        laDruck.Visible = False
        teDruck.Visible = False
        OpenRSetKB()
    End Sub

    Private Sub radHPKto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radPosKto.CheckedChanged, radPositionen.CheckedChanged, radKonten.CheckedChanged
        ' One handler serves three radio buttons and also fires when they are unchecked, so it
        ' returns unless one of them is checked.
        If radPosKto.Checked = False And radPositionen.Checked = False And radKonten.Checked = False Then Exit Sub

        CheckDisable()
        laDruck.Text = "Bis zu welcher Buchungsnummer?"
        teDruck.Width = 40
        ' The "up to which booking" box defaults to the last sequence number of the most recently
        ' opened booking recordset.
        teDruck.Text = CStr(LastFolgeNummer)
        laDruck.Visible = True
        teDruck.Visible = True
    End Sub

    Private Sub radHPlan_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radHPlan.CheckedChanged
        If radHPlan.Checked = False Then Exit Sub

        CheckDisable()
        chPlusJahr.Enabled = True
        chPlusPlusJahr.Enabled = True
        chPlusZiel.Enabled = True
        laDruck.Visible = False
        teDruck.Visible = False
    End Sub

    ''' <summary>
    ''' Disables every optional add-on box; each mode handler re-enables its own after calling this.
    ''' </summary>
    Private Sub CheckDisable()
        chPlusSaldo.Enabled = False
        chPlusJahr.Enabled = False
        chPlusPlusJahr.Enabled = False
        chPlusZiel.Enabled = False
        chPlusKto.Enabled = False
        chPlusPos.Enabled = False
    End Sub

    ''' <summary>
    ''' Draws the heading line: date on the left, title in the centre, page number on the right,
    ''' with a rule underneath. Filtered queries get an extra description line.
    ''' </summary>
    Private Sub DruckKopf(ByVal Kopf As String)
        Dim KopfZeile As String
        Dim Pos1 As Short
        KopfZeile = Kopf & " für : " & texVereinsname.Text
        Pos1 = InStr(KBQuery, "WHERE", CompareMethod.Binary)
        ' The search is case-sensitive; without the exact text "WHERE [Abschnitt]" the heading
        ' says that all books are included.
        If InStr(KBQuery, "WHERE [Abschnitt]", CompareMethod.Binary) = 0 Then
            KopfZeile += " (alle Bücher)"
        Else
            KopfZeile += " von " & GloKBAbschnittName()
        End If
        Dim LenDat As Short = Len(texDatum.Text) + 1

        MyPrint.OType = "String"
        MyPrint.FStyle = FontStyle.Bold
        MyPrint.RectW = MyPrint.ChrW * LenDat
        MyPrint.TAlign = "Left"
        MyPrint.Print(texDatum.Text)

        ' The centre cell is the page width minus the date cell and 10 characters kept for the
        ' page number.
        MyPrint.RectW = MyPrint.DocW - MyPrint.ChrW * (10 + LenDat)
        MyPrint.TAlign = "Center"
        MyPrint.Print(KopfZeile)

        MyPrint.RectW = MyPrint.ChrW * 10
        MyPrint.TAlign = "Right"
        MyPrint.Print("Seite " & Str(SeitenNr))
        MyPrint.RectW = MyPrint.DocW
        ' The rule is placed one character height below the top margin, whatever the current print
        ' position is.
        MyPrint.DrawL(MyPrint.MarginL, MyPrint.MarginT + MyPrint.ChrH, MyPrint.DocW, 0)
        MyPrint.NewLine(1)
        ' The full cash book query prints no description line. Any other query with a WHERE clause
        ' gets the text GetQueryKB_Analyse builds from it.
        Select Case KBQuery
            Case GetKBSelectedQuery(1, True)
            Case Else
                If Pos1 > 0 Then
                    KopfZeile = GetQueryKB_Analyse(KBQuery)
                    MyPrint.RectW = MyPrint.DocW
                    MyPrint.FStyle = FontStyle.Regular
                    MyPrint.TAlign = "Center"
                    MyPrint.Print(KopfZeile)
                    MyPrint.NewLine(1)
                    MyPrint.FStyle = FontStyle.Bold
                End If
        End Select
    End Sub

    Private Sub laDruck_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles laDruck.SizeChanged
        ' Keeps the input box 10 pixels to the right of its label whenever the label text changes
        ' size.
        teDruck.Left = laDruck.Left + laDruck.Width + 10
    End Sub

    ''' <summary>
    ''' Clamps the typed factor to 0.5 to 3 and sets PrintInit, so the next page recomputes rows per
    ''' page with the new line height.
    ''' </summary>
    Private Sub myLineH_MyTextChanged(ByVal sender As Object) Handles myLineH.MyTextChanged
        Dim LineHFact As Single = CSng(myLineH.MyText)
        If LineHFact < 0.5 Then
            LineHFact = 0.5 : myLineH.MyText = 0.5
        End If
        If LineHFact > 3 Then _
             LineHFact = 3 : myLineH.MyText = 3
        MyPrint.LineHFact = LineHFact
        PrintInit = True
    End Sub
End Class
