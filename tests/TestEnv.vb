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

    ''' <summary>Puts a recording xdg-open (the desktop's opener) first on the PATH; returns the
    ''' file to which it writes each argument it gets, one a line.</summary>
    Public Function RecordOpener() As String
        Dim dir = TempDir()
        Dim calls = Path.Combine(dir, "calls")
        File.WriteAllText(Path.Combine(dir, "xdg-open"), "#!/bin/sh" & vbLf & "printf '%s\n' ""$1"" >> '" & calls & "'" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(dir, "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", dir & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return calls
    End Function

    ''' <summary>The arguments xdg-open got, once it has been called count times (10 s at most).</summary>
    Public Function OpenerCalls(calls As String, count As Integer) As String
        Dim until = Date.Now.AddSeconds(10)
        While Date.Now < until AndAlso (Not File.Exists(calls) OrElse File.ReadAllLines(calls).Length < count)
            Threading.Thread.Sleep(50)
        End While
        Return If(File.Exists(calls), File.ReadAllText(calls).TrimEnd(vbLf), "")
    End Function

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
        Ticking(Sub()
                    For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot myfrmMain_Start AndAlso x.Modal AndAlso x.Visible AndAlso x.DialogResult = DialogResult.None).ToList()
                        If Not AnswerBox(f, shown, accept) Then
                            shown.Add(f.Text & "|" & f.GetType().Name)
                            If accept AndAlso f.AcceptButton IsNot Nothing Then f.AcceptButton.PerformClick() Else f.DialogResult = DialogResult.Cancel
                        End If
                    Next
                End Sub, body)
        Return shown
    End Function

    ''' <summary>Runs body while onTick runs every 50 ms on the same thread (it answers the modal
    ''' windows body opens).</summary>
    Public Sub Ticking(onTick As Action, body As Action)
        Dim ticker As New Timer With {.Interval = 50}
        AddHandler ticker.Tick, Sub() onTick()
        ticker.Start()
        Try
            body()
        Finally
            ticker.Dispose()
        End Try
    End Sub

    ''' <summary>If f is a message box, answers it with OK/Yes (accept) or No/Cancel, adds
    ''' "caption|text" to shown and returns True.</summary>
    Public Function AnswerBox(f As Form, shown As List(Of String), Optional accept As Boolean = True) As Boolean
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim textField = f.GetType().GetField("msgbox_text", flags)
        If textField Is Nothing Then Return False
        shown.Add(f.Text & "|" & CStr(textField.GetValue(f)))
        Dim buttons = CType(f.GetType().GetField("msgbox_buttons", flags).GetValue(f), MessageBoxButtons)
        Dim yesNo = buttons = MessageBoxButtons.YesNo OrElse buttons = MessageBoxButtons.YesNoCancel
        f.DialogResult = If(accept, If(yesNo, DialogResult.Yes, DialogResult.OK), If(yesNo, DialogResult.No, DialogResult.Cancel))
        Return True
    End Function

    ''' <summary>The captions of the message boxes answered, "a;b".</summary>
    Public Function Captions(shown As List(Of String)) As String
        Return String.Join(";", shown.Select(Function(s) Split(s, "|")(0)))
    End Function

    ''' <summary>Runs body; each window of type T that shows is handed to onShown (posted, so that
    ''' the message boxes it opens are answered) and closed after it. Message boxes are answered with
    ''' OK/Yes. Returns "caption|text" of each message box.</summary>
    Public Function WhileShown(Of T As Form)(body As Action, onShown As Action(Of T)) As List(Of String)
        Dim msgs As New List(Of String)
        Dim failure As Exception = Nothing
        Ticking(Sub()
                    Dim open = Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible).ToList()
                    ' A window is visible already while its Load shows a message box: that goes first.
                    Dim boxOpen = open.Any(Function(x) x.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) IsNot Nothing)
                    For Each f In open
                        If TypeOf f Is T AndAlso f.Tag IsNot "seen" AndAlso Not boxOpen Then
                            f.Tag = "seen"
                            f.BeginInvoke(Sub()
                                              Try
                                                  onShown(CType(f, T))
                                              Catch ex As Exception
                                                  failure = ex
                                              End Try
                                              If Not f.IsDisposed Then f.Close()
                                          End Sub)
                        ElseIf f.DialogResult = DialogResult.None Then
                            AnswerBox(f, msgs)
                        End If
                    Next
                End Sub,
                Sub()
                    body()
                    ' A window shown without waiting is handed over by the next ticks.
                    Dim until = Date.Now.AddSeconds(5)
                    While Application.OpenForms.OfType(Of T)().Any(Function(x) Not x.IsDisposed) AndAlso Date.Now < until
                        Application.DoEvents()
                        Threading.Thread.Sleep(10)
                    End While
                End Sub)
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Return msgs
    End Function

    ''' <summary>Types file into Mono's own file dialog and presses its Open/Save button.</summary>
    Public Sub ChooseInFileDialog(dialog As FileDialog, file As String)
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dialog), ComboBox).Text = file
        GetType(FileDialog).GetMethod("OnClickOpenSaveButton", flags).Invoke(dialog, {dialog, EventArgs.Empty})
    End Sub

    ''' <summary>The first column of the first row of sql on conn (GloADOConn if none).</summary>
    Public Function Scalar(sql As String, Optional conn As ADODB.Connection = Nothing) As Object
        Dim rs As New ADODB.Recordset
        DBOpenADODBRecordSet(True, If(conn, GloADOConn), rs, sql, False)
        Scalar = If(rs.EOF, Nothing, rs.Fields(0).Value)
        rs.Close()
    End Function

    ''' <summary>The rows of a query on conn (GloADOConn if none), "a|b;c|d".</summary>
    Public Function Rows(sql As String, Optional conn As ADODB.Connection = Nothing) As String
        Dim rs As New ADODB.Recordset
        DBOpenADODBRecordSet(True, If(conn, GloADOConn), rs, sql, False)
        Dim lines As New List(Of String)
        Do While Not rs.EOF
            lines.Add(String.Join("|", Enumerable.Range(0, rs.Fields.Count).Select(Function(i) "" & rs.Fields(i).Value)))
            rs.MoveNext()
        Loop
        rs.Close()
        Return String.Join(";", lines)
    End Function

    ''' <summary>Adds a row with the given fields (name, value, ...) to table as the program adds one:
    ''' DBOpenADODBRecordSet, AddNew, the fields, Update.</summary>
    Public Sub AddRow(table As String, ParamArray fields() As Object)
        Dim rs As New ADODB.Recordset
        DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT * FROM " & table, False)
        rs.AddNew()
        For i = 0 To fields.Length - 1 Step 2
            rs.Fields(CStr(fields(i))).Value = fields(i + 1)
        Next
        rs.Update()
        rs.Close()
    End Sub

    ''' <summary>What DBaseOpen does after its check and the status bar: the account fields
    ''' (accounts), the "#" tables of Externe Tabellen (externalTables) and the menus.</summary>
    Public Sub AsAfterOpen(Optional accounts As Boolean = True, Optional externalTables As Boolean = True)
        If accounts Then SollIstFillBoth(True)
        If externalTables Then
            Dim cat As New ADOX.Catalog
            cat.ActiveConnection = GloADOConn
            myfrmMain_Start.Menu_ExterneTabellen(cat)
        End If
        CallMain("SetMenueEnabled", True)
    End Sub

    ''' <summary>Every control of c and of its children.</summary>
    Public Function AllControls(c As Control) As List(Of Control)
        Dim all As New List(Of Control) From {c}
        For Each k As Control In c.Controls
            all.AddRange(AllControls(k))
        Next
        Return all
    End Function

    ''' <summary>Raises a control's event as Windows does, through its protected On... method.</summary>
    Public Sub Raise(c As Control, method As String, Optional e As EventArgs = Nothing)
        GetType(Control).GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>The server descriptor host/port/database/user/password of the MariaDB account
    ''' that .ci/run sets up (host and port from CYVIVAN_DB_HOST / CYVIVAN_DB_PORT).</summary>
    Public Function ServerDescriptor(database As String, Optional password As String = "cyvivan") As String
        Dim host = If(Environment.GetEnvironmentVariable("CYVIVAN_DB_HOST"), Net.IPAddress.Loopback.ToString())
        Dim port = If(Environment.GetEnvironmentVariable("CYVIVAN_DB_PORT"), "3306")
        Return host & "/" & port & "/" & database & "/cyvivan/" & password
    End Function

    ''' <summary>Calls a private routine of a form, as its event handler does.</summary>
    Public Sub CallForm(f As Form, name As String, ParamArray args() As Object)
        f.GetType().GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, args)
    End Sub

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

    ''' <summary>Opens a print window twice (open) and clicks its Vorschau and Drucken buttons, in
    ''' this order the first time and the other way round the second: each preview is closed once
    ''' its pages are made; print dialogs, input and message boxes are confirmed. Returns per order how
    ''' often the window's PrintDocument1 went to the printer and how often into a preview,
    ''' "printed|previewed;printed|previewed".</summary>
    Public Function PrintsInBothOrders(open As Func(Of Form)) As String
        Dim results As New List(Of String)
        For Each order In {"btnPreview btnPrint", "btnPrint btnPreview"}
            Dim f = open()
            Dim doc = CType(f.GetType().GetProperty("PrintDocument1", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(f), Printing.PrintDocument)
            Dim printed = 0, previewed = 0
            AddHandler doc.EndPrint, Sub() If doc.PrintController.IsPreview Then previewed += 1 Else printed += 1
            For Each name In order.Split(" "c)
                Dim before = printed + previewed, ticks = 0
                Ticking(Sub()
                            For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible AndAlso x.DialogResult = DialogResult.None).ToList()
                                If TypeOf d Is PrintPreviewDialog Then
                                    ticks += 1
                                    If printed + previewed > before OrElse ticks > 100 Then d.Close()
                                ElseIf TypeOf d Is frm_Inputbox Then
                                    CType(d, frm_Inputbox).myOK.Button1.PerformClick()
                                ElseIf Not AnswerBox(d, New List(Of String)) AndAlso d.AcceptButton IsNot Nothing Then
                                    d.AcceptButton.PerformClick()
                                End If
                            Next
                        End Sub, AddressOf AllControls(f).OfType(Of Button)().First(Function(b) b.Name = name).PerformClick)
            Next
            results.Add(printed & "|" & previewed)
            f.Close()
        Next
        Return String.Join(";", results)
    End Function
End Module
