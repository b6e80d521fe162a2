' Stands in for Shell32.dll's ShellExecuteA, the Windows call that opens a document, a web link or
' a mail address with the program the desktop has for it (SendLink in Module1 calls it
' as shellex). Here the desktop's opener is xdg-open (Debian's xdg-utils), which gets the link or
' file. Returns a value above 32 on success and 2 (file not found) when xdg-open cannot be
' started, as the Windows call does.

Public Module Shell32
    Public Function shellex(ByVal hwnd As Integer, ByVal lpOperation As String, ByVal ProgName As String,
                            ByVal Parameter As String, ByVal Verzeichnis As String, ByVal Modus As Integer) As Integer
        Try
            Process.Start(New ProcessStartInfo("xdg-open", """" & ProgName.Replace("\", "\\").Replace("""", "\""") & """") With {.UseShellExecute = False}).Dispose()
            Return 42
        Catch ex As ComponentModel.Win32Exception
            Return 2
        End Try
    End Function
End Module
