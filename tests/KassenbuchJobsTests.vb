''' <summary>
''' The Kassenbuch menu's jobs run as a user runs them, through the main window's routines, on a
''' new local database file and, for booking, on a MariaDB database.
''' </summary>
Public Class KassenbuchJobsTests
    ''' <summary>The rows of a query through GloADOConn, "a|b;c|d".</summary>
    Private Shared Function Rows(sql As String) As String
        Dim rs As New ADODB.Recordset
        DBOpenADODBRecordSet(True, GloADOConn, rs, sql, False)
        Dim lines As New List(Of String)
        Do While Not rs.EOF
            lines.Add(String.Join("|", Enumerable.Range(0, rs.Fields.Count).Select(Function(i) "" & rs.Fields(i).Value)))
            rs.MoveNext()
        Loop
        rs.Close()
        Return String.Join(";", lines)
    End Function

    ''' <summary>Kassenbuch > buchen: fills the mask and presses Buchen; returns the messages shown.</summary>
    Private Shared Function Book(position As String, zweck As String, betrag As String) As List(Of String)
        Dim shown = Answering(Sub() myfrmMain_Start.KBMaske())
        With myfrmKB_Maske
            .coxPosition.Text = position
            .MyTexZweck.MyText = zweck
            .MyTexBetrag.MyText = betrag
            shown.AddRange(Answering(Sub() .btnBuchen.PerformClick()))
        End With
        Return shown
    End Function

    Private Shared Sub BookAndReadBack()
        Dim before = CInt(Rows("SELECT COUNT(*) FROM Kassenbuch"))
        Dim shown = Book("Spenden", "Spende Müller", "25,50")
        Check.AreEqual("", String.Join(vbLf, shown), "messages")
        Check.AreEqual(before + 1, CInt(Rows("SELECT COUNT(*) FROM Kassenbuch")), "rows")
        Dim row = Rows("SELECT Kassenbuch.Verwendungszweck, Kassenbuch.Betrag, Position.NameI, Konto.NameI, Kassenbuch.Datum FROM (Kassenbuch INNER JOIN [Position] ON Kassenbuch.[Position] = [Position].ID) INNER JOIN Konto ON Kassenbuch.Konto = Konto.ID WHERE Verwendungszweck = 'Spende Müller'").Split("|"c)
        Check.AreEqual("Spende Müller|25,50|Spenden|Girokonto|" & Today.ToShortDateString(),
                       row(0) & "|" & Format(CDec(row(1)), "0.00") & "|" & row(2) & "|" & row(3) & "|" & CDate(row(4)).ToShortDateString(), "booked")
    End Sub

    Public Sub TestBuchenBooksEntryOnFile()
        InMain(Sub()
                   NewFileDatabase()
                   BookAndReadBack()
               End Sub)
    End Sub

    Public Sub TestBuchenBooksEntryOnServer()
        InMain(Sub()
                   NewServerDatabase()
                   BookAndReadBack()
               End Sub)
    End Sub
End Class
