' Stands in for Microsoft Excel driven through Microsoft.Office.Interop.Excel (a host program, no
' COM here), and for the namespace Microsoft.Office.Core that frmKB_Statistik imports.
' Only the members the program calls, doing the real work on real workbooks through the package
' ClosedXML: cells hold real values, styles and formulas, Workbooks.Open reads an .xlsx file.
' CreateObject("Excel.Application") finds Application by its ProgId attribute (Mono's run-time
' library looks through the program's assemblies for it). While the application is visible, each
' new workbook is written, a moment after every change, to Documents/CyviVan/MappeN.xlsx, the
' file the user opens in place of Excel's window. Range.Copy puts the cells on the clipboard as
' tab-separated text and PasteSpecial puts the clipboard's text back into cells.
' ExcelStubFiles.ReadWorkbook reads a workbook's sheets as tables for the ADODB/OleDb stand-ins.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports ClosedXML.Excel

Namespace Global.Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Private ReadOnly myWorkbooks As Workbooks
        Private myVisible As Boolean
        Private WithEvents SaveTimer As System.Windows.Forms.Timer

        Public Sub New()
            myWorkbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return myWorkbooks
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return myWorkbooks.Active
            End Get
        End Property

        ''' <summary>Visible shows the new workbooks as files in Documents/CyviVan.</summary>
        Public Property Visible As Boolean
            Get
                Return myVisible
            End Get
            Set(value As Boolean)
                myVisible = value
                If value Then
                    If SaveTimer Is Nothing Then SaveTimer = New System.Windows.Forms.Timer With {.Interval = 300}
                    SaveShown()
                End If
            End Set
        End Property

        Public Sub Quit()
            If myVisible Then SaveShown()
            If SaveTimer IsNot Nothing Then SaveTimer.Dispose()
            SaveTimer = Nothing
            myWorkbooks.CloseAll()
        End Sub

        ''' <summary>A cell changed: while visible, the file follows once the program waits again.</summary>
        Friend Sub Changed()
            If myVisible AndAlso SaveTimer IsNot Nothing Then
                SaveTimer.Stop()
                SaveTimer.Start()
            End If
        End Sub

        Private Sub SaveTimer_Tick(sender As Object, e As EventArgs) Handles SaveTimer.Tick
            SaveTimer.Stop()
            SaveShown()
        End Sub

        Private Sub SaveShown()
            For Each Wb As Workbook In myWorkbooks.All
                Wb.SaveShown()
            Next
        End Sub
    End Class

    Public Class Workbooks
        Private Shared BookCounter As Integer
        Private ReadOnly App As Application
        Private ReadOnly Books As New List(Of Workbook)
        Friend Active As Workbook

        Friend Sub New(App As Application)
            Me.App = App
        End Sub

        Friend ReadOnly Property All As List(Of Workbook)
            Get
                Return Books
            End Get
        End Property

        ''' <summary>A new workbook "MappeN" with one sheet "Tabelle1", as a German Excel makes it.</summary>
        Public Function Add() As Workbook
            BookCounter += 1
            Dim Xl As New XLWorkbook()
            Xl.Worksheets.Add("Tabelle1")
            Return Adding(New Workbook(App, Xl, "Mappe" & BookCounter, Nothing))
        End Function

        Public Function Open(Filename As String) As Workbook
            Return Adding(New Workbook(App, New XLWorkbook(Filename), Path.GetFileName(Filename), Filename))
        End Function

        Private Function Adding(Wb As Workbook) As Workbook
            Books.Add(Wb)
            Active = Wb
            Return Wb
        End Function

        Friend Sub CloseAll()
            For Each Wb In Books
                Wb.Book.Dispose()
            Next
            Books.Clear()
            Active = Nothing
        End Sub
    End Class

    Public Class Workbook
        Friend ReadOnly App As Application
        Friend ReadOnly Book As XLWorkbook
        Friend ReadOnly BookName As String
        Private ReadOnly SourceFile As String
        Private ReadOnly mySheets As Sheets
        Private ShownFile As String
        Private Changes As Integer = 1, SavedChanges As Integer

        Friend Sub New(App As Application, Book As XLWorkbook, BookName As String, SourceFile As String)
            Me.App = App
            Me.Book = Book
            Me.BookName = BookName
            Me.SourceFile = SourceFile
            mySheets = New Sheets(Me)
        End Sub

        Public ReadOnly Property Sheets As Sheets
            Get
                Return mySheets
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return mySheets
            End Get
        End Property

        Friend Sub Changed()
            Changes += 1
            App.Changed()
        End Sub

        ''' <summary>Writes a new workbook with changes to the next free Documents/CyviVan/MappeN.xlsx.</summary>
        Friend Sub SaveShown()
            If SourceFile IsNot Nothing Or Changes = SavedChanges Then Exit Sub
            If ShownFile Is Nothing Then
                Dim Folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "CyviVan")
                Directory.CreateDirectory(Folder)
                Dim Number As Integer = CInt(Mid(BookName, 6))
                Do
                    ShownFile = Path.Combine(Folder, "Mappe" & Number & ".xlsx")
                    Number += 1
                Loop While File.Exists(ShownFile)
            End If
            Book.SaveAs(ShownFile)
            SavedChanges = Changes
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly Wb As Workbook
        Private ReadOnly Wrappers As New Dictionary(Of IXLWorksheet, Worksheet)
        Private ActiveSheet As IXLWorksheet
        Private SheetCounter As Integer

        Friend Sub New(Wb As Workbook)
            Me.Wb = Wb
            SheetCounter = Wb.Book.Worksheets.Count
            If SheetCounter > 0 Then ActiveSheet = Wb.Book.Worksheet(1)
        End Sub

        ''' <summary>A sheet by its position (from 1) or its name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                Dim Ws As IXLWorksheet = Nothing
                If TypeOf Index Is String Then
                    If Not Wb.Book.Worksheets.TryGetWorksheet(CStr(Index), Ws) Then Throw New COMException("Index außerhalb des gültigen Bereichs", &H8002000B)
                Else
                    If CInt(Index) < 1 Or CInt(Index) > Wb.Book.Worksheets.Count Then Throw New COMException("Index außerhalb des gültigen Bereichs", &H8002000B)
                    Ws = Wb.Book.Worksheet(CInt(Index))
                End If
                Return Wrap(Ws)
            End Get
        End Property

        ''' <summary>A new sheet "TabelleN" before the active one; it becomes the active sheet.</summary>
        Public Function Add() As Object
            Dim Name As String
            Do
                SheetCounter += 1
                Name = "Tabelle" & SheetCounter
            Loop While Wb.Book.Worksheets.Contains(Name)
            Dim Position As Integer = If(ActiveSheet Is Nothing, 1, ActiveSheet.Position)
            ActiveSheet = Wb.Book.Worksheets.Add(Name, Position)
            Wb.Changed()
            Return Wrap(ActiveSheet)
        End Function

        Private Function Wrap(Ws As IXLWorksheet) As Worksheet
            If Not Wrappers.ContainsKey(Ws) Then Wrappers(Ws) = New Worksheet(Wb, Ws)
            Return Wrappers(Ws)
        End Function
    End Class

    Public Class Worksheet
        Friend ReadOnly Wb As Workbook
        Friend ReadOnly Sheet As IXLWorksheet

        Friend Sub New(Wb As Workbook, Sheet As IXLWorksheet)
            Me.Wb = Wb
            Me.Sheet = Sheet
        End Sub

        Public Property Name As String
            Get
                Return Sheet.Name
            End Get
            Set(value As String)
                Sheet.Name = value
                Wb.Changed()
            End Set
        End Property

        Public Property Visible As XlSheetVisibility
            Get
                Return If(Sheet.Visibility = XLWorksheetVisibility.Visible, XlSheetVisibility.xlSheetVisible, 0)
            End Get
            Set(value As XlSheetVisibility)
                Sheet.Visibility = If(value = XlSheetVisibility.xlSheetVisible, XLWorksheetVisibility.Visible, XLWorksheetVisibility.Hidden)
                Wb.Changed()
            End Set
        End Property

        ''' <summary>All cells of the sheet; Cells(row, column) is one of them.</summary>
        Public ReadOnly Property Cells As Global.Microsoft.Office.Interop.Excel.Range
            Get
                Return New Global.Microsoft.Office.Interop.Excel.Range(Me, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber)
            End Get
        End Property

        Public ReadOnly Property Columns As Global.Microsoft.Office.Interop.Excel.Range
            Get
                Return Cells
            End Get
        End Property

        ''' <summary>The block spanned by two cells (or one cell).</summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Global.Microsoft.Office.Interop.Excel.Range
            Get
                Dim A As Global.Microsoft.Office.Interop.Excel.Range = Cell1
                Dim B As Global.Microsoft.Office.Interop.Excel.Range = If(Cell2, Cell1)
                Return New Global.Microsoft.Office.Interop.Excel.Range(Me, Math.Min(A.Row1, B.Row1), Math.Min(A.Col1, B.Col1), Math.Max(A.Row2, B.Row2), Math.Max(A.Col2, B.Col2))
            End Get
        End Property
    End Class

    Public Class Range
        Friend ReadOnly Ws As Worksheet
        Friend ReadOnly Row1, Col1, Row2, Col2 As Integer

        ' What the last Copy put on the clipboard, with its typed values and number formats.
        Private Shared CopiedText As String
        Private Shared CopiedValues(,) As Object
        Private Shared CopiedFormats(,) As String

        Friend Sub New(Ws As Worksheet, Row1 As Integer, Col1 As Integer, Row2 As Integer, Col2 As Integer)
            Me.Ws = Ws
            Me.Row1 = Row1 : Me.Col1 = Col1 : Me.Row2 = Row2 : Me.Col2 = Col2
        End Sub

        Private ReadOnly Property Block As IXLRange
            Get
                Return Ws.Sheet.Range(Row1, Col1, Row2, Col2)
            End Get
        End Property

        ''' <summary>Item(row, column) is a cell counted from this range's top left; setting it sets its value.</summary>
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                If ColumnIndex Is Nothing Then
                    Dim Width As Integer = Col2 - Col1 + 1
                    Dim N As Integer = CInt(RowIndex) - 1
                    Return CellAt(Row1 + N \ Width, Col1 + N Mod Width)
                End If
                Return CellAt(Row1 + CInt(RowIndex) - 1, Col1 + CInt(ColumnIndex) - 1)
            End Get
            Set(value As Object)
                CType(Item(RowIndex, ColumnIndex), Global.Microsoft.Office.Interop.Excel.Range).Value = value
            End Set
        End Property

        Private Function CellAt(Row As Integer, Col As Integer) As Global.Microsoft.Office.Interop.Excel.Range
            Return New Global.Microsoft.Office.Interop.Excel.Range(Ws, Row, Col, Row, Col)
        End Function

        ''' <summary>The top left cell's value: Nothing when empty, else String, Double, Boolean or Date.</summary>
        Public Property Value As Object
            Get
                Return CellValue(Ws.Sheet.Cell(Row1, Col1))
            End Get
            Set(value As Object)
                For R As Integer = Row1 To Row2
                    For C As Integer = Col1 To Col2
                        SetCell(Ws.Sheet.Cell(R, C), value)
                    Next
                Next
                Ws.Wb.Changed()
            End Set
        End Property

        Friend Shared Function CellValue(Cell As IXLCell) As Object
            If Not Cell.HasFormula AndAlso Cell.GetString() = "" Then Return Nothing
            Return Cell.Value
        End Function

        ' As in Excel, a text that reads as a number or a date (in the current culture's form) or
        ' that starts with "=" becomes a number, a date or a formula; other texts stay texts.
        Private Shared Sub SetCell(Cell As IXLCell, Value As Object)
            Dim Number As Double, Day As Date
            If Value Is Nothing OrElse TypeOf Value Is DBNull OrElse (TypeOf Value Is String AndAlso CStr(Value) = "") Then
                Cell.Clear(XLClearOptions.Contents)
            ElseIf TypeOf Value Is String Then
                Dim Text As String = CStr(Value)
                Dim Sep As String = Regex.Escape(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DateSeparator)
                If Text.StartsWith("=") AndAlso Text.Length > 1 Then
                    Cell.FormulaA1 = Text
                ElseIf Double.TryParse(Text, Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, Number) Then
                    Cell.Value = Number
                ElseIf Regex.IsMatch(Text, "^\d{1,4}" & Sep & "\d{1,2}" & Sep & "\d{1,4}( \d{1,2}:\d{2}(:\d{2})?)?$") AndAlso Date.TryParse(Text, Day) Then
                    Cell.Value = Day
                Else
                    Cell.SetValue(Of String)(Text)
                End If
            Else
                Cell.Value = Value
            End If
        End Sub

        ''' <summary>A value as the clipboard or a text column shows it (numbers and dates in the current culture).</summary>
        Friend Shared Function CellText(Value As Object) As String
            If Value Is Nothing Then Return ""
            Return CStr(Value)
        End Function

        ''' <summary>A formula in A1 form, or in R1C1 form (R[-1]C) as Excel also takes it.</summary>
        Public Property Formula As Object
            Get
                Return "=" & Ws.Sheet.Cell(Row1, Col1).FormulaA1
            End Get
            Set(value As Object)
                Dim Text As String = CStr(value)
                For R As Integer = Row1 To Row2
                    For C As Integer = Col1 To Col2
                        If Regex.IsMatch(Text, "(R|C)\[-?\d+\]|R-?\d+C-?\d+") Then
                            Ws.Sheet.Cell(R, C).FormulaR1C1 = Text
                        Else
                            Ws.Sheet.Cell(R, C).FormulaA1 = Text
                        End If
                    Next
                Next
                Ws.Wb.Changed()
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        ''' <summary>Excel's xlHAlign values (-4108 centre, -4131 left, -4152 right) or 1 to 4.</summary>
        Public Property HorizontalAlignment As Object
            Get
                Return Block.Style.Alignment.Horizontal
            End Get
            Set(value As Object)
                Dim A As XLAlignmentHorizontalValues
                Select Case CInt(value)
                    Case -4108, 3 : A = XLAlignmentHorizontalValues.Center
                    Case -4131, 2 : A = XLAlignmentHorizontalValues.Left
                    Case -4152, 4 : A = XLAlignmentHorizontalValues.Right
                    Case Else : A = XLAlignmentHorizontalValues.General
                End Select
                Block.Style.Alignment.Horizontal = A
                Ws.Wb.Changed()
            End Set
        End Property

        Public Property NumberFormat As Object
            Get
                Return Ws.Sheet.Cell(Row1, Col1).Style.NumberFormat.Format
            End Get
            Set(value As Object)
                Block.Style.NumberFormat.Format = CStr(value)
                Ws.Wb.Changed()
            End Set
        End Property

        Public Sub Merge()
            Block.Merge()
            Ws.Wb.Changed()
        End Sub

        ''' <summary>Fits the widths of the columns that hold cells.</summary>
        Public Sub AutoFit()
            Ws.Sheet.ColumnsUsed().AdjustToContents()
            Ws.Wb.Changed()
        End Sub

        Public Sub [Select]()
            Block.Select()
        End Sub

        ''' <summary>Puts the cells on the clipboard as tab-separated text, one line per row.</summary>
        Public Sub Copy()
            Dim Rows As Integer = Row2 - Row1 + 1, Cols As Integer = Col2 - Col1 + 1
            Dim Lines As New List(Of String)
            ReDim CopiedValues(Rows - 1, Cols - 1)
            ReDim CopiedFormats(Rows - 1, Cols - 1)
            For R As Integer = 0 To Rows - 1
                Dim Line As New List(Of String)
                For C As Integer = 0 To Cols - 1
                    Dim Cell As IXLCell = Ws.Sheet.Cell(Row1 + R, Col1 + C)
                    CopiedValues(R, C) = CellValue(Cell)
                    CopiedFormats(R, C) = Cell.Style.NumberFormat.Format
                    Line.Add(CellText(CopiedValues(R, C)))
                Next
                Lines.Add(String.Join(vbTab, Line))
            Next
            CopiedText = String.Join(vbCrLf, Lines) & vbCrLf
            System.Windows.Forms.Clipboard.SetText(CopiedText)
        End Sub

        ''' <summary>Puts the clipboard's tab-separated text into the cells from the top left on;
        ''' after this program's own Copy the cells get the copied values and number formats.</summary>
        Public Sub PasteSpecial(Optional Paste As XlPasteType = XlPasteType.xlPasteAll, Optional Operation As XlPasteSpecialOperation = XlPasteSpecialOperation.xlPasteSpecialOperationNone)
            Dim Text As String = System.Windows.Forms.Clipboard.GetText()
            If Text = CopiedText AndAlso CopiedValues IsNot Nothing Then
                For R As Integer = 0 To CopiedValues.GetUpperBound(0)
                    For C As Integer = 0 To CopiedValues.GetUpperBound(1)
                        Dim Cell As IXLCell = Ws.Sheet.Cell(Row1 + R, Col1 + C)
                        SetCell(Cell, CopiedValues(R, C))
                        Cell.Style.NumberFormat.Format = CopiedFormats(R, C)
                    Next
                Next
            Else
                Dim Lines() As String = Text.TrimEnd(vbCr, vbLf).Split({vbCrLf, vbLf}, StringSplitOptions.None)
                For R As Integer = 0 To Lines.Length - 1
                    Dim Fields() As String = Lines(R).Split(vbTab)
                    For C As Integer = 0 To Fields.Length - 1
                        SetCell(Ws.Sheet.Cell(Row1 + R, Col1 + C), Fields(C))
                    Next
                Next
            End If
            Ws.Wb.Changed()
        End Sub

        Friend Sub Styled()
            Ws.Wb.Changed()
        End Sub

        Friend ReadOnly Property Style As IXLStyle
            Get
                Return Block.Style
            End Get
        End Property
    End Class

    Public Class Font
        Private ReadOnly Rng As Range

        Friend Sub New(Rng As Range)
            Me.Rng = Rng
        End Sub

        Public Property Size As Object
            Get
                Return Rng.Style.Font.FontSize
            End Get
            Set(value As Object)
                Rng.Style.Font.FontSize = CDbl(value)
                Rng.Styled()
            End Set
        End Property

        Public Property Bold As Object
            Get
                Return Rng.Style.Font.Bold
            End Get
            Set(value As Object)
                Rng.Style.Font.Bold = CBool(value)
                Rng.Styled()
            End Set
        End Property

        ''' <summary>Excel's palette index: 1 black, 2 white, 3 red, 4 green, 5 blue, 6 yellow...
        ''' (the file's indexed colours 8 on).</summary>
        Public Property ColorIndex As Object
            Get
                Return Rng.Style.Font.FontColor.Indexed - 7
            End Get
            Set(value As Object)
                Rng.Style.Font.FontColor = XLColor.FromIndex(CInt(value) + 7)
                Rng.Styled()
            End Set
        End Property
    End Class

    Public Class Interior
        Private ReadOnly Rng As Range

        Friend Sub New(Rng As Range)
            Me.Rng = Rng
        End Sub

        ''' <summary>An RGB value as Excel gives it: red + green * 256 + blue * 65536.</summary>
        Public Property Color As Object
            Get
                Dim C As System.Drawing.Color = Rng.Style.Fill.BackgroundColor.Color
                Return C.R + C.G * 256 + C.B * 65536
            End Get
            Set(value As Object)
                Dim V As Integer = CInt(value)
                Rng.Style.Fill.PatternType = XLFillPatternValues.Solid
                Rng.Style.Fill.BackgroundColor = XLColor.FromArgb(V And &HFF, (V >> 8) And &HFF, (V >> 16) And &HFF)
                Rng.Styled()
            End Set
        End Property
    End Class

    Public Enum XlPasteType
        xlPasteAll = -4104
    End Enum

    Public Enum XlPasteSpecialOperation
        xlPasteSpecialOperationNone = -4142
    End Enum

    Public Enum XlSheetVisibility
        xlSheetVisible = -1
    End Enum

End Namespace

Namespace Global.Microsoft.Office.Core
    ''' <summary>Nothing of Office's shared library is used; this only gives the namespace that
    ''' frmKB_Statistik imports.</summary>
    Friend NotInheritable Class OfficeCorePlaceholder
    End Class
End Namespace

' In the global namespace, so that the stand-ins in Global.ADODB and Global.System.Data.OleDb find it plainly.
Namespace Global
    ''' <summary>Reads a workbook file for the stand-ins of ADODB and OleDb (Excel connection strings).</summary>
    Friend Module ExcelStubFiles
        ''' <summary>One DataTable per sheet, named as the sheet; the first row gives the column
        ''' names (an empty one becomes F1, F2... as with Jet), the rows below are the records. A
        ''' column whose cells are all numbers, all dates or all truth values gets that type, any
        ''' other a String type; empty cells are DBNull.</summary>
        Friend Function ReadWorkbook(path As String) As System.Data.DataSet
            Dim Result As New System.Data.DataSet(System.IO.Path.GetFileNameWithoutExtension(path))
            Using Book As New XLWorkbook(path)
                For Each Sheet As IXLWorksheet In Book.Worksheets
                    Dim Table As New System.Data.DataTable(Sheet.Name)
                    Result.Tables.Add(Table)
                    Dim Used As IXLRange = Sheet.RangeUsed()
                    If Used Is Nothing Then Continue For
                    Dim FirstRow As Integer = Used.RangeAddress.FirstAddress.RowNumber
                    Dim LastRow As Integer = Used.RangeAddress.LastAddress.RowNumber
                    Dim FirstCol As Integer = Used.RangeAddress.FirstAddress.ColumnNumber
                    Dim LastCol As Integer = Used.RangeAddress.LastAddress.ColumnNumber
                    For C As Integer = FirstCol To LastCol
                        Dim Values As New List(Of Object)
                        For R As Integer = FirstRow + 1 To LastRow
                            Values.Add(Global.Microsoft.Office.Interop.Excel.Range.CellValue(Sheet.Cell(R, C)))
                        Next
                        Dim Types = Values.Where(Function(V) V IsNot Nothing).Select(Function(V) V.GetType()).Distinct().ToList()
                        Dim ColName As String = Global.Microsoft.Office.Interop.Excel.Range.CellText(Global.Microsoft.Office.Interop.Excel.Range.CellValue(Sheet.Cell(FirstRow, C)))
                        If ColName = "" Then ColName = "F" & (C - FirstCol + 1)
                        Dim Unique As String = ColName, N As Integer = 1
                        While Table.Columns.Contains(Unique)
                            N += 1
                            Unique = ColName & N
                        End While
                        Table.Columns.Add(Unique, If(Types.Count = 1, Types(0), GetType(String)))
                    Next
                    For R As Integer = FirstRow + 1 To LastRow
                        Dim Row As System.Data.DataRow = Table.NewRow()
                        For C As Integer = FirstCol To LastCol
                            Dim V As Object = Global.Microsoft.Office.Interop.Excel.Range.CellValue(Sheet.Cell(R, C))
                            If V Is Nothing Then
                                Row(C - FirstCol) = DBNull.Value
                            ElseIf Table.Columns(C - FirstCol).DataType Is GetType(String) Then
                                Row(C - FirstCol) = Global.Microsoft.Office.Interop.Excel.Range.CellText(V)
                            Else
                                Row(C - FirstCol) = V
                            End If
                        Next
                        Table.Rows.Add(Row)
                    Next
                Next
            End Using
            Return Result
        End Function
    End Module
End Namespace
