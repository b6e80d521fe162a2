''' <summary>
''' Hilfe > Prüfen auf Update (CheckForUpdates) against the update server stand-in
''' stubs/updateserver.py, reached as the program's http_proxy on 127.0.0.1 for any host.
''' </summary>
Public Class UpdateTests
    Private Shared ProxyPort As Integer

    ''' <summary>Runs the check with a version file of that version; returns the message boxes shown.</summary>
    Private Function CheckWith(version As String, serverRuns As Boolean, Optional accept As Boolean = False) As List(Of String)
        ' Mono's web client reads http_proxy once, at its first request.
        If ProxyPort = 0 Then
            ProxyPort = Servers.FreePort()
            Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & ProxyPort)
        End If
        ' The folder Documents\CyviVan that the installer makes holds the downloaded file.
        Directory.CreateDirectory(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "CyviVan"))
        Dim versionFile = Path.Combine(TempDir(), "body.php")
        File.WriteAllText(versionFile, "<!-- " & version & " -->" & vbLf & "<p>CyviVan</p>" & vbLf)
        Dim server As Process = Nothing
        If serverRuns Then server = Servers.Start(ProxyPort, Servers.Repo("stubs", "updateserver.py"), "--port", ProxyPort, "--file", versionFile)
        Try
            Dim answer As Boolean
            Dim shown = Answering(Sub() answer = CheckForUpdates(True), accept)
            Check.AreEqual(accept, answer, "the check asks to quit only when the user agrees")
            Return shown
        Finally
            Servers.Stop(server)
        End Try
    End Function

    Public Sub TestEqualVersionIsCurrent()
        Dim shown = CheckWith(Application.ProductVersion, True)
        Check.AreEqual(1, shown.Count, "boxes")
        Check.IsTrue(shown(0).StartsWith("Prüfen auf Update|") AndAlso shown(0).Contains("CyviVan ist aktuell."), shown(0))
    End Sub

    Public Sub TestHigherVersionIsOffered()
        Dim shown = CheckWith("9.9.9", True)
        Check.AreEqual(1, shown.Count, "boxes")
        Check.IsTrue(shown(0).Contains("Die neue Version ist:  9.9.9") AndAlso shown(0).Contains("für die Installation der neuen Version beenden?"), shown(0))
    End Sub

    ''' <summary>Version parts compare as numbers: 10.0.0 is newer than any 3.x.</summary>
    Public Sub TestTwoDigitVersionIsOffered()
        Dim shown = CheckWith("10.0.0", True)
        Check.AreEqual(1, shown.Count, "boxes")
        Check.IsTrue(shown(0).Contains("Die neue Version ist:  10.0.0") AndAlso shown(0).Contains("für die Installation der neuen Version beenden?"), shown(0))
    End Sub

    Public Sub TestAcceptedNewVersionOpensHomepage()
        Dim calls = RecordOpener()
        CheckWith("9.9.9", True, True)
        Check.AreEqual("http://updates.example/", OpenerCalls(calls, 1), "xdg-open")
    End Sub

    Public Sub TestServerNotRunningWarns()
        Dim shown = CheckWith("9.9.9", False)
        Check.AreEqual(1, shown.Count, "boxes")
        Check.IsTrue(shown(0).Contains("kann nicht gelesen werden.") AndAlso shown(0).Contains("Eine Prüfung ist nicht möglich."), shown(0))
    End Sub
End Class
