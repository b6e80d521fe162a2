''' <summary>
''' Runs a test inside the program as Module1.Main starts it: Main shows frm_StartFirst (closed
''' here at once) and then Programm_Start, whose Start_Load stops at its first check. While the main
''' window's dialog loop runs, the test sets what Start_Load would have set after that check and
''' runs its body; then the window is closed and Main returns.
''' </summary>
Public Module TestEnv
    Public Sub InMain(body As Action)
        Dim failure As Exception = Nothing
        Dim ticker As New Timer With {.Interval = 50}
        AddHandler ticker.Tick,
            Sub()
                For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                    If TypeOf f Is frm_StartFirst Then f.Close()
                Next
                If myfrmMain_Start Is Nothing OrElse Not myfrmMain_Start.Visible Then Exit Sub
                ticker.Stop()
                Try
                    BehindStartChecks()
                    body()
                Catch ex As Exception
                    failure = ex
                End Try
                myfrmMain_Start.Close()
            End Sub
        ticker.Start()
        myfrmMain_Start = Nothing
        Module1.Main()
        ticker.Dispose()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>What Start_Load sets after its check, in its plainest form.</summary>
    Public Sub BehindStartChecks()
        GloManipuliert = False
        GloFontRegular = New Font("Arial", 10)
        GloFontBold = New Font("Arial", 10, FontStyle.Bold)
        GloAutoCmpl = True
        GloCSVChar = ";"
        myHelpProvider = New HelpProvider()
    End Sub

    ''' <summary>A new empty folder for one test's files.</summary>
    Public Function TempDir() As String
        Dim d = Path.Combine(Path.GetTempPath(), "cyvivan-test-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(d)
        Return d
    End Function
End Module
