' Stands in for winspool.drv's SetDefaultPrinterA, the Windows call that makes a printer the
' default one. Here the printers are CUPS destinations (the ones PrinterSettings.InstalledPrinters
' lists under Mono), and the printer becomes the default destination through CUPS' own command
' "lpoptions -d". Returns False, as the Windows call does, when the printer cannot be set.

Public Module Winspool
    Public Function SetDefaultPrinter(ByVal pszPrinter As String) As Boolean
        Try
            Dim info As New ProcessStartInfo("lpoptions", "-d """ & pszPrinter.Replace("""", "\""") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
            Using p = Process.Start(info)
                p.StandardOutput.ReadToEnd()
                p.StandardError.ReadToEnd()
                p.WaitForExit()
                Return p.ExitCode = 0
            End Using
        Catch ex As ComponentModel.Win32Exception
            Return False
        End Try
    End Function
End Module
