' Draws text and values on a page during a PrintPage event, using a cursor (PosX, PosY) that each
' Print call moves to the right. When PrintToFile is set, it also buffers every printed item so
' FileWrite can turn the items into fixed-width text rows. The caller must set e and MyDoc before
' measuring or printing, because character size, line height and page size come from them. OType
' and TAlign choose the format and alignment of the next Print, and RectW and RectH fix the cell
' size. For file output the order of calls is FileOpen, then printing, then FileWrite, then
' FileClose.
Imports System.IO
Imports System.Drawing.Printing
Public Class clsPrintText
    'Hilfsmodul für Druckroutinen

    Public e As System.Drawing.Printing.PrintPageEventArgs
    Public MyDoc As System.Drawing.Printing.PrintDocument
    Private MyContinuePrint, MyPrintToFile As Boolean
    Private MyFont As System.Drawing.Font
    Private MyFStyle As System.Drawing.FontStyle
    Private MyDrawRect As System.Drawing.RectangleF
    Private MySForm As New StringFormat
    Private MyPosX, MyPosY, MyRectH, MyRectW As Short
    Private MyColor, MyAlign, MyOType As String
    Private MyBrush As System.Drawing.SolidBrush
    Private MyPen As System.Drawing.Pen
    Private MyObject As Object
    ''' <summary>
    ''' Multiplies the measured height of "0" in LineH and NewLine; 1.5 gives one-and-a-half line
    ''' spacing.
    ''' </summary>
    Private MyLineHFact As Single = 1 '=1, 1.5, 2...
    Private MyPrintFile As StreamWriter

    ''' <summary>
    ''' One buffered print item: its page position, its cell width (0 when the width was not set
    ''' before Print) and an alignment code of L, R or C.
    ''' </summary>
    Private Structure LineToWrite
        Friend PosX, PosY, Width As Single
        Friend Align, Text As String
    End Structure

    ''' <summary>
    ''' Used from index 1 upward; index 0 serves only as the swap slot for the sort in FileWrite.
    ''' </summary>
    Private LinesToWrite() As LineToWrite
    Private LastLineToWrite As Short

    ''' <summary>
    ''' When set, Print stores each Y position in GloLastPrintPosY and NewPage starts two lines
    ''' below it instead of at the top margin, so the next output continues on the same page.
    ''' </summary>
    Friend Property ContinuePrint() As Boolean
        'Weiterdrucken widerspricht normaler PrintPage-Arbeitsweise
        'setzt zwischengespeicherte Seitenposition !
        Get
            Return MyContinuePrint
        End Get
        Set(ByVal Value As Boolean)
            MyContinuePrint = Value
        End Set
    End Property

    Friend Property PrintToFile() As Boolean
        Get
            Return MyPrintToFile
        End Get
        Set(ByVal value As Boolean)
            MyPrintToFile = value
        End Set
    End Property


    Friend Property PrintDoc() As PrintDocument
        Get
            Return MyDoc
        End Get
        Set(ByVal Value As PrintDocument)
            MyDoc = Value
        End Set
    End Property

    'PDF-Änderung: Randbedingungen vom Gerät und Papierart abfragen
    Friend ReadOnly Property DocW() As Short
        Get

            'Drucker abhängig: lt. Dialogfeld Größe vorgegeben
            Dim S As PageSettings
            Dim x As Short
            S = MyDoc.DefaultPageSettings
            ' In landscape, the paper height runs across the page, so width and height swap.
            If S.Landscape Then
                x = CShort(S.PaperSize.Height)
            Else
                x = CShort(S.PaperSize.Width)
            End If
            ' Printable width is the paper width minus the left and right margins, all in the
            ' units the page settings report; for example, 827 - (100 + 100) = 627.
            x = CShort(x - (S.Margins.Left + S.Margins.Right))
            S = Nothing
            Return x

        End Get
    End Property

    Friend ReadOnly Property DocH() As Short
        Get

            Dim S As PageSettings
            Dim x As Short
            S = MyDoc.DefaultPageSettings
            If S.Landscape Then
                x = CShort(S.PaperSize.Width)
            Else
                x = CShort(S.PaperSize.Height)
            End If
            ' Same as DocW, but along the other axis, using the top and bottom margins.
            x = CShort(x - (S.Margins.Top + S.Margins.Bottom))
            S = Nothing
            Return x

        End Get
    End Property

    Friend ReadOnly Property MarginL() As Integer
        Get
            Return MyDoc.DefaultPageSettings.Margins.Left
        End Get
    End Property

    Friend ReadOnly Property MarginT() As Short
        Get
            Return MyDoc.DefaultPageSettings.Margins.Top
        End Get
    End Property

    Friend ReadOnly Property ChrW() As Short
        Get
            'jetzige Fontabhängig
            Return e.Graphics.MeasureString("0", MyFont, 0, StringFormat.GenericTypographic).Width

        End Get
    End Property

    Friend ReadOnly Property ChrH() As Short
        Get
            'jetzige Fontabhängig
            Return e.Graphics.MeasureString("0", MyFont, 0, StringFormat.GenericTypographic).Height

        End Get
    End Property

    Friend ReadOnly Property LineH() As Short
        Get
            'jetzige Fontabhängig
            Return MyLineHFact * e.Graphics.MeasureString("0", MyFont, 0, StringFormat.GenericTypographic).Height
        End Get
    End Property

    Friend Property Font() As Drawing.Font
        Get
            Return MyFont
        End Get
        Set(ByVal Value As Drawing.Font)
            MyFont = Value
        End Set
    End Property

    Friend Property FStyle() As FontStyle
        Get
            Return MyFStyle
        End Get
        Set(ByVal Value As FontStyle)
            ' The setter rebuilds MyFont with the same name and size and the new style, so a font
            ' must already be set.
            MyFStyle = Value

            Dim N As String
            Dim S As Single
            N = MyFont.Name
            S = MyFont.Size
            MyFont = New Drawing.Font(N, S, Value)
        End Set
    End Property

    Friend Property PosX() As Short
        Get
            Return MyPosX
        End Get
        Set(ByVal Value As Short)
            MyPosX = Value
        End Set
    End Property

    Friend Property PosY() As Short
        Get
            Return MyPosY
        End Get
        Set(ByVal Value As Short)
            MyPosY = Value
        End Set
    End Property

    Friend Property RectW() As Short
        Get
            Return MyRectW
        End Get
        Set(ByVal Value As Short)
            MyRectW = Value
        End Set
    End Property

    Friend Property RectH() As Short
        Get
            Return MyRectH
        End Get
        Set(ByVal Value As Short)
            MyRectH = Value
        End Set
    End Property

    Friend Property TColor() As String
        Get
            Return MyColor
        End Get
        Set(ByVal Value As String)
            MyColor = Value
        End Set
    End Property

    Friend Property TAlign() As String
        Get
            Return MyAlign
        End Get
        Set(ByVal Value As String)
            MyAlign = Value
        End Set
    End Property

    Friend Property LineHFact() As Single
        Get
            Return MyLineHFact
        End Get
        Set(ByVal value As Single)
            MyLineHFact = value
        End Set
    End Property

    Friend ReadOnly Property GetObject() As Object
        Get
            Return MyObject
        End Get
    End Property

    Friend Property OType() As String
        Get
            Return MyOType
        End Get
        Set(ByVal Value As String)
            MyOType = Value
        End Set
    End Property

    Friend Sub NewLine(ByVal Anz As Short)

        ' Returns X to the left margin and moves Y down by Anz lines; with a height of 15, a
        ' factor of 1.5 and Anz 2, Y grows by 45.
        MyPosX = MyDoc.DefaultPageSettings.Margins.Left
        MyPosY += LineHFact * Anz * e.Graphics.MeasureString("0", MyFont, 0, StringFormat.GenericTypographic).Height

    End Sub

    Friend Sub NewPage()
        MyPosX = MyDoc.DefaultPageSettings.Margins.Left
        ' Continuing resumes two lines below the last stored print position instead of at the top
        ' margin.
        If MyContinuePrint Then
            MyPosY = GloLastPrintPosY
            NewLine(2)
        Else
            MyPosY = MyDoc.DefaultPageSettings.Margins.Top
        End If
    End Sub



    ''' <summary>
    ''' Prints a bold heading row: the title and print date fill DocW minus 15 character widths, and
    ''' "Seite: n" is right-aligned in those last 15 widths. With DocW 627 and ChrW 7 this gives
    ''' cells of 522 and 105. The earlier style is restored afterwards, but OType, TAlign and RectW
    ''' keep the heading values.
    ''' </summary>
    Friend Sub PrintÜberschrift(ByVal S As String, ByVal Seite As Short)

        MyOType = "String"
        NewPage()

        MyAlign = "Left"
        Dim OldStyle As FontStyle = MyFont.Style
        FStyle = FontStyle.Bold

        MyRectW = DocW() - ChrW() * 15
        Print(S & " Druckdatum: " & Today.ToShortDateString)
        MyAlign = "Right"

        If Seite > 0 Then
            MyRectW = ChrW() * 15
            Print("Seite: " & Str(Seite))
        End If
        FStyle = OldStyle

    End Sub


    Friend Sub Print(ByVal PObject As Object)
        'Daten in Drukpuffer stellen
        'Out-Type: String, Date, etc..Currency
        'Format, wenn vom Datentyp unabhängig bestimmbar
        Dim PTxt As String

        ' Nothing prints nothing, buffers nothing and leaves the cursor unchanged.
        If PObject Is Nothing Then
            Exit Sub
        Else
            MyObject = PObject
        End If

        'Brush jedesmal neu Instanzieren:
        MyBrush = New SolidBrush(System.Drawing.Color.Black)

        ' An explicit OType replaces DBNull with "" or 0; for Date, it prints "?" instead.
        Select Case MyOType

            Case "String"
                If PObject.GetType.Name = "DBNull" Then
                    PObject = ""
                End If
                PTxt = PObject
            Case "Integer", "Int16", "Int32"
                If PObject.GetType.Name = "DBNull" Then
                    PObject = 0
                End If
                PTxt = Format(PObject, "d")
            Case "Decimal"
                If PObject.GetType.Name = "DBNull" Then
                    PObject = 0
                End If
                PTxt = Format(PObject, "F")
            Case "Currency"
                If PObject.GetType.Name = "DBNull" Then
                    PObject = 0
                End If
                PTxt = Format(PObject, "C")
                ' Negative amounts get a red brush in place of black.
                If PObject < 0 Then
                    MyBrush.Dispose()
                    MyBrush = New SolidBrush(System.Drawing.Color.Red)
                End If
            Case "Date"
                If PObject.GetType.Name = "DBNull" Then
                    PTxt = "?"
                Else
                    PTxt = Format(PObject, "d")
                End If
            ' With no known OType, the format follows the value's runtime type.
            Case Else
                'unabhängig von Objekttyp
                'Standardformatierung
                Select Case PObject.GetType.Name
                    Case "String"
                        'Druckt alles bis zum Zeilende
                        PTxt = PObject
                    Case "Integer", "Int16", "Int32"
                        PTxt = Format(PObject, "D")
                    Case "Decimal"
                        PTxt = Format(PObject, "F")
                    Case Else
                        ' Other types print only their type name; for example, a date prints as
                        ' "DateTime".
                        PTxt = PObject.GetType.Name
                End Select
        End Select

        ' TAlign wins. Otherwise strings go left and numbers go right, and any other type keeps
        ' the alignment left in the shared MySForm by the previous Print.
        Select Case MyAlign
            Case "Left"
                MySForm.Alignment = StringAlignment.Near
            Case "Right"
                MySForm.Alignment = StringAlignment.Far
            Case "Center"
                MySForm.Alignment = StringAlignment.Center
            Case Else
                Select Case PObject.GetType.Name
                    Case "String"
                        MySForm.Alignment = StringAlignment.Near
                    Case "Integer", "Int16", "Int32"
                        MySForm.Alignment = StringAlignment.Far
                    Case "Decimal"
                        MySForm.Alignment = StringAlignment.Far
                End Select
        End Select

        'Drucken in Puffer vorbereiten
        If PrintToFile Then
            ' The buffer takes MyRectW before it is measured below, so an unset width is stored as
            ' 0, and FileWrite then uses the text length.
            LastLineToWrite += 1
            ReDim Preserve LinesToWrite(LastLineToWrite)
            'lt. Alignment:
            With LinesToWrite(LastLineToWrite)
                .PosX = MyPosX
                .PosY = MyPosY

                Select Case MySForm.Alignment
                    Case StringAlignment.Center : .Align = "C"
                    Case StringAlignment.Far : .Align = "R"
                    Case StringAlignment.Near : .Align = "L"
                End Select

                .Width = MyRectW
                .Text = PTxt
            End With
        End If

        e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        ' A zero size is replaced by the measured text size plus 6% width and 5% height. The
        ' result stays in MyRectW and MyRectH, so later calls reuse it until the caller resets it
        ' to 0.
        If MyRectW = 0 Then
            'realen Platzbedarf errechnen
            MyRectW = e.Graphics.MeasureString(PTxt, MyFont, 0, StringFormat.GenericTypographic).Width * 1.06
        End If
        If MyRectH = 0 Then
            MyRectH = e.Graphics.MeasureString(PTxt, MyFont, 0, StringFormat.GenericTypographic).Height * 1.05
        End If
        MyDrawRect = New RectangleF(MyPosX, MyPosY, MyRectW, MyRectH)

        e.Graphics.DrawString(PTxt, MyFont, MyBrush, MyDrawRect, MySForm)

        MyBrush.Dispose()
        ' Moving X by the cell width places consecutive Print calls side by side as columns.
        MyPosX += MyRectW

        If MyContinuePrint Then
            GloLastPrintPosY = MyPosY
        End If

    End Sub


    Friend Sub DrawL(ByVal X As Single, ByVal Y As Single, ByVal W As Single, ByVal H As Single)
        'in Puffer NICHT übernehmen!
        'Problem: Schnittstellen
        If Not MyPrintToFile Then
            MyPen = New System.Drawing.Pen(System.Drawing.Color.Black)
            e.Graphics.DrawLine(MyPen, X, Y, X + W, Y + H)
            MyPen.Dispose()
        End If
    End Sub

    Friend Sub MyFontGet(ByVal FormRef As String)
        Dim N As String
        Dim S As Single

        ' Reads the font from options keyed by FormRef. A missing name falls back to Arial, and a
        ' missing or non-numeric size (Val gives 0) falls back to 10.
        N = OptionGet(FormRef & "_FontN")
        S = Val(OptionGet(FormRef & "_FontS"))
        If N = "" Then
            N = "Arial"
        End If
        If S = 0 Then
            S = 10
        End If
        MyFont = New Drawing.Font(N, S, FontStyle.Regular)

    End Sub

    Friend Sub MyFontPut(ByVal FormRef As String)

        OptionPut(FormRef & "_FontN", MyFont.Name)
        ' Stores the size in points, which MyFontGet later passes straight to the Font
        ' constructor.
        OptionPut(FormRef & "_FontS", MyFont.SizeInPoints)

    End Sub

    Friend Sub MyFontDialog()
        Dim MyDlg As New FontDialog

        MyDlg.Font = MyFont
        ' The font changes only when the dialog is confirmed with OK.
        If MyDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            MyFont = MyDlg.Font
        End If

    End Sub

    Friend Function FileOpen() As Boolean
        'nur für Filewrite
        'RüCKGABEPARAMETER = ERFOLG
        Dim DLF As New SaveFileDialog
        Dim MyFName As String

        With DLF
            .Title = "Drucktext in Datei schreiben"
            .Filter = "Datei (*.TXT)|*.TXT|Alle Dateien|*.*"
            .ShowDialog()
        End With

        MyFName = DLF.FileName
        ' An empty name, as from a cancelled dialog, returns False and opens no file. Otherwise
        ' any existing file is overwritten using GloEncoding.
        If Not MyFName = "" Then
            MyPrintFile = New StreamWriter(MyFName, False, GloEncoding)
            Return True
        Else
            Return False
        End If

    End Function

    Friend Sub FileClose()
        ' Needs a file opened by a successful FileOpen.
        MyPrintFile.Close()
        MessageBox.Show("Fertig!", "Druck in Datei", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Friend Sub FileWrite()
        'Druckpuffer sortieren
        Dim Zeile, Sp, C1, C2, Diff, Rest As Short
        Dim S, T As String
        ' Keeps the Y of the last written row between calls; it is reset to 0 at the end so each
        ' page starts fresh.
        Static LastPosY As Single

        S = ""
        'sortieren durch Einfügen
        For Sp = 2 To LastLineToWrite
            For C2 = Sp To 2 Step -1
                If Format(LinesToWrite(C2).PosY, "00000") & Format(LinesToWrite(C2).PosX, "00000") >= Format(LinesToWrite(C2 - 1).PosY, "00000") & Format(LinesToWrite(C2 - 1).PosX, "00000") Then Exit For
                LinesToWrite(0) = LinesToWrite(C2 - 1)
                LinesToWrite(C2 - 1) = LinesToWrite(C2)
                LinesToWrite(C2) = LinesToWrite(0)
            Next C2
        Next Sp

        For Zeile = 1 To LastLineToWrite

            ' A new Y value starts a new text row; the finished previous row is written first.
            If LinesToWrite(Zeile).PosY <> LastPosY Then
                'Zeile ausgeben und Zeilenfortschaltung
                If Zeile > 1 Then
                    MyPrintFile.WriteLine(S)
                    S = ""
                    ' Each full LineH+1 of vertical gap adds one blank line. For example, with
                    ' LineH 15, a gap of 60 gives 60\16 = 3 blank lines, while the 15 between
                    ' adjacent rows gives none.
                    For Sp = 1 To (LinesToWrite(Zeile).PosY - LastPosY) \ (LineH + 1)
                        MyPrintFile.WriteLine("")
                    Next
                End If
                LastPosY = LinesToWrite(Zeile).PosY
            End If
            T = LinesToWrite(Zeile).Text
            C2 = Len(T)
            If LinesToWrite(Zeile).Width = 0 Then
                'Zeichenzahl auf Textlänge setzen
                C1 = C2
            Else
                ' The cell width and the start column are converted from page units to characters;
                ' for example, PosX 100 with ChrW 7 gives column 14.
                C1 = LinesToWrite(Zeile).Width / ChrW
            End If
            Diff = LinesToWrite(Zeile).PosX / ChrW
            Rest = C1 - C2        'Differenz

            If Rest < 0 Then
                'Überlauf verhindern
                Rest = 0
            End If

            ' Text longer than its cell is cut off. Shorter text is padded with spaces on the side
            ' its alignment leaves empty, or on both sides when centred.
            If C2 > C1 Then
                'abschneiden
                T = Left(T, C1)
            Else
                Select Case LinesToWrite(Zeile).Align
                    Case "L"
                        T &= Space(Rest)
                    Case "R"
                        T = Space(Rest) & T
                    Case "C"
                        T = Space(Rest / 2) & T & Space(Rest / 2)
                End Select
            End If

            'Auf Überlauf prüfen
            If Len(S) > Diff Then
                S = Left(S, Diff)
            End If
            S &= Space(Diff - Len(S)) & T

        Next

        ' Writes the last row and a "----" separator, then empties the buffer for the next page.
        MyPrintFile.WriteLine(S)
        MyPrintFile.WriteLine("----")
        LastLineToWrite = 0
        LastPosY = 0
    End Sub

End Class
