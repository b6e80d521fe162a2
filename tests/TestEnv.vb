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
        DropServerDatabases()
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
    ''' <summary>
    ''' Runs body while answering every modal dialog it opens: a message box with OK/Yes (accept)
    ''' or No/Cancel, another dialog with its accept button (accept) or Cancel. Returns what was
    ''' shown, "caption|text" per dialog.
    ''' </summary>
    Public Function Answering(body As Action, Optional accept As Boolean = True) As List(Of String)
        Dim shown As New List(Of String)
        Dim ticker As New Timer With {.Interval = 50}
        AddHandler ticker.Tick,
            Sub()
                For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot myfrmMain_Start AndAlso x.Modal AndAlso x.Visible AndAlso x.DialogResult = DialogResult.None).ToList()
                    Dim textField = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                    If textField IsNot Nothing Then
                        shown.Add(f.Text & "|" & CStr(textField.GetValue(f)))
                        Dim buttons = CType(f.GetType().GetField("msgbox_buttons", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), MessageBoxButtons)
                        Dim yesNo = buttons = MessageBoxButtons.YesNo OrElse buttons = MessageBoxButtons.YesNoCancel
                        f.DialogResult = If(accept, If(yesNo, DialogResult.Yes, DialogResult.OK), If(yesNo, DialogResult.No, DialogResult.Cancel))
                    Else
                        shown.Add(f.Text & "|" & f.GetType().Name)
                        If accept AndAlso f.AcceptButton IsNot Nothing Then f.AcceptButton.PerformClick() Else f.DialogResult = DialogResult.Cancel
                    End If
                Next
            End Sub
        ticker.Start()
        Try
            body()
        Finally
            ticker.Dispose()
        End Try
        Return shown
    End Function

    ''' <summary>The server descriptor host/port/database/user/password of the MariaDB account
    ''' that .ci/run sets up (host and port from CYVIVAN_DB_HOST / CYVIVAN_DB_PORT).</summary>
    Public Function ServerDescriptor(database As String, Optional password As String = "cyvivan") As String
        Dim host = If(Environment.GetEnvironmentVariable("CYVIVAN_DB_HOST"), Net.IPAddress.Loopback.ToString())
        Dim port = If(Environment.GetEnvironmentVariable("CYVIVAN_DB_PORT"), "3306")
        Return host & "/" & port & "/" & database & "/cyvivan/" & password
    End Function

    ''' <summary>Calls a private routine of the main window (what a menu item calls).</summary>
    Public Sub CallMain(name As String, ParamArray args() As Object)
        Dim m = GetType(Programm_Start).GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
        Try
            m.Invoke(myfrmMain_Start, args)
        Catch ex As Reflection.TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub

    ''' <summary>
    ''' A new local database file in a new folder, made as Datei > "Datenbank neu anlegen" makes it
    ''' once the file is chosen (DBaseNewAccess, which ends in DBaseOpen), and opened behind
    ''' DBaseOpen's check.
    ''' </summary>
    Public Function NewFileDatabase() As String
        Dim db = Path.Combine(TempDir(), "Verein.accdb")
        GloAccessPwd = ""
        Answering(Sub() CallMain("DBaseNewAccess", db))
        OpenBehindCheck()
        Return db
    End Function

    Private ReadOnly ServerDatabases As New List(Of String)

    ''' <summary>A new database on the MariaDB server, made as DBaseNewMySql makes it (it ends in
    ''' DBaseOpen), and opened behind DBaseOpen's check. InMain drops it at the end of the test.</summary>
    Public Function NewServerDatabase() As String
        Dim d = ServerDescriptor("cyvivan_test_" & Guid.NewGuid().ToString("N").Substring(0, 8))
        ServerDatabases.Add(d)
        GloMySQLPwd = ""
        Answering(Sub() CallMain("DBaseNewMySql", d))
        OpenBehindCheck()
        Return d
    End Function

    Private Sub DropServerDatabases()
        For Each d In ServerDatabases
            Dim p = d.Split("/"c)
            Dim conn As New ADODB.Connection
            conn.Open($"Provider=MSDASQL.1;Server={p(0)};Port={p(1)};User={p(3)};Pwd={p(4)};")
            conn.Execute("DROP DATABASE IF EXISTS `" & p(2) & "`")
            conn.Close()
        Next
        ServerDatabases.Clear()
    End Sub

    ''' <summary>
    ''' DBaseOpen stops at its check "If GloInfo = "" Then GoTo DBaseOpen_END"; this runs the code
    ''' that follows it, as far as the status bar.
    ''' </summary>
    Public Sub OpenBehindCheck()
        ViewsAndQueries("")
        GloDatenbankart = OptionGet("Datenbankart")
        SetDatenbankart()
        KeyFieldsSet()
        Dim rsAbschnitt As New ADODB.Recordset
        DBOpenADODBRecordSet(False, GloADOConn, rsAbschnitt, "SELECT * FROM Abschnitt ORDER BY NameI DESC", False)
        GloKBAbschnitt = rsAbschnitt.Fields("ID").Value
        rsAbschnitt.Close()
        myfrmMain_Start.SetStatusbar(True)
    End Sub
End Module
