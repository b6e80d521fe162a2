Imports System.Reflection
Imports ClosedXML.Excel

''' <summary>
''' Excel through its stand-in: a grid exported with its Excel button ends up as an .xlsx file in
''' Documents/CyviVan, and GAUDEAM's download is read cell by cell into the GAUDEAM table.
''' </summary>
Public Class ExcelTests

    ''' <summary>
    ''' Two log entries are written first so the Logbuch grid has rows to export. Every grid column
    ''' and row is then compared with the sheet, so this checks both the layout and the values.
    ''' </summary>
    Public Sub TestGridExcelButtonWritesXlsx()
        InMain(Sub()
                   NewFileDatabase()
                   LogbuchWrite("Mitglieder", "N", 1, "Müller, Hans", "Ort", "", "Bonn")
                   LogbuchWrite("Mitglieder", "K", 2, "Schmidt, Karl", "Postleitzahl", "07743", "53111")
                   Dim Folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "CyviVan")
                   ' These are the workbooks that existed before the click. WaitForSheet ignores
                   ' them, so only a file written by this export can satisfy the wait. If the
                   ' folder does not exist yet, the list is empty.
                   Dim Before = If(Directory.Exists(Folder), Directory.GetFiles(Folder, "*.xlsx"), {})
                   CallMain("Logbuch", "Logbuch")
                   ' This takes the last record grid in Application.OpenForms, which is the one
                   ' just opened by CallMain even if another grid is still open.
                   Dim Frm = Application.OpenForms.OfType(Of frm_RecordsGrid)().Last()
                   ' The CSV box is cleared before the click because the test waits for an .xlsx
                   ' file and would time out if none came.
                   Frm.MyGridRecord.checkCSV.Checked = False
                   Frm.MyGridRecord.btnExcel.PerformClick()
                   ' This blocks until a new workbook containing a sheet named Logbuch appears, or
                   ' throws after 10 seconds.
                   Dim Sheet = WaitForSheet(Folder, Before, "Logbuch")
                   Dim Grid = Frm.MyGridRecord.DataGrid
                   Check.IsTrue(Grid.Rows.Count > 0, "log rows")
                   ' An empty sheet gets the headline in row 2, the column names in row 3, the values below.
                   Check.AreEqual("" & Frm.MyGridRecord.MyHeadline, Sheet.Cell(2, 1).GetString(), "headline")
                   ' Grid column C maps to sheet column C+1 because sheet columns start at 1. Grid
                   ' row R maps to sheet row 4+R, so grid cell (0,0) is checked against sheet cell
                   ' A4.
                   For C = 0 To Grid.Columns.Count - 1
                       Check.AreEqual(Grid.Columns(C).HeaderText, Sheet.Cell(3, C + 1).GetString(), "header " & C)
                       For R = 0 To Grid.Rows.Count - 1
                           ' As in Excel, a text that reads as a number is a number ("07743" is 7743).
                           Dim Want = "" & Grid(C, R).Value, Cell = Sheet.Cell(4 + R, C + 1)
                           ' For number cells the grid text is converted with CDbl, so "07743"
                           ' compares as 7743. A grid text that cannot be converted throws instead
                           ' of failing the check.
                           If Cell.DataType = XLDataType.Number Then
                               Check.AreEqual(CDbl(Want), Cell.GetDouble(), "number " & R & "," & C)
                           Else
                               ' CellText returns "" for an empty cell, so a blank grid value
                               ' matches a cell the export left empty.
                               Check.AreEqual(Want, CellText(Cell), "cell " & R & "," & C)
                           End If
                       Next
                   Next
                   ' The grid is closed so that later tests which look up an open grid with
                   ' Single() find exactly one.
                   Frm.Close()
               End Sub)
    End Sub

    ''' <summary>Datei > Daten exportieren, Haushaltsplan to Excel: a sum row "#" without a number of
    ''' rows gets its subtotal and the sheet is written.</summary>
    Public Sub TestHaushaltsplanExportWithPlainSumRow()
        InMain(Sub()
                   NewFileDatabase()
                   AsAfterOpen()
                   ' Renaming the Rundschreiben position gives it a name that starts with "#" and
                   ' carries no row count. That is the case this test covers.
                   GloADOConn.Execute("UPDATE [Position] SET NameI = '#Summe' WHERE NameI = 'Rundschreiben'")
                   Dim Folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "CyviVan")
                   Dim Before = If(Directory.Exists(Folder), Directory.GetFiles(Folder, "*.xlsx"), {})
                   myfrmMain_Start.ExportMenu.PerformClick()
                   Dim Frm = Application.OpenForms.OfType(Of frmDatei_DatenExport)().Single()
                   ' radHP selects the Haushaltsplan and radDFormXLS selects Excel output.
                   Frm.radHP.Checked = True
                   Frm.radDFormXLS.Checked = True
                   ' Answering collects the text of every message box raised by OK. Any message at
                   ' all fails the next check, and the message is shown in the failure text.
                   Dim Shown = Answering(Sub() Frm.btnOK.Button1.PerformClick())
                   Check.AreEqual("", String.Join(vbLf, Shown), "messages")
                   Dim Sheet = WaitForSheet(Folder, Before, "Haushaltsplan")
                   ' The subtotal is looked for two columns to the right of the "#Summe" cell,
                   ' wherever that row ends up on the sheet.
                   Check.IsTrue(Sheet.CellsUsed().Any(Function(C) C.GetString() = "#Summe" AndAlso C.CellRight(2).HasFormula), "sum row with its subtotal")
                   Frm.Close()
               End Sub)
    End Sub

    ''' <summary>
    ''' The workbook is built in code. Its three sheets are joined by the ID column, and only person
    ''' 101 is expected in the result. Person 102 has the status Aktiver, and person 103 is marked
    ''' "ja" under Verstorben? and has no Bundesdaten row.
    ''' </summary>
    Public Sub TestGaudeamImportReadsWorkbookIntoGaudeam()
        Dim Dir = TempDir()
        Dim File = Path.Combine(Dir, "Alles.xlsx")
        Using Book As New XLWorkbook()
            Dim P = Book.Worksheets.Add("Persönliche Daten")
            Fill(P, {"ID", "Anzeigename", "Nachname", "Vorname", "Geburtstag", "Verstorben?"},
                 {101, "Müller Bonn 1985", "Müller", "Hans", #2/1/1960#, ""},
                 {102, "Schmidt Jena 1990", "Schmidt", "Karl", #3/4/1970#, ""},
                 {103, "Alt Halle 1950", "Alt", "Otto", #5/6/1930#, "ja"})
            Dim B = Book.Worksheets.Add("Bundesdaten")
            ' The filler headers C to K keep Status, Mitglied seit and Datum der Philistrierung at
            ' sheet columns 6, 12 and 13.
            Fill(B, {"ID", "Verbindung", "C", "D", "E", "Status", "G", "H", "I", "J", "K", "Mitglied seit", "Datum der Philistrierung"},
                 {101, "Bonn", "", "", "", "Philister", "", "", "", "", "", "", #7/8/1990#},
                 {102, "Jena", "", "", "", "Aktiver", "", "", "", "", "", "", ""})
            Dim A = Book.Worksheets.Add("Adressen")
            Fill(A, {"ID", "Straße und Hausnummer", "Postleitzahl", "Ort", "Land", "Telefon privat"},
                 {101, "Hauptstr. 1", "53111", "Bonn", "DE", "+49 228 123"},
                 {102, "Markt 2", "07743", "Jena", "DE", ""})
            Book.SaveAs(File)
        End Using

        ' GAUDEAM's import is for the fraternity layout of Mitglieder (Leibbursch, Aktivität).
        GloWingolf = True
        Try
            InMain(Sub()
                       NewFileDatabase()
                       Dim Frm As New frmDatei_Gaudeam
                       Frm.Show()
                       Frm.CheckPhilisterverein.Checked = False
                       ' ChooseFile answers the open-file dialog with the workbook and collects
                       ' any message boxes shown while reading.
                       Dim Shown = ChooseFile(Frm.OpenFileDialogExcel, File, Sub() Frm.btnReadFileA.PerformClick())
                       Check.AreEqual("", String.Join(vbLf, Shown), "messages")

                       Dim Rs As New ADODB.Recordset
                       DBOpenADODBRecordSet(False, GloADOConn, Rs, "SELECT * FROM GAUDEAM", False)
                       Check.AreEqual(1, CInt(Rs.RecordCount), "only the Philister without 'Mitglied seit' stays")
                       Check.AreEqual(101, CInt(Rs.Fields("ID").Value), "ID")
                       Check.AreEqual("Müller", Rs.Fields("Nachname").Value, "Nachname")
                       Check.AreEqual("Hans", Rs.Fields("Vorname").Value, "Vorname")
                       Check.AreEqual(#2/1/1960#, CDate(Rs.Fields("Geburtstag").Value), "Geburtstag")
                       ' The expected value is the Anzeigename "Müller Bonn 1985" with its leading
                       ' surname removed.
                       Check.AreEqual("Bonn 1985", Rs.Fields("Aktivität").Value, "Aktivität from column 2")
                       Check.AreEqual(#7/8/1990#, CDate(Rs.Fields("Eintritt").Value), "Eintritt from Philistrierung")
                       Check.AreEqual("Hauptstr. 1", Rs.Fields("Straße").Value, "Straße")
                       Check.AreEqual("Bonn", Rs.Fields("Ort").Value, "Ort")
                       ' The stored phone number "+49 228 123" is expected back with the country
                       ' code replaced by a leading 0.
                       Check.AreEqual("0228 123", Rs.Fields("Telefon").Value, "Telefon without +49")
                       Rs.Close()
                       Frm.Close()
                   End Sub)
        Finally
            GloWingolf = False
        End Try
    End Sub

    ' Header and rows into a sheet.
    Private Shared Sub Fill(Sheet As IXLWorksheet, Header() As String, ParamArray Rows()() As Object)
        ' The header goes into row 1 and the data rows follow from row 2. For example, Rows(0)(0)
        ' lands in cell A2.
        For C = 0 To Header.Length - 1
            Sheet.Cell(1, C + 1).SetValue(Header(C))
        Next
        For R = 0 To Rows.Length - 1
            For C = 0 To Rows(R).Length - 1
                ' Strings are written with SetValue and empty strings are skipped, so those cells
                ' stay empty. Other values, such as integers and dates, are assigned to Value
                ' directly.
                If TypeOf Rows(R)(C) Is String Then
                    If Rows(R)(C) <> "" Then Sheet.Cell(R + 2, C + 1).SetValue(CStr(Rows(R)(C)))
                Else
                    Sheet.Cell(R + 2, C + 1).Value = Rows(R)(C)
                End If
            Next
        Next
    End Sub

    Private Shared Function CellText(Cell As IXLCell) As String
        ' An empty cell gives "", so it compares equal to an empty grid value. Any other cell
        ' gives its value converted with CStr.
        If Cell.IsEmpty() Then Return ""
        Return CStr(Cell.Value)
    End Function

    ' Lets the program wait (its timers run) until a new workbook with the named sheet is saved.
    Private Shared Function WaitForSheet(Folder As String, Before() As String, SheetName As String) As IXLWorksheet
        ' The loop polls every 20 ms and calls DoEvents, so the program's message loop and timers
        ' keep running while the export finishes.
        Dim Watch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            If Directory.Exists(Folder) Then
                ' New files are found by path, so a workbook overwritten under a name already in
                ' Before is not picked up.
                For Each F In Directory.GetFiles(Folder, "*.xlsx").Except(Before)
                    Try
                        Dim Book As New XLWorkbook(F)
                        Dim Sheet As IXLWorksheet = Nothing
                        ' A file that cannot be opened yet raises an IOException, which is
                        ' swallowed so the file is tried again on the next round.
                        If Book.Worksheets.TryGetWorksheet(SheetName, Sheet) Then Return Sheet
                    Catch ex As IOException
                    End Try
                Next
            End If
        Loop While Watch.ElapsedMilliseconds < 10000
        Throw New Exception("no new workbook with sheet " & SheetName & " in " & Folder)
    End Function

    ' Runs body while answering the file dialog (Mono's own dialog form) with the given file and
    ' each message box with OK; returns the message boxes' texts.
    Private Shared Function ChooseFile(Dialog As FileDialog, File As String, body As Action) As List(Of String)
        ' Chosen makes sure the file is picked only once, even if the dialog form stays visible
        ' for several ticks.
        Dim Shown As New List(Of String), Chosen As Boolean
        Ticking(Sub()
                    ' The dialog's window is read from the private "form" field of CommonDialog.
                    ' It is Nothing or hidden until the dialog is actually showing.
                    Dim Form As Form = GetType(CommonDialog).GetField("form", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Dialog)
                    If Not Chosen AndAlso Form IsNot Nothing AndAlso Form.Visible Then
                        Chosen = True
                        ChooseInFileDialog(Dialog, File)
                    End If
                    ' ToList copies the matching forms first, because setting DialogResult closes
                    ' a box and would change OpenForms during the loop. Only boxes with no result
                    ' yet are taken, so each box is recorded once.
                    For Each Box In Application.OpenForms.Cast(Of Form)().Where(Function(F) F.GetType().Name = "MessageBoxForm" AndAlso F.DialogResult = DialogResult.None).ToList()
                        ' Each entry is stored as caption|text. The message text comes from the
                        ' form's private msgbox_text field.
                        Shown.Add(Box.Text & "|" & CStr(Box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Box)))
                        Box.DialogResult = DialogResult.OK
                    Next
                End Sub, body)
        Return Shown
    End Function
End Class
