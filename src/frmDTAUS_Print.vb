' Prints a DTAUS direct-debit file in one of two layouts. The content listing is a header summary
' followed by one row per C record. The accompanying slip is a single page of control totals with
' signature lines. Output goes either through PrintDocument1, for preview or printer, or as plain
' text through a StreamWriter, and both paths follow the same layout. btnFilename_Click stores the
' chosen file in Info and Record. DTAUS_GetInfo then fills the header and trailer values, and
' DTAUS_GetRec reads C records between an "OPEN" and a "CLOSE" call. Font and document settings
' are restored on Load and saved on FormClosing under the key "DT".
Imports System.IO

Public Class frmDTAUS_Print
    ''' <summary>
    ''' Shared layout helper for all drawing routines: each one sets RectW, TAlign and FStyle, then
    ''' calls Print repeatedly and NewLine, so columns come from the RectW set before each Print.
    ''' </summary>
    Dim MyPrint As New clsPrintText
    ''' <summary>
    ''' Header (A) and trailer (E) values filled by DTAUS_GetInfo; ESuDS is the C-record count that
    ''' drives every loop and every empty-file check.
    ''' </summary>
    Private Info As DTAUSHeader
    ''' <summary>
    ''' Current C record, overwritten by each DTAUS_GetRec("READ") call.
    ''' </summary>
    Private Record As DTAUSRecord
    ''' <summary>
    ''' Set by BeginPrint so the first PrintPage of a job does the one-time setup, then cleared.
    ''' </summary>
    Private PrintInit As Boolean
    ''' <summary>
    ''' Opened by PrintToFile and written by the *_File routines.
    ''' </summary>
    Private PrintFile As StreamWriter

    Private Sub frmDTAUS_Print_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Options are read under "DT" here and written back under the same key on closing, so font
        ' and page settings persist between sessions.
        SetHelpTopic(Me, "MenuAllgemein_DTAUSdrucken")
        SetControlFont(Me)
        MyPrint.MyFontGet("DT")
        OptionGetDoc(PrintDocument1, "DT")
    End Sub
    Private Sub frmDTAUS_Print_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        MyPrint.MyFontPut("DT")
        OptionPutDoc(PrintDocument1, "DT")
    End Sub
    Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub btnPageSetUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPageSetUp.Click
        PrintPageSetupDialog(PrintDocument1)
    End Sub
    Private Sub btnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFont.Click
        MyPrint.MyFontDialog()
    End Sub
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        PrintDocument1.PrinterSettings.PrintRange = Printing.PrintRange.AllPages
        PrintPreviewDialog1.ShowDialog()
    End Sub
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        If checkFile.Checked Then
            PrintToFile()
        Else
            If PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' Preview leaves its own controller on the document, so a standard one is set
                ' before printing.
                PrintDocument1.PrintController = New Printing.StandardPrintController      ' to the printer, whatever controller a preview or the print dialog left on the document
                PrintDocument1.Print()
            End If
        End If
        MessageBox.Show("Fertig!", "DTAUS-Datei drucken", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Private Sub btnFilename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilename.Click
        OpenFileDialog1.Title = "Datenträgeraustauschdatei einlesen"
        OpenFileDialog1.Filter = "Datei (DTAUS*.*)|DTAUS*.*|Alle Dateien|*.*"
        OpenFileDialog1.CheckFileExists = True
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Cancelling clears the file name, which disables Preview and Print below.
            Info.File = OpenFileDialog1.FileName
        Else
            Info.File = ""
        End If
        ' The record reader gets the same file as the header reader.
        Record.File = Info.File
        laFilename.Text = Info.File
        btnPreview.Enabled = CBool(Info.File <> "")
        btnPrint.Enabled = CBool(Info.File <> "")
    End Sub
    Private Sub btnAbbr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbbr.Click
        Me.Close()
    End Sub
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        MyPrint.PrintDoc = PrintDocument1
        ' Re-armed for every job, so a preview followed by a print each start again from page 1
        ' and reopen the records.
        PrintInit = True
    End Sub
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Static locals survive between PrintPage calls, carrying the page number and record
        ' position from one page to the next; only the PrintInit branch resets them.
        Static DTLine As Short
        Static DTLinesTotal As Short
        Static DTLines As Short
        Static Page As Short

        MyPrint.e = e

        If radInhalt.Checked Then
            If PrintInit Then
                DTAUS_GetInfo(Info)
                ' With no C records nothing is drawn and HasMorePages keeps its default False, so
                ' the job ends after this page.
                If Info.ESuDS = 0 Then Exit Sub
                Page = 1
                DTLine = 1
                DTLinesTotal = Info.ESuDS
                Kopfzeile(1)
                Zusammenfassung()
                ' Must precede the first READ in EinzugsZeile; EndPrint issues the matching CLOSE.
                DTAUS_GetRec("OPEN", Record)
                PrintInit = False
            Else
                Kopfzeile(Page)
            End If

            ' Usable lines equal page height over line height, minus 3 for the header; page 1
            ' reserves 13 more for the summary. Example: DocH 1000, LineH 20 gives 47 lines, or 34
            ' on page 1.
            DTLines = CShort(MyPrint.DocH \ MyPrint.LineH) - 3
            If Page = 1 Then DTLines = DTLines - 13

            ' x counts printed lines on this page; it starts at 0 on each call and EinzugsZeile
            ' adds 1 or 2 per record. The test runs after each record, so a page can overrun
            ' DTLines by up to 2 lines. Example: with 34 lines and two-line records, the 17th
            ' record gives x=34 (not >34), and the 18th gives x=36, which ends the page.
            Dim x As Short
            Do
                EinzugsZeile(x)
                ' DTLine counts records, not lines, and is compared with the record total from the
                ' E record.
                DTLine = DTLine + 1
            Loop Until DTLine > DTLinesTotal Or x > DTLines

            Page = Page + 1
            ' More pages are requested while records remain; Page was already advanced for the
            ' next header.
            If DTLine > DTLinesTotal Then
                e.HasMorePages = False
            Else
                e.HasMorePages = True
            End If
        Else
            ' The slip always fits on one page, so HasMorePages is left False.
            Begleitzettel()
        End If
    End Sub
    Private Sub PrintDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        If radInhalt.Checked Then
            ' Only the content listing opened the record reader.
            DTAUS_GetRec("CLOSE", Record)
        End If
    End Sub
    Private Sub Zusammenfassung()
        Dim s As String

        MyPrint.RectW = MyPrint.DocW
        MyPrint.TAlign = "Left"

        MyPrint.FStyle = FontStyle.Bold
        MyPrint.Print("Datensatz A:")
        MyPrint.FStyle = FontStyle.Regular
        MyPrint.NewLine(1)
        MyPrint.Print(Info.AVerN)
        MyPrint.NewLine(1)
        MyPrint.Print("Konto: " & Info.AKto & " Bankleitzahl: " & Info.ABLZ)

        MyPrint.NewLine(2)

        MyPrint.FStyle = FontStyle.Bold
        MyPrint.Print("Datensatz E:")
        MyPrint.FStyle = FontStyle.Regular
        MyPrint.NewLine(1)
        s = "Summe der DM-Beträge: "
        ' AEuro " " marks DM amounts and "1" marks EUR. The single total ESuDM goes on the
        ' matching line, and the other label prints with no value.
        If Info.AEuro = " " Then
            s = s & Format(Info.ESuDM, "##,###,##0.00") & " DM"
        End If
        MyPrint.Print(s)
        MyPrint.NewLine(1)
        s = "Summe EUR-Beträge: "
        If Info.AEuro = "1" Then
            s = s & Format(Info.ESuDM, "##,###,##0.00") & " EUR"
        End If
        MyPrint.Print(s)
        MyPrint.NewLine(1)
        ' "#"-only patterns print digits without padding, and a zero total prints as an empty
        ' string.
        s = "Kontrollsummen Konten: " & Format(Info.ESuKto, "##############")
        s = s & "  Bankleitzahlen: " & Format(Info.ESuBLZ, "############")
        MyPrint.Print(s)

        MyPrint.NewLine(2)

        MyPrint.FStyle = FontStyle.Bold
        MyPrint.Print("Datensätze C:")
        MyPrint.FStyle = FontStyle.Regular
        MyPrint.NewLine(1)
        MyPrint.Print("Anzahl: " & Format(Info.ESuDS, "######"))
        MyPrint.NewLine(1)
        MyPrint.Print("Verwendungszweck: " & Info.CZwck)

        MyPrint.NewLine(3)
    End Sub
    ''' <summary>
    ''' Prints one C record as a row. The name is left-aligned at 38% of the width; the amount, bank
    ''' code and account are right-aligned at 18% each. The ByRef parameter is the caller's per-page
    ''' line counter x, not the form-level record counter.
    ''' </summary>
    Private Sub EinzugsZeile(ByRef DTLine As Short)
        Dim TW As Short
        Dim BW As Short
        Dim s As String

        ' Example: DocW 700 gives TW 266 and BW 126.
        TW = CShort(MyPrint.DocW * 0.38)
        BW = CShort(MyPrint.DocW * 0.18)

        ' Each call advances to the next record, so calls must stay within the ESuDS count.
        DTAUS_GetRec("READ", Record)

        MyPrint.RectW = TW
        MyPrint.TAlign = "Left"
        MyPrint.Print(Record.CName)
        MyPrint.RectW = BW
        s = Format(Record.CDM, "##,###,##0.00")
        If Info.AEuro = "1" Then
            s = s & " €"
        Else
            s = s & " DM"
        End If
        MyPrint.TAlign = "Right"
        MyPrint.Print(s)

        ' The bank code and account reuse the amount column's width and right alignment.
        MyPrint.Print(Record.CBLZ)
        MyPrint.Print(Record.CKto)
        MyPrint.NewLine(1)
        DTLine = DTLine + 1

        ' A non-empty purpose takes a second, indented line in the name column and counts as an
        ' extra line for pagination.
        If Record.CiZwck <> "" Then
            MyPrint.RectW = TW
            MyPrint.TAlign = "Left"
            MyPrint.Print("   " & Record.CiZwck)
            MyPrint.NewLine(1)
            DTLine = DTLine + 1
        End If
    End Sub
    Private Sub Kopfzeile(ByVal S As Short)
        ' Resetting the position to the top-left margin starts every page fresh, whatever the
        ' previous page left in PosX/PosY.
        MyPrint.PosX = MyPrint.MarginL
        MyPrint.PosY = MyPrint.MarginT

        MyPrint.FStyle = FontStyle.Bold
        ' The title is centred in the width minus 10 characters, and the page number is
        ' right-aligned in the last 10. Example: ChrW 8, DocW 700 gives 620 and 80.
        MyPrint.RectW = MyPrint.DocW - (MyPrint.ChrW * 10)
        MyPrint.TAlign = "Center"
        MyPrint.Print("Datenträgeraustauschdatei vom " & Info.ADate)

        MyPrint.RectW = MyPrint.ChrW * 10
        MyPrint.TAlign = "Right"
        ' Str adds a leading space for positive numbers, giving "Seite: 2".
        MyPrint.Print("Seite:" & Str(S))
        MyPrint.FStyle = FontStyle.Regular

        ' Rule drawn one line height below the title, across the document width.
        MyPrint.DrawL(MyPrint.MarginL, MyPrint.PosY + CShort(MyPrint.LineH), MyPrint.DocW, 0.0F)
        MyPrint.NewLine(2)
    End Sub
    Private Sub Begleitzettel()
        Dim s As String

        ' Re-reads the header on every call, because the slip path skips the PrintInit setup.
        DTAUS_GetInfo(Info)
        If Info.ESuDS = 0 Then Exit Sub

        MyPrint.PosX = MyPrint.MarginL
        MyPrint.PosY = MyPrint.MarginT

        MyPrint.TAlign = "Left"
        MyPrint.RectW = MyPrint.DocW

        MyPrint.Print("DISKETTENBEGLEITZETTEL")
        MyPrint.NewLine(3)

        MyPrint.Print("Belegloser Datenträgeraustausch")
        MyPrint.NewLine(3)

        MyPrint.Print("Sammeleinziehungsauftrag")
        MyPrint.NewLine(3)

        MyPrint.Print("Vol-Nummer der Diskette:")
        MyPrint.NewLine(3)

        MyPrint.Print("Erstellungsdatum:     " & Info.ADate)
        MyPrint.NewLine(3)

        MyPrint.Print("Anzahl der Datensätze C:   " & Format(Info.ESuDS, "######"))
        MyPrint.NewLine(3)

        s = "Kontrollsumme der DM-Beträge:   "
        If Info.AEuro = " " Then
            s = s & Format(Info.ESuDM, "##,####,##0.00") & " DM"
        End If
        MyPrint.Print(s)
        MyPrint.NewLine(3)

        s = "Kontrollsumme der EUR-Beträge:   "
        If Info.AEuro = "1" Then
            s = s & Format(Info.ESuDM, "##,####,##0.00") & " EUR"
        End If
        MyPrint.Print(s)
        MyPrint.NewLine(3)

        MyPrint.Print("Kontrollsumme der Kontonummern:   " & Format(Info.ESuKto, "##############"))
        MyPrint.NewLine(3)

        MyPrint.Print("Kontrollsumme der Bankleitzahlen:   " & Format(Info.ESuBLZ, "##############"))
        MyPrint.NewLine(3)

        MyPrint.Print("Auftraggeber:   " & Info.AVerN)
        MyPrint.NewLine(3)

        MyPrint.Print("Bankleitzahl:   " & Info.ABLZ & "  Kontonummer:   " & Info.AKto)

        ' The larger gaps leave writing space above the two signature lines.
        MyPrint.NewLine(7)
        MyPrint.Print(StrDup(50, "_"))
        MyPrint.NewLine(2)

        MyPrint.Print("Ort, Datum")

        MyPrint.NewLine(5)
        MyPrint.Print(StrDup(50, "_"))
        MyPrint.NewLine(2)

        MyPrint.Print("Firma, Unterschrift")
    End Sub
    ''' <summary>
    ''' Writes the selected layout as plain text to a file the user picks, overwriting any existing
    ''' file.
    ''' </summary>
    Private Sub PrintToFile()
        Static LineX As Short
        Static LineCount As Short
        Dim FileName As String

        SaveFileDialog1.Title = "Drucktext in Datei schreiben"
        SaveFileDialog1.Filter = "Datei (*.TXT)|*.TXT|Alle Dateien|*.*"
        If SaveFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        FileName = SaveFileDialog1.FileName
        If FileName = "" Then Exit Sub
        PrintFile = New StreamWriter(FileName, False)
        ' The Finally block closes the writer even on the early Exit Sub for an empty file or on
        ' an error.
        Try

            DTAUS_GetInfo(Info)
            If Info.ESuDS = 0 Then Exit Sub

            If radInhalt.Checked Then
                LineX = 1
                LineCount = Info.ESuDS

                PrintFile.WriteLine("Datenträgeraustauschdatei vom " & Info.ADate)
                Zusammenfassung_File()
                DTAUS_GetRec("OPEN", Record)
                ' Clearing PrintInit here does not affect printing, since BeginPrint sets it again
                ' for each job.
                PrintInit = False

                ' One row per C record, with the count taken from the E record.
                For LineX = 1 To LineCount
                    EinzugsZeile_File()
                Next LineX

                ' StreamWriter accepts a second Close, which the Finally block performs.
                PrintFile.Close()
                DTAUS_GetRec("CLOSE", Record)
            Else
                Begleitzettel_File()
            End If
        Finally
            PrintFile.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Same content as Zusammenfassung, with blank lines standing in for the drawn spacing.
    ''' </summary>
    Private Sub Zusammenfassung_File()
        Dim s As String

        PrintFile.WriteLine("Datensatz A:")
        PrintFile.WriteLine(Info.AVerN)
        PrintFile.WriteLine("Konto: " & Info.AKto & " Bankleitzahl: " & Info.ABLZ)
        PrintFile.WriteLine("")

        PrintFile.WriteLine("Datensatz E:")
        s = "Summe der DM-Beträge: "
        If Info.AEuro = " " Then
            s = s & Format(Info.ESuDM, "##,###,##0.00") & " DM"
        End If
        PrintFile.WriteLine(s)
        s = "Summe EUR-Beträge: "
        If Info.AEuro = "1" Then
            s = s & Format(Info.ESuDM, "##,###,##0.00") & " EUR"
        End If
        PrintFile.WriteLine(s)
        s = "Kontrollsummen Konten: " & Format(Info.ESuKto, "##############")
        s = s & "  Bankleitzahlen: " & Format(Info.ESuBLZ, "############")
        PrintFile.WriteLine(s)
        PrintFile.WriteLine("")

        PrintFile.WriteLine("Datensätze C:")
        PrintFile.WriteLine("Anzahl: " & Format(Info.ESuDS, "######"))
        PrintFile.WriteLine("Verwendungszweck: " & Info.CZwck)
        PrintFile.WriteLine("")
    End Sub
    ''' <summary>
    ''' Builds one fixed-width text row by padding the name to column 40. Example: a 25-character
    ''' name gets 15 spaces. Names of 39 characters or more get a single space, so the amount never
    ''' runs into the name.
    ''' </summary>
    Private Sub EinzugsZeile_File()
        Dim n As Short
        Dim s As String

        DTAUS_GetRec("READ", Record)

        s = Record.CName
        n = 40 - Len(s)
        If n < 1 Then n = 1
        s = s & StrDup(n, " ")
        s = s & Format(Record.CDM, "##,###,##0.00")
        ' The text file writes "EUR" where the printed page shows "€".
        If Info.AEuro = "1" Then
            s = s & " EUR"
        Else
            s = s & " DM"
        End If
        s = s & "    " & Record.CBLZ
        s = s & "    " & Record.CKto
        PrintFile.WriteLine(s)
        If Record.CiZwck <> "" Then
            PrintFile.WriteLine("   " & Record.CiZwck)
        End If
    End Sub
    ''' <summary>
    ''' Text version of the slip. It closes PrintFile itself, and PrintToFile's Finally closes it
    ''' again.
    ''' </summary>
    Private Sub Begleitzettel_File()
        Dim s As String

        DTAUS_GetInfo(Info)
        If Info.ESuDS = 0 Then Exit Sub

        PrintFile.WriteLine("DISKETTENBEGLEITZETTEL")
        PrintFile.WriteLine("")

        PrintFile.WriteLine("Belegloser Datenträgeraustausch")
        PrintFile.WriteLine("")

        PrintFile.WriteLine("Sammeleinziehungsauftrag")
        PrintFile.WriteLine("")

        PrintFile.WriteLine("Vol-Nummer der Diskette:")
        PrintFile.WriteLine("")

        PrintFile.WriteLine("Erstellungsdatum:     " & Info.ADate)
        PrintFile.WriteLine("")

        PrintFile.WriteLine("Anzahl der Datensätze C:   " & Format(Info.ESuDS, "######"))

        s = "Kontrollsumme der DM-Beträge:   "
        If Info.AEuro = " " Then
            s = s & Format(Info.ESuDM, "##,####,##0.00") & " DM"
        End If
        PrintFile.WriteLine("")
        PrintFile.WriteLine(s)

        s = "Kontrollsumme der EUR-Beträge:   "
        If Info.AEuro = "1" Then
            s = s & Format(Info.ESuDM, "##,####,##0.00") & " EUR"
        End If
        PrintFile.WriteLine("")
        PrintFile.WriteLine(s)
        PrintFile.WriteLine("")

        PrintFile.WriteLine("Kontrollsumme der Kontonummern:   " & Format(Info.ESuKto, "##############"))
        PrintFile.WriteLine("")

        PrintFile.WriteLine("Kontrollsumme der Bankleitzahlen:   " & Format(Info.ESuBLZ, "##############"))
        PrintFile.WriteLine("")

        PrintFile.WriteLine("Auftraggeber:   " & Info.AVerN)
        PrintFile.WriteLine("")

        PrintFile.WriteLine("Bankleitzahl:   " & Info.ABLZ & "  Kontonummer:   " & Info.AKto)
        PrintFile.WriteLine("")

        PrintFile.WriteLine(StrDup(50, "_"))
        PrintFile.WriteLine("Ort, Datum")
        PrintFile.WriteLine("")

        PrintFile.WriteLine(StrDup(50, "_"))
        PrintFile.WriteLine("Firma, Unterschrift")

        PrintFile.Close()
    End Sub


End Class
