Option Explicit On
Imports Excel = Microsoft.Office.Interop.Excel

Partial Module Module1

    '____________Globale Variabeln für die Fehleranzeige - Punktzahl
    Dim ShowErrorPoint As Short
    Dim ShowErrorText As String

    '____________Globale Variable für die Schriftart, (Serverseitig Standard Lucida Sans Unicode11pt)Neu ab V4.0.2

    '____________Globale Variabeln für das CSV-Trennzeichen  (Neu ab Version 3.9.8)

    ''' <summary>
    ''' Counts repeated calls from the same Quelle. A call with a different Quelle resets the
    ''' counter. From the second call on, the user may answer No, which subtracts 10 (2 becomes -8).
    ''' The next eight calls from that source then stay silent (-7 to 0), and the ninth shows a
    ''' plain error box again.
    ''' </summary>
    Friend Sub ErrorHandler(ByVal Quelle As String, ByVal Grund As String)
        Dim Titel As String
        Dim Text As String
        Text = "Fehlerquelle: " & Quelle
        Titel = "Unerwarteter Fehler im Programm"

        If ShowErrorText <> Quelle Then
            ShowErrorPoint = 0
            ShowErrorText = Quelle
        End If

        ShowErrorPoint = ShowErrorPoint + 1
        If Grund <> "" Then Text = Text & vbNewLine & vbNewLine & Grund   ' Standardfehlerinfo ausgeben.

        If ShowErrorPoint > 0 Then
            If ShowErrorPoint > 1 Then     ' 2 Meldungen gleichzeitig aus dem gleichen Punkt?
                Text = Text & vbNewLine & vbNewLine & "Weitere Fehlermeldungen anzeigen?"
                If MessageBox.Show(Text, Titel, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then ShowErrorPoint = ShowErrorPoint - 10    'Weitere Fehlermeldungen unterdrücken
            Else
                MessageBox.Show(Text, Titel, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

    End Sub
    Friend Function IsUrlOrMailOrFile(ByVal TEST As String) As Integer
        Dim LinkType As Short
        LinkType = 0
        If LCase(Left(TEST, 7)) = "http://" Then
            LinkType = 1
        End If
        If LCase(Left(TEST, 8)) = "https://" Then
            LinkType = 1
        End If
        Dim CharPoint As Short
        If LCase(Left(TEST, 4)) = "www." Then
            CharPoint = InStr(5, TEST, ".", CompareMethod.Text)
            If CharPoint > 0 Then
                LinkType = 1
            End If
        End If

        ' A mail address needs an "@" after the first character and a "." somewhere after the "@".
        CharPoint = InStr(1, TEST, "@", CompareMethod.Text)
        If CharPoint > 1 Then
            CharPoint = InStr(CharPoint + 1, TEST, ".", CompareMethod.Text)
            If CharPoint > 0 Then
                LinkType = 2
            End If
        End If
        ' Matches a drive-letter path such as "C:\", by characters 2 and 3.
        If LCase(Mid(TEST, 2, 2)) = ":\" Then
            LinkType = 3
        End If
        Return LinkType
    End Function
    Friend Sub SendLink(ByVal Link As String)
        Dim ModusId As Integer
        Dim Operation As String = Nothing, Parameter As String = Nothing, Verzeichnis As String = Nothing

        ModusId = 0

        shellex(ModusId, Operation, Link, Parameter, Verzeichnis, 1)

    End Sub
    Friend Sub SendMail(ByVal MailProtokoll As String)
        System.Diagnostics.Process.Start(MailProtokoll)
    End Sub
    Friend Sub SendExplorer(ByVal FileName As String)
        ' Does not wait for Explorer to close.
        Microsoft.VisualBasic.Shell("Explorer " & FileName, AppWinStyle.NormalFocus, False)
    End Sub
    Friend Sub SetControlFont(ByVal Ctrl As System.Windows.Forms.Control)

        'Setzt zurückliegende Controls in übergebener Datenmaske auf die Standardschriftart
        Dim Obj As System.Windows.Forms.Control
        For Each Obj In Ctrl.Controls
            ' Type names are matched as substrings of this list. Only GroupBox children are
            ' searched; controls in other containers keep their font.
            If InStr("TextBox ComboBox DataGridView ListBox DateTimePicker MyTextbox", Obj.GetType.Name.ToString) > 0 Then
                Obj.Font = GloFontRegular
            End If
            If Obj.GetType.Name.ToString = "GroupBox" Then
                SetControlFont(Obj)
            End If
        Next
    End Sub
    Friend Function StartExcelFailed(ByRef xlSheet As Excel.Worksheet) As Boolean
        Dim xlApp As Excel.Application = Nothing
        StartExcelFailed = False

        ' Errors are ignored here, so failure shows up only as xlSheet still being Nothing, which
        ' is checked at the end.
        On Error Resume Next
        If xlApp IsNot Nothing Then
            xlApp = GetObject(, "Excel.Application")
        Else
            xlApp = CreateObject("Excel.Application")
        End If

        xlApp = CreateObject("Excel.Application")
        If xlApp IsNot Nothing Then
            xlApp.Workbooks.Add()
            xlSheet = xlApp.ActiveWorkbook.Worksheets.Add()
        End If
        If xlApp IsNot Nothing Then xlApp.Visible = True

        If xlSheet Is Nothing Then
            MessageBox.Show("Excel lässt sich nicht starten.", "Microsoft Excel", MessageBoxButtons.OK, MessageBoxIcon.Information)
            StartExcelFailed = True
        End If
    End Function
    Friend Sub Datagrid_SelectRows(ByVal DGridClick As DataGridView, ByVal DGridSelect As DataGridView, ByVal RowClick As Short, ByVal ColClick As Short, ByVal ColSelect As Short)

        'Markiert im DataGridView "DGridSelect" die ID-Werte, die im DataGridView "DGridClick" gewählt wurden.
        'Bei Gleichheit der Spalten werden RowClick und ColClick aus beiden Grids verglichen!
        'Der Selektierte Wert aus dem Grid "DGridClick" muss einmalig sein.

        DGridSelect.ClearSelection()

        Dim SelectedId As Short, Id As Short, SelPoint As Short, Position As Short

        If DGridClick(ColClick, RowClick).Value IsNot System.DBNull.Value Then
            ' The ID must fit into a Short, or the conversion overflows.
            SelectedId = CShort(DGridClick(ColClick, RowClick).Value)

            'Suchen wo im Grid "DGridSelect" die Werte übereinstimmen 
            For Id = 0 To DGridSelect.Rows.Count - 1
                If DGridSelect(ColSelect, Id).Value = SelectedId Then
                    DGridSelect.Rows(Id).Selected = True
                    ' Only the last matching row is kept for scrolling.
                    SelPoint = Id
                End If
            Next Id

            'Wenn das Datagrid manuel selektiert wird bis alles in Sichtweite
            Id = DGridSelect.FirstDisplayedScrollingRowIndex
            If Id >= 0 Then
                If SelPoint < Id Or SelPoint >= Id + DGridSelect.DisplayedRowCount(True) Then
                    ' Centres the last matched row in the view. With 10 rows displayed and a match
                    ' at row 50, row 45 becomes the first visible row. If nothing matched,
                    ' SelPoint stays 0 and the view goes to the top.
                    Position = CShort(SelPoint - (DGridSelect.DisplayedRowCount(True) / 2))
                    If Position < 0 Then Position = 0
                    DGridSelect.FirstDisplayedScrollingRowIndex = Position
                End If
            End If
        End If
    End Sub
    Friend Sub ExportDataGridToExcelSheet(ByVal DGridView As DataGridView, ByRef WS As Excel.Worksheet, ByVal HeadLine As String)
        'Schreibt ein Datagrid in ein WorkSheet
        'WS Muss beim Aufruf im Client existieren. NEW Excel.Worksheet

        Dim CountRows As Short, CountCols As Short, ControlPoint As Short = 0
        Dim RowOffset As Short = 0

        ' Finds the first run of four empty cells in column A. On an empty sheet RowOffset ends at
        ' 3: headline in row 2, column names in row 3, data from row 4, and row 1 stays blank. A
        ' second export appends below the filled block. Gaps of up to three empty cells in column
        ' A do not end the search.
        While ControlPoint < 4        'Zeilen überspringen bis in der ersten Spalte ein Wert vorhanden ist
            RowOffset += 1        'Offset für Text (Überschrift) und Leerzeile
            If CStr(WS.Cells(RowOffset, 1).value) = "" Then ControlPoint += 1 Else ControlPoint = 0
        End While
        RowOffset -= 1

        '### Überschrift aus Grid ausgeben
        WS.Cells(RowOffset - 1, 1) = HeadLine
        ' The headline is merged over columns A to J.
        With WS.Range(WS.Cells(RowOffset - 1, 1), WS.Cells(RowOffset - 1, 10))
            .Merge()
            .Font.Size = 14
        End With

        '### Spaltennamen aus Grid ausgeben
        For CountCols = 0 To DGridView.Columns.Count - 1
            WS.Cells(RowOffset, CountCols + 1) = DGridView.Columns(CountCols).HeaderText
        Next

        Dim StrValue As String

        '### Values  aus Grid ausgeben (Horizontale Reihenfolge)
        For CountRows = 0 To DGridView.Rows.Count - 1
            For CountCols = 0 To DGridView.Columns.Count - 1
                ' Concatenating with "" turns an empty cell value into an empty string.
                StrValue = "" & DGridView.Item(CountCols, CountRows).Value 'Achtung!! nicht verändern (geht auch als Integer)

                'Schreibt Negativen Werte generell in Roter Farbe
                If Val(StrValue) < 0 Then WS.Cells((CountRows + RowOffset) + 1, CountCols + 1).Font.ColorIndex = 3


                ''Formatieren der verschiedenen Spaltentypen  (Die letzte Spalte hat immer Edit = false als Platzhalter)
                If DGridView.Columns(CountCols).ValueType Is System.Type.GetType("System.Boolean") And StrValue <> "" Then           'Bool Format
                    If DGridView(CountCols, CountRows).Value Then 'Wert
                        StrValue = "ja"
                    Else
                        StrValue = "nein"
                    End If
                End If
                ' Only columns formatted "c" or "n1" are written as numbers, so Excel can
                ' calculate with them; all others stay text.
                If (DGridView.Columns(CountCols).DefaultCellStyle.Format = "c" Or DGridView.Columns(CountCols).DefaultCellStyle.Format = "n1") And StrValue <> "" Then  'Numerische Spalte
                    WS.Cells((CountRows + RowOffset) + 1, CountCols + 1) = CDec(StrValue)
                Else
                    WS.Cells((CountRows + RowOffset) + 1, CountCols + 1) = StrValue
                End If
            Next
        Next

        WS.Range(WS.Cells(RowOffset, 1), WS.Cells(DGridView.Rows.Count + RowOffset, DGridView.Columns.Count)).Font.Size = 12
        With WS.Range(WS.Cells(RowOffset, 1), WS.Cells(RowOffset, DGridView.Columns.Count))
            .HorizontalAlignment = HorizontalAlignment.Center
            .Font.Bold = True
        End With

        '################## Format der verschiedenen Spaltentypen
        ' Sheet column CountCols shows grid column CountCols - 1.
        For CountCols = 1 To DGridView.Columns.Count
            If DGridView.Columns(CountCols - 1).DefaultCellStyle.Format = "n1" Then WS.Range(WS.Cells(RowOffset + 1, CountCols), WS.Cells(RowOffset + DGridView.Rows.Count, CountCols)).NumberFormat = "###,###,##0.0"
            If DGridView.Columns(CountCols - 1).DefaultCellStyle.Format = "c" Then WS.Range(WS.Cells(RowOffset + 1, CountCols), WS.Cells(RowOffset + DGridView.Rows.Count, CountCols)).NumberFormat = "###,###,##0.00 $"
            If DGridView.Columns(CountCols - 1).ValueType Is System.Type.GetType("System.Boolean") Then           'Bool Format
                WS.Range(WS.Cells(RowOffset + 1, CountCols), WS.Cells(RowOffset + DGridView.Rows.Count, CountCols)).HorizontalAlignment = -4108 'xlCenter
            End If
        Next

        WS.Columns.AutoFit()
    End Sub
    Friend Function SaveNewCSVFileDialog() As String
        Dim SaveFileDlg As New SaveFileDialog

        SaveNewCSVFileDialog = ""
        SaveFileDlg.CheckFileExists = False
        SaveFileDlg.OverwritePrompt = True
        SaveFileDlg.Title = "Daten in neue CSV-Datei exportieren"
        SaveFileDlg.Filter = "Datei (*.CSV)|*.CSV|Alle Dateien|*.*"
        SaveFileDlg.InitialDirectory = PathName(GloDBLocalOrServer)
        If SaveFileDlg.ShowDialog = DialogResult.OK Then
            SaveNewCSVFileDialog = SaveFileDlg.FileName
            ' The CSV export appends to the file, so an existing file is deleted here after the
            ' overwrite prompt. An empty string is returned on cancel.
            If Dir(SaveNewCSVFileDialog) <> "" Then Kill(SaveNewCSVFileDialog)
        End If

    End Function

    Friend Sub ExportDataGridToCSVFile(ByVal DGridView As DataGridView, ByVal TextFileName As String, ByVal HeadLine As String)

        'Nach einem CSV-Standard wird eine ganz normale Textdatei gepsichert.
        'Dieser Standard sagt Trennzeichen" sind ein Semicolon und ein Doppelseiten = bei 0 wird kein Wert ausgegeben!

        Dim CountRows As Short, CountCols As Short

        'Spaltenzahl bestimmen
        Dim CountColSum As Short = DGridView.Columns.Count

        ' Without a file name nothing is written.
        If TextFileName = "" Then Exit Sub

        ' Opened in append mode with the shared encoding.
        Dim textFile As New System.IO.StreamWriter(TextFileName, True, GloEncoding)  'Encode Default in l_main

        '### Kopfzeile schreiben
        For CountCols = 0 To CountColSum - 1
            textFile.Write(GloCSVChar)
        Next
        textFile.WriteLine("")
        textFile.Write(HeadLine)
        For CountCols = 1 To CountColSum - 1
            textFile.Write(GloCSVChar)
        Next
        textFile.WriteLine("")

        '### Spaltennamen aus Grid ausgeben
        For CountCols = 0 To CountColSum - 1
            textFile.Write(DGridView.Columns(CountCols).HeaderText & GloCSVChar)
        Next
        textFile.WriteLine("")

        '### Values  aus Grid ausgeben (Horizontale Reihenfolge)
        For CountRows = 0 To DGridView.Rows.Count - 1
            For CountCols = 0 To CountColSum - 1
                textFile.Write(DGridView.Item(CountCols, CountRows).Value & GloCSVChar)
            Next
            textFile.WriteLine("")
        Next
        textFile.Close()

    End Sub

End Module
