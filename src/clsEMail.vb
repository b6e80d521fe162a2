Imports System.Net
Imports System.Net.Mail
Imports System.ComponentModel
Imports System.Text.RegularExpressions
''' <summary>
''' Sends one e-mail over SMTP with System.Net.Mail. The caller sets the EMail_ fields and calls
''' EMail_Send, which returns True when the server accepted the mail. Attachments are paths
''' separated by ";" (a "{DB-Pfad}" in them is expanded). In an HTML body, an img tag whose src is a
''' local file sends that picture embedded in the mail.
''' </summary>
Public Class clsEMail

    Public EMail_From, EMail_To, EMail_Server, EMail_User, EMail_Passwd As String
    Public EMail_Subject, EMail_Body, EMail_Attachment As String
    Public EMail_Port As Integer = 25
    Public EMail_Priority As Integer = MailPriority.Normal
    Public EMail_SSL, EMail_HTML As Boolean

    ' Raised when a send is given up because the server did not finish it within the timeout.
    Public Event MyEMailSend_Canceled()

    Private SendDone, SendOK As Boolean
    Private Utf8 As New System.Text.UTF8Encoding(False)      ' without a byte order mark in the text

    Public Function EMail_Send() As Boolean
        Dim Message As New MailMessage
        Dim Client As New SmtpClient(EMail_Server, EMail_Port)
        Dim Anlage As String
        Dim Wait As New Stopwatch

        Try
            Message.From = New MailAddress(EMail_From)
            Message.To.Add(EMail_To)
            Message.Subject = EMail_Subject
            Message.SubjectEncoding = Utf8
            Message.BodyEncoding = Utf8
            Message.Priority = EMail_Priority
            Message.Body = EMail_Body
            Message.IsBodyHtml = EMail_HTML
            If EMail_HTML Then
                Dim View As AlternateView = HTMLView(EMail_Body)
                If View.LinkedResources.Count > 0 Then Message.AlternateViews.Add(View)
            End If
            For Each Anlage In Split(PathNameLong("" & EMail_Attachment), ";")
                If Trim(Anlage) <> "" Then Message.Attachments.Add(New Attachment(Trim(Anlage)))
            Next

            Client.EnableSsl = EMail_SSL
            If EMail_User <> "" Then Client.Credentials = New NetworkCredential(EMail_User, EMail_Passwd)
            AddHandler Client.SendCompleted, AddressOf SendCompleted

            ' Sent in the background so that the windows keep painting while the server answers.
            SendDone = False
            SendOK = False
            Client.SendAsync(Message, Nothing)
            Wait.Start()
            Do Until SendDone
                If Wait.ElapsedMilliseconds > Client.Timeout Then
                    ' The server did not finish within the timeout (100 s): the send is given up.
                    RemoveHandler Client.SendCompleted, AddressOf SendCompleted
                    Client.SendAsyncCancel()
                    RaiseEvent MyEMailSend_Canceled()
                    Return False
                End If
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
        Catch ex As Exception
            ' An invalid address, a missing attachment or a server setting that SmtpClient refuses
            SendOK = False
        End Try
        Message.Dispose()
        Return SendOK
    End Function

    Private Sub SendCompleted(sender As Object, e As AsyncCompletedEventArgs)
        ' An error from the server (refused, unreachable, recipient unknown) gives False.
        SendOK = Not e.Cancelled And e.Error Is Nothing
        SendDone = True
    End Sub

    Private Function HTMLView(Body As String) As AlternateView
        ' <img src="C:\Bilder\Logo.jpg"> becomes <img src="cid:bild1"> with the file embedded.
        Dim Bilder As New List(Of LinkedResource)
        Body = Regex.Replace(Body, "(<img[^>]*\ssrc\s*=\s*"")([^""]+)("")",
                             Function(m As Match)
                                 If Not IO.File.Exists(m.Groups(2).Value) Then Return m.Value
                                 Dim Bild As New LinkedResource(m.Groups(2).Value)
                                 Bild.ContentId = "bild" & (Bilder.Count + 1)
                                 Bilder.Add(Bild)
                                 Return m.Groups(1).Value & "cid:" & Bild.ContentId & m.Groups(3).Value
                             End Function, RegexOptions.IgnoreCase)
        HTMLView = AlternateView.CreateAlternateViewFromString(Body, Utf8, "text/html")
        For Each Bild As LinkedResource In Bilder
            HTMLView.LinkedResources.Add(Bild)
        Next
    End Function

End Class
