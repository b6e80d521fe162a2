''' <summary>
''' Prints a chosen SEPA direct-debit file as a paged list, for both preview and the printer.
''' Picking a file through SEPA_GetRecord("FILE") enables the preview and print buttons. Each print
''' run then calls SEPA_GetRecord with "OPEN" in BeginPrint, "READ" once per record in PrintPage and
''' "CLOSE" in EndPrint. Kopfzeile draws the heading on every page, adds the file's header block on
''' page 1, and then draws the bold column titles. Font and page settings are loaded under the key
''' "SEPA" when the form loads and saved back when it closes.
''' </summary>
Public Class frmSEPA_Print
    Dim MyPrint As New clsPrintText
    Dim Header As SEPAHeader
    Dim Record As SEPARecord
    ''' <summary>
    ''' set by BeginPrint so that the first PrintPage of each run restarts the page count and the
    ''' one-time purpose line.
    ''' </summary>
    Dim PrintInit As Boolean
    Dim PrintFile As System.IO.StreamWriter
    ''' <summary>
    ''' Y position just below the last header line on page 1, where the first record's pass writes
    ''' the file's purpose.
    ''' </summary>
    Dim HeaderLastY As Single

    Private Sub frmSEPA_Print_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Call SetHelpTopic(Me, "MenuAllgemein_SEPAdrucken")
        Call SetControlFont(Me)

        Call MyPrint.MyFontGet("SEPA")
        Call OptionGetDoc(PrintDocument1, "SEPA")
    End Sub

    Private Sub frmSEPA_Print_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Call MyPrint.MyFontPut("SEPA")
        Call OptionPutDoc(PrintDocument1, "SEPA")
    End Sub

    Private Sub Me_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = Keys.Escape Then Me.Close()
    End Sub

    Private Sub btnPageSetUp_Click(sender As System.Object, e As System.EventArgs) Handles btnPageSetUp.Click
        Call PrintPageSetupDialog(PrintDocument1)
    End Sub

    Private Sub btnFont_Click(sender As System.Object, e As System.EventArgs) Handles btnFont.Click
        Call MyPrint.MyFontDialog()
    End Sub

    Private Sub btnPreview_Click(sender As System.Object, e As System.EventArgs) Handles btnPreview.Click
        ' the preview always renders every page, whatever range the print dialog left on the
        ' settings.
        PrintDocument1.PrinterSettings.PrintRange = Printing.PrintRange.AllPages
        PrintPreviewDialog1.ShowDialog()
    End Sub

    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnPrint.Click
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PrintDocument1.PrintController = New Printing.StandardPrintController      ' to the printer, whatever controller a preview or the print dialog left on the document
            PrintDocument1.Print()
        End If

        ' shown whether or not the print dialog was confirmed.
        MessageBox.Show("Fertig!", "SEPA Lastschriftdatei drucken", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btnFilename_Click(sender As System.Object, e As System.EventArgs) Handles btnFilename.Click
        Call SEPA_GetRecord("FILE", Header, Record)
        laFilename.Text = Header.File
        ' both buttons stay disabled until a file name comes back, so no print run starts without
        ' a file.
        btnPreview.Enabled = Header.File <> ""
        btnPrint.Enabled = btnPreview.Enabled
    End Sub

    Private Sub btnAbbr_Click(sender As System.Object, e As System.EventArgs) Handles btnAbbr.Click
        Me.Close()
    End Sub

    Private Sub PrintDocument1_BeginPrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        ' the file is opened again for each run, so a preview followed by a print both read from
        ' the first record.
        Call SEPA_GetRecord("OPEN", Header, Record)
        MyPrint.PrintDoc = PrintDocument1
        PrintInit = True
    End Sub

    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim I As Short
        Dim MaxLines As Short
        ' static locals keep their values between PrintPage calls and are reset only when
        ' PrintInit is set.
        Static RecordSeite As Short
        Static AddBez As Boolean

        MyPrint.e = e

        If PrintInit Then
            RecordSeite = 1
            Call Kopfzeile(1)
            PrintInit = False
            AddBez = True
        Else
            Call Kopfzeile(RecordSeite)
        End If

        ' integer division gives the lines that fit on the page, less 3 for the heading; e.g. DocH
        ' 1000 and LineH 20 give 50 - 3 = 47, and page 1 gets 36 after subtracting the 11
        ' header-block lines.
        MaxLines = MyPrint.DocH \ MyPrint.LineH - 3
        If RecordSeite = 1 Then MaxLines = MaxLines - 11

        Do
            Call SEPA_GetRecord("READ", Header, Record)
            ' an empty Name marks the end of the file, and the loop condition ends on it too.
            If Record.Name <> "" Then
                MyPrint.TAlign = "Left"

                ' done once per run: the cursor jumps back to HeaderLastY to print the purpose
                ' line, then returns to the row saved in ZeileY at the left margin.
                If AddBez Then
                    MyPrint.RectW = MyPrint.DocW
                    Dim ZeileY As Single = MyPrint.PosY
                    MyPrint.PosY = HeaderLastY

                    MyPrint.RectW = 130
                    MyPrint.Print("Zweck:")
                    MyPrint.RectW = MyPrint.DocW - 130
                    MyPrint.Print(Header.Zweck)

                    MyPrint.PosY = ZeileY
                    MyPrint.PosX = MyPrint.MarginL
                    AddBez = False
                End If

                ' column widths 220/50/60/160 match the titles drawn in Kopfzeile so values line
                ' up under them.
                MyPrint.RectW = 220
                MyPrint.Print(Record.Name)

                MyPrint.RectW = 50
                MyPrint.Print(Record.ID)

                MyPrint.RectW = 60
                MyPrint.TAlign = "Right"
                MyPrint.Print(Record.Betrag)
                MyPrint.TAlign = "Left"

                MyPrint.OType = "Text"
                MyPrint.RectW = 160
                MyPrint.Print(Space(8) & Record.BIC)

                MyPrint.RectW = 240
                MyPrint.Print(IBAN_TextFormat(Record.IBAN))

                MyPrint.NewLine(1)
                I = I + 1

                If Record.Zweck <> "" Then
                    MyPrint.RectW = MyPrint.DocW - 10
                    MyPrint.TAlign = "Left"
                    MyPrint.Print("   " & Record.Zweck)
                    MyPrint.NewLine(1)
                    I = I + 1
                End If
            End If
        Loop Until Record.Name = "" Or I > MaxLines

        RecordSeite = RecordSeite + 1
        ' more pages are requested only while the last READ returned a record; the next page
        ' continues with a fresh READ.
        If Record.Name = "" Then
            e.HasMorePages = False
        Else
            e.HasMorePages = True
        End If
    End Sub

    Private Sub PrintDocument1_EndPrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.EndPrint
        ' closes the file after both preview and print runs.
        Call SEPA_GetRecord("CLOSE", Header, Record)
    End Sub

    Private Sub Kopfzeile(ByVal Seite As Short)
        ' page title with the page number, underlined by a horizontal line.
        Call MyPrint.PrintÜberschrift("", Seite)
        Call MyPrint.DrawL(MyPrint.MarginL, MyPrint.PosY + MyPrint.LineH, MyPrint.DocW, 0)

        ' on page 1 only, the header is fetched and printed as label/value pairs, with labels 130
        ' wide and values 250 wide.
        If Seite = 1 Then
            Call MyPrint.NewLine(2)
            Call SEPA_GetRecord("HEADER", Header, Record)

            MyPrint.TAlign = "Left"
            MyPrint.RectW = 130
            MyPrint.Print("Sequenz-Typ:")
            MyPrint.RectW = 250
            MyPrint.Print("Folgelastschrift")
            MyPrint.NewLine(1)

            MyPrint.RectW = 130
            MyPrint.Print("Erstellt am:")
            MyPrint.RectW = 250
            MyPrint.Print(Header.Erstellt)
            MyPrint.NewLine(1)

            MyPrint.RectW = 130
            MyPrint.Print("Fällig am:")
            MyPrint.RectW = 250
            MyPrint.Print(Header.Fällig)
            MyPrint.NewLine(1)

            MyPrint.RectW = 130
            MyPrint.Print("Anzahl der LS:")
            MyPrint.RectW = 250
            MyPrint.Print(DecSepCheck(Header.Anzahl))
            MyPrint.NewLine(1)

            MyPrint.RectW = 130
            MyPrint.Print("Kontrollsumme:")
            MyPrint.RectW = 250
            MyPrint.Print(DecSepCheck(Header.Summe))
            MyPrint.NewLine(1)

            MyPrint.RectW = 130
            MyPrint.Print("Vereinsname:")
            MyPrint.RectW = 250
            MyPrint.Print(Header.Verein)
            MyPrint.NewLine(1)

            MyPrint.RectW = 130
            MyPrint.Print("IBAN:")
            MyPrint.RectW = 250
            MyPrint.Print(IBAN_TextFormat(Header.IBAN))
            MyPrint.NewLine(1)

            MyPrint.RectW = 130
            MyPrint.Print("BIC:")
            MyPrint.RectW = 250
            MyPrint.Print(Header.BIC)
            MyPrint.NewLine(1)

            MyPrint.RectW = 130
            MyPrint.Print("Gläubiger ID:")
            MyPrint.RectW = 250
            MyPrint.Print(Header.GläubigerID)
            MyPrint.NewLine(1)

            ' saved before the extra blank line, so the purpose line lands directly under the last
            ' header entry.
            HeaderLastY = MyPrint.PosY
            MyPrint.NewLine(1)

            Call MyPrint.DrawL(MyPrint.MarginL, MyPrint.PosY + MyPrint.LineH, MyPrint.DocW, 0)
        End If

        ' the titles print bold and the style is reset to Regular at the end, so record lines in
        ' PrintPage print in normal weight.
        MyPrint.FStyle = FontStyle.Bold
        MyPrint.NewLine(2)

        MyPrint.TAlign = "Left"
        MyPrint.RectW = 220
        MyPrint.Print("Name")

        MyPrint.RectW = 50
        MyPrint.Print("ID")

        MyPrint.TAlign = "Right"
        MyPrint.RectW = 60
        MyPrint.Print("Betrag")

        MyPrint.TAlign = "Left"
        MyPrint.RectW = 160
        MyPrint.Print(Space(8) & "BIC")

        MyPrint.RectW = 200
        MyPrint.Print("IBAN")
        MyPrint.NewLine(1)

        MyPrint.FStyle = FontStyle.Regular

    End Sub
End Class
