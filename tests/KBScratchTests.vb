Public Class KBScratchTests
    Public Sub TestTriage()
        InMain(Sub()
                   NewFileDatabase()
                   Dim jobs As New List(Of Tuple(Of String, Action)) From {
                       Tuple.Create("Tabelle", CType(Sub() myfrmMain_Start.KBTabelle(), Action)),
                       Tuple.Create("Query", CType(Sub() myfrmMain_Start.KBQuery(), Action)),
                       Tuple.Create("Konten", CType(Sub() myfrmMain_Start.KontenShow(), Action)),
                       Tuple.Create("Positionen", CType(Sub() myfrmMain_Start.PositionenShow(), Action)),
                       Tuple.Create("Monate", CType(Sub() myfrmMain_Start.MonateShow(), Action)),
                       Tuple.Create("Select", CType(Sub() myfrmMain_Start.KBSelect(), Action)),
                       Tuple.Create("Spenden", CType(Sub() CallMain("DetailRechnungen", False), Action)),
                       Tuple.Create("Detail", CType(Sub() CallMain("DetailRechnungen", True), Action)),
                       Tuple.Create("Anlagen", CType(Sub() CallMain("KBAnlagen"), Action)),
                       Tuple.Create("MT940", CType(Sub() Call New frmKB_MT940().Show(), Action)),
                       Tuple.Create("CSV", CType(Sub() Call New frmKB_CSV().Show(), Action)),
                       Tuple.Create("Uebertragen", CType(Sub() Call New frmKB_Übertragen().Show(), Action))}
                   For Each j In jobs
                       Console.WriteLine("ABSCHNITT: " & DumpRows("SELECT * FROM Abschnitt") & " KB=" & GloKBAbschnitt)
                       Try
                           Dim shown = Answering(j.Item2, False)
                           Console.WriteLine("JOB " & j.Item1 & ": " & String.Join(" // ", shown).Replace(vbCr, " ").Replace(vbLf, " "))
                       Catch ex As Exception
                           Console.WriteLine("JOB " & j.Item1 & " EXC: " & ex.ToString())
                       End Try
                   Next
                   Console.WriteLine("FORMS: " & String.Join(",", Application.OpenForms.Cast(Of Form).Select(Function(f) f.GetType().Name)))
               End Sub)
    End Sub
    Private Shared Function DumpRows(sql As String) As String
        Dim rs As New ADODB.Recordset
        DBOpenADODBRecordSet(True, GloADOConn, rs, sql, False)
        Dim lines As New List(Of String)
        lines.Add(String.Join("|", Enumerable.Range(0, rs.Fields.Count).Select(Function(i) rs.Fields(i).Name)))
        Do While Not rs.EOF
            lines.Add(String.Join("|", Enumerable.Range(0, rs.Fields.Count).Select(Function(i) "" & rs.Fields(i).Value)))
            rs.MoveNext()
        Loop
        rs.Close()
        Return String.Join(";", lines)
    End Function
End Class
