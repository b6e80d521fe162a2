Public Class clsListExtract

    'ermöglicht zeilenweises Zugreifen auf gesamten Druckspoolinhalt

    Private LineCount, LastLine As Short
    Private ListZeil() As String

    Public EOList As Boolean

    Public Function GetLine(ByVal N As Short) As String
        ' Indexes outside 1..LineCount, including 0, return an empty string instead of failing.
        If N > LineCount Or N < 1 Then
            Return ""
        Else
            Return ListZeil(N)
        End If
    End Function

    Public WriteOnly Property liste() As String
        Set(ByVal value As String)
            'Druckausgabe übernehmen
            Dim ListStr As String
            Dim ListPtr, ZeilenEnde As Integer  'Zeiger
            Dim ZeilenNr As Short
            Dim Stop1 As Boolean
            ListStr = value
            ListPtr = 1
            ZeilenNr = 0
            Do
                'Zeilenende ermitteln
                ZeilenEnde = InStr(ListPtr, ListStr, vbCr)
                If ZeilenEnde = 0 Then
                    ZeilenEnde = Len(ListStr) + 1 'zumindest Zeile aufnehmen
                    Stop1 = True
                End If

                ZeilenNr = ZeilenNr + 1
                ReDim Preserve ListZeil(ZeilenNr)
                ListZeil(ZeilenNr) = Mid$(ListStr, ListPtr, CInt(ZeilenEnde - ListPtr))
                ' Skips the CR and the character after it, which assumes CRLF endings. For
                ' example, "ab" & vbCrLf & "cd" gives "ab" and "cd", while a trailing CRLF adds an
                ' empty last line.
                ListPtr = ZeilenEnde + 2

            Loop Until Stop1 = True

            LineCount = ZeilenNr
            LastLine = 0
        End Set

    End Property

    Public ReadOnly Property Lines() As Integer
        Get
            Return LineCount
        End Get
    End Property

    Public ReadOnly Property GetNext() As String
        Get
            LastLine = LastLine + 1
            If LastLine > LineCount Then
                GetNext = ""
                EOList = True
            Else
                EOList = False
                Return ListZeil(LastLine)
            End If
        End Get
    End Property


End Class
