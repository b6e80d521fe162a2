' Stands in for JRO, Microsoft Jet and Replication Objects (COM, Windows only): JetEngine.
' CompactDatabase writes a compacted copy of the database file. The Jet file is a SQLite file
' here (stubs/Provider.vb), so the copy is written by SQLite's VACUUM INTO after the source has
' been opened with the password given for it; the copy keeps that password.
Imports System.IO
Imports System.Runtime.InteropServices
Imports CyviVan

Namespace Global.JRO

    Public Class JetEngine
        Public Sub CompactDatabase(SourceConnection As String, Destconnection As String)
            Dim target = StubProvider.FilePathOf(Destconnection)
            If File.Exists(target) Then Throw New COMException("Die Datenbank '" & target & "' ist bereits vorhanden.", StubProvider.E_FAIL)
            Using src = StubProvider.OpenStubConnection(SourceConnection)
                StubProvider.Execute(src, "VACUUM INTO '" & target.Replace("'", "''") & "'")
            End Using
        End Sub
    End Class

End Namespace
