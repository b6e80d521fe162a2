Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions

''' <summary>
''' E-mail through clsEMail to a real SMTP server on 127.0.0.1: Debian's aiosmtpd, started per test
''' with its Mailbox handler, which stores each received mail as a file in a Maildir folder.
''' </summary>
Public Class MailTests

    ''' <summary>Runs body with a mail server on a free port; returns the mails it received.</summary>
    Private Function WithMailServer(body As Action(Of Integer)) As List(Of String)
        ' The Mailbox handler writes each mail it receives into this folder. Received reads the
        ' folder only after the server has been stopped.
        Dim maildir = Path.Combine(TempDir(), "maildir")
        ' The same port goes both to the server's listen address and to body, so the code under
        ' test reaches this server and no other.
        Dim port = Servers.FreePort()
        Dim server = Servers.Start(port, "-m", "aiosmtpd", "-n", "-l", "127.0.0.1:" & port, "-c", "aiosmtpd.handlers.Mailbox", maildir)
        Try
            ' The Finally kills the server even when a Check inside body throws, so no python
            ' process outlives the test. In that case the exception propagates and Received is
            ' never called.
            body(port)
        Finally
            Servers.Stop(server)
        End Try
        Return Received(maildir)
    End Function

    ''' <summary>The received mails, each with its base64 and encoded-word parts decoded and appended.</summary>
    Private Function Received(maildir As String) As List(Of String)
        Dim mails As New List(Of String)
        Dim newDir = Path.Combine(maildir, "new")
        ' If nothing was delivered, the "new" subfolder need not exist, and the result is an empty
        ' list. The no-mail test relies on this when it expects a count of 0.
        If Not Directory.Exists(newDir) Then Return mails
        For Each f In Directory.GetFiles(newDir)
            Dim raw = File.ReadAllText(f)
            Dim text As New System.Text.StringBuilder(raw)
            ' UTF-8 Q-encoded words, as mail headers carry non-ASCII subjects. Inside one, "=XX"
            ' with uppercase hex is a byte, "_" is a space and any other character is its own
            ' byte. For example, "Gr=C3=BC=C3=9Fe" gives the bytes for "Grüße".
            For Each m As Match In Regex.Matches(raw, "=\?utf-8\?Q\?([^?]*)\?=", RegexOptions.IgnoreCase)
                ' The alternation tries "=XX" first, so "=C3" is one match of length 3 and becomes
                ' byte &HC3. Anything else is matched by "." one character at a time.
                Dim bytes = Regex.Matches(m.Groups(1).Value, "=[0-9A-F]{2}|.").Cast(Of Match).Select(
                    Function(c) If(c.Value.Length = 3, Convert.ToByte(c.Value.Substring(1), 16), CByte(AscW(If(c.Value = "_", " ", c.Value)))))
                ' Decoded text is appended after the raw mail, not substituted, so checks with
                ' Contains find either form.
                text.AppendLine(System.Text.Encoding.UTF8.GetString(bytes.ToArray()))
            Next
            ' Matches a "base64" transfer-encoding value and lazily skips the part's remaining
            ' header lines up to the blank line. It then captures the encoded block, line breaks
            ' included. The capture ends at the first character outside the base64 alphabet, such
            ' as the "-" of a MIME boundary. Convert.FromBase64String ignores the embedded
            ' whitespace.
            For Each m As Match In Regex.Matches(raw, "base64\r?\n(?:[^\r\n]+\r?\n)*?\r?\n([A-Za-z0-9+/=\r\n]+)")
                text.AppendLine(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(m.Groups(1).Value)))
            Next
            mails.Add(text.ToString())
        Next
        Return mails
    End Function

    ''' <summary>Stammdaten > E-Mail-Vorlagen > Parameter on an open database: the filled form.</summary>
    Private Function ParaForm(port As Integer) As frmST_EMailPara
        ' A new database is opened before the form is shown, because Show raises Load. The fields
        ' are set after Show, so they replace whatever Load filled in.
        NewFileDatabase()
        Dim f As New frmST_EMailPara
        f.Show()
        f.texAdressFrom.Text = "verein@example.org"
        f.texAdressTo.Text = "kassenwart@example.org"
        f.texServer.Text = "127.0.0.1"
        f.texPort.Text = CStr(port)
        f.texUser.Text = "verein"
        f.texPasswort.Text = "geheim"
        Return f
    End Function

    Public Sub TestTestMailArrivesWithSubjectBodyAndAttachment()
        Dim attachment = Path.Combine(TempDir(), "Beitragsliste.txt")
        File.WriteAllText(attachment, "Anlage mit Beiträgen")
        ' The form work runs inside InMain, while the server listens. The mail checks run
        ' afterwards, on what the stopped server stored.
        Dim mails = WithMailServer(
            Sub(port) InMain(Sub()
                                 Dim f = ParaForm(port)
                                 f.texAnlagen.Text = attachment
                                 f.TextBody.Text = "Grüße vom Vorstand"
                                 Dim shown = Answering(Sub() f.Button1.PerformClick(), False)
                                 ' Exactly one shown message is expected; a second one would add a
                                 ' ";" to the joined string.
                                 Check.AreEqual("E-Mail gesendet.|E-Mail an kassenwart@example.org", String.Join(";", shown), "message")
                             End Sub))
        Check.AreEqual(1, mails.Count, "mails received")
        ' X-RcptTo is added by the aiosmtpd handler from the SMTP envelope, so this checks the
        ' real recipient, not just a header the client wrote.
        Check.IsTrue(mails(0).Contains("X-RcptTo: kassenwart@example.org") AndAlso mails(0).Contains("From: verein@example.org"), "addresses")
        Check.IsTrue(mails(0).Contains("E-Mail-Test für CyviVan"), "subject")
        Check.IsTrue(mails(0).Contains("Grüße vom Vorstand"), "body")
        ' The filename comes from the attachment's MIME header, and the text from its decoded
        ' base64 part.
        Check.IsTrue(mails(0).Contains("filename=Beitragsliste.txt") AndAlso mails(0).Contains("Anlage mit Beiträgen"), "attachment")
    End Sub

    Public Sub TestTestMailWithoutSenderOrServerShowsMessage()
        Dim mails = WithMailServer(
            Sub(port) InMain(Sub()
                                 Dim f = ParaForm(port)
                                 ' Two clicks, each with one required field cleared: first the
                                 ' sender, then the server. Both must give the same message and
                                 ' send nothing.
                                 f.texAdressFrom.Text = ""
                                 Dim shown = Answering(Sub() f.Button1.PerformClick(), False)
                                 f.texAdressFrom.Text = "verein@example.org"
                                 f.texServer.Text = ""
                                 shown.AddRange(Answering(Sub() f.Button1.PerformClick(), False))
                                 Dim expected = "Testnachricht an: kassenwart@example.org|Absender, Ausgangsserver oder Passwort fehlen"
                                 Check.AreEqual(expected & ";" & expected, String.Join(";", shown), "messages")
                             End Sub))
        ' The server ran but stored nothing, so neither click reached SMTP.
        Check.AreEqual(0, mails.Count, "mails received")
    End Sub

    ''' <summary>The body of template Gruß for the first member, as a mail (or an Outlook link).</summary>
    Private Shared Function TemplateBody(inhalt As String, outlook As Boolean) As String
        Dim body = ""
        InMain(Sub()
                   NewFileDatabase()
                   ' The name/value pairs are column, value: Name "Gruß", Betreff "Gruß", Inhalt
                   ' the given text.
                   AddRow("EMails", "Name", "Gruß", "Betreff", "Gruß", "Inhalt", inhalt)
                   Dim rs As New ADODB.Recordset
                   DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT * FROM Mitglieder", False)
                   ' The test relies on EMail_Read writing the template text for the recordset's
                   ' current member into body.
                   EMail_Read("Gruß", False, "", "", "", body, rs, outlook)
                   rs.Close()
               End Sub)
        Return body
    End Function

    Public Sub TestTemplateWithOpenBraceIsRead()
        ' A "{" in the template must come through unchanged.
        Check.AreEqual("Bis bald :-{", TemplateBody("Bis bald :-{", False), "body")
    End Sub

    Public Sub TestOutlookLinkEscapesLineBreaksWithoutPlaceholder()
        ' With the Outlook flag, CRLF becomes %0D%0A as a link requires, even when the text has no
        ' placeholder.
        Check.AreEqual("Hallo%0D%0ABis bald", TemplateBody("Hallo" & vbCrLf & "Bis bald", True), "body")
    End Sub

    Public Sub TestMailsToMembersArriveAndAreLogged()
        Dim log As New List(Of String)
        Dim mails = WithMailServer(
            Sub(port) InMain(Sub()
                                 NewFileDatabase()
                                 For Each o In {"EMail_From=verein@example.org", "EMail_Server=127.0.0.1", "EMail_Port=" & port, "EMail_User=verein",
                                                "EMail_Passwd=geheim", "EMail_Field=EMail1", "EMail_Vorlage=Einladung"}
                                     ' Each "Key=Value" is split at "=" and only parts 0 and 1 are
                                     ' used, so a value must not contain "=". For example,
                                     ' "EMail_Port=2525" stores "2525" under EMail_Port.
                                     OptionPut(Split(o, "=")(0), Split(o, "=")(1))
                                 Next
                                 Dim rs As New ADODB.Recordset
                                 DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT * FROM EMails", False)
                                 rs.AddNew()
                                 rs.Fields("Name").Value = "Einladung"
                                 rs.Fields("Betreff").Value = "Einladung zur Versammlung"
                                 rs.Fields("Inhalt").Value = "Die Versammlung ist am Freitag."
                                 rs.Update()
                                 rs.Close()
                                 GloADOConn.Execute("DELETE FROM Mitglieder")      ' the new file's sample member
                                 DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT * FROM Mitglieder", False)
                                 ' Three members, the middle one without an address. This expects
                                 ' one member counted as empty, no wrong addresses, and two mails.
                                 For Each m In {"1|Albers|Anna|anna@example.org", "2|Brandt|Bernd|", "3|Claus|Carla|carla@example.org"}
                                     Dim v = Split(m, "|")
                                     rs.AddNew()
                                     rs.Fields("MNr").Value = CInt(v(0))
                                     rs.Fields(KEYFIELDNAMES(KF_EIN)).Value = #1/1/2020#
                                     rs.Fields(KEYFIELDNAMES(KF_NAC)).Value = v(1)
                                     rs.Fields(KEYFIELDNAMES(KF_VOR)).Value = v(2)
                                     rs.Fields("Merker").Value = False
                                     ' An empty fourth part leaves EMail1 unset rather than
                                     ' storing "".
                                     If v(3) <> "" Then rs.Fields("EMail1").Value = v(3)
                                     rs.Update()
                                 Next
                                 rs.Close()

                                 Dim f As New frmDatei_EMail
                                 f.Show()
                                 ' Two test runs that end by themselves before: they leave sending to all.
                                 Answering(Sub() f.btnTest.PerformClick(), False)
                                 Answering(Sub() f.btnTest.PerformClick(), False)
                                 Dim shown = Answering(Sub() f.btnSendMail.PerformClick(), False)
                                 ' Sending to all must finish without any message box.
                                 Check.AreEqual("", String.Join(";", shown), "messages")
                                 Check.AreEqual("1", f.laEmpty.Text, "members without address")
                                 Check.AreEqual("0", f.laError.Text, "wrong addresses")
                                 ' ORDER BY ID keeps log rows in sending order, so the expected
                                 ' string lists Albers before Claus.
                                 DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT * FROM EMailsLog ORDER BY ID", False)
                                 Do Until rs.EOF
                                     log.Add(rs.Fields("An").Value & "|" & rs.Fields("Mitglied").Value & "|" & rs.Fields("Vorlage").Value)
                                     rs.MoveNext()
                                 Loop
                                 rs.Close()
                             End Sub))
        ' Each log row is recipient|"Nachname, Vorname"|template name, only for the two members
        ' that have an address.
        Check.AreEqual("anna@example.org|Albers, Anna|Einladung;carla@example.org|Claus, Carla|Einladung", String.Join(";", log), "EMailsLog")
        Check.AreEqual(2, mails.Count, "mails received")
        For Each m In mails
            Check.IsTrue(m.Contains("Einladung zur Versammlung") AndAlso m.Contains("Die Versammlung ist am Freitag."), "subject and body")
        Next
        Check.IsTrue(mails.Any(Function(m) m.Contains("X-RcptTo: anna@example.org")) AndAlso mails.Any(Function(m) m.Contains("X-RcptTo: carla@example.org")), "recipients")
    End Sub
End Class

''' <summary>The python servers the tests start on 127.0.0.1: Debian's python3 and its packages.</summary>
Public Module Servers
    Public Function FreePort() As Integer
        ' Port 0 lets the OS choose a free port, which is released again by Stop so the server can
        ' bind it.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
    End Function

    ''' <summary>A file of the repository, found from this source file's place.</summary>
    Public Function Repo(dir As String, name As String, <CallerFilePath> Optional here As String = "") As String
        ' here is the calling source file's path. Two GetDirectoryName calls climb from the file
        ' to its folder's parent, so /r/tests/X.vb with dir "d" gives /r/d/name.
        Return Path.Combine(Path.GetDirectoryName(Path.GetDirectoryName(here)), dir, name)
    End Function

    ''' <summary>Starts python3 with these arguments and waits until it listens on the port.</summary>
    Public Function Start(port As Integer, ParamArray args() As Object) As Process
        ' Each argument is wrapped in double quotes so a path with spaces stays one argument.
        ' UseShellExecute False starts python3 directly.
        Dim p = Process.Start(New ProcessStartInfo("/usr/bin/python3", String.Join(" ", args.Select(Function(a) """" & a & """"))) With {.UseShellExecute = False})
        Dim until = Now.AddSeconds(15)
        Do
            Try
                ' A successful connection proves the server listens. The client is disposed at
                ' once and only the process is returned.
                Using c As New TcpClient("127.0.0.1", port)
                    Return p
                End Using
            Catch ex As SocketException
                ' Gives up when python3 has exited (for example, a missing module) or 15 seconds
                ' have passed. It stops the process and names the command in the exception.
                If p.HasExited OrElse Now > until Then
                    [Stop](p)
                    Throw New Exception("python3 " & String.Join(" ", args) & " does not listen on " & port)
                End If
                ' Retries every 100 ms until the deadline.
                Threading.Thread.Sleep(100)
            End Try
        Loop
    End Function

    Public Sub [Stop](p As Process)
        ' A Nothing process or one that has already exited needs no stopping.
        If p Is Nothing OrElse p.HasExited Then Exit Sub
        p.Kill()
        ' Waiting makes sure the process has ended before the caller reads its maildir or reuses
        ' the port.
        p.WaitForExit()
    End Sub
End Module
