Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms.DataVisualization.Charting
Public Class frmRegistrieren
    ''' <summary>
    ''' Holds up to 23 strings, indices 0 to 22, though Load fills only some of them and passes each
    ''' through Decrypt. Index 15 is set later in TextBox5_TextChanged. The other unassigned slots
    ''' stay Nothing.
    ''' </summary>
    Dim DeCo(22) As String
    ''' <summary>
    ''' True until the first TextBox5.TextChanged event has been swallowed, so the text Load writes
    ''' into TextBox5 is not checked as if the user had typed it.
    ''' </summary>
    Dim FirstTime As Boolean
    ''' <summary>
    ''' Counts failed key attempts for this form instance and sets the doubling wait in
    ''' btnRegi_Click. It starts at 0.
    ''' </summary>
    Dim ak As Short

    Private Sub frmRegistrieren_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetHelpTopic(Me, "MenuRegistrieren")
        SetControlFont(Me)
        Dim myTT As ToolTip = New ToolTip
        myTT.SetToolTip(btnEmail, "... und E-Mail-Programm starten")
        myTT.SetToolTip(btnRegi, "... und in der Windows-Registry eintragen")
        myTT.SetToolTip(checkAnmich, "... an meine E-Mail-Adresse")
        DeCo(1) = "xU/eng7+LOfFXukDb7gglhTzZTJ91y+dw3RcAKgtT70="
        DeCo(2) = "R0xSzmo0xNLozXHrPCAmV1rdQb5joC48r7mCoU4DKRMrS5IXZhvihA=="
        DeCo(3) = "/45ZuKCATWNzqEhth4KIEOwG53HSBTJGvrmMBTI8AGpf6AxW/GO5On1yza7EfOZbkx+R5cAx3pMQvYkYfrmmcvmUUWprlkErttc5D0JtzPk4rH+RmaFtvi2USb6g+9TuWHtkTzujxWkNu5gL8jSVTg=="
        DeCo(4) = "TVjqUSp9T3xSnUvZ3OEKPvY+vGsyuNSlzNfCBTrb95DQs9m7YgiDBWyg6+YaZAvYaKf+hEUa7j8="
        DeCo(5) = "JItSgLDGXl2TCLusi+w6rmuyPfgm+r0mjL7LlAfABQGBkldNO0Q70A=="
        DeCo(6) = "YjIamXiosVDT9zI9uinbw/b4v859zQeFaT+AbrhHiNV9pv2jElt4QQ=="
        DeCo(7) = "n13nWGe3Tr53aXWNzotsnVmb6h1rfISWvOsrL0kgMATubJyspq8SUf+1kb7hRMYXLaYF4b8AESd9quSgVuMsqnBDkiF14AslwqsSBNgk3EoneBDa+2m7FdLDMOBWfYgxMYRUpoS5k7iLPykHIbKG/Upe2iImSvMGu47H0hl+3WfTek9I2Z25Uv2OvaNlzl06Mg+RUaRWv7U8iJQDIADytzL8AZ8x8onz"
        DeCo(8) = "pXpGkKhf0swf7/44inYyjk+F8vzswR5NnAv3g6BTFhvYgl0qUN+9ifErgLFlp7If"
        DeCo(9) = "KObf8Tq422DRwPBuqyyaHf54dHmC1VbNnj92Oj9SfWYW5TaqsEYwAA=="
        DeCo(10) = "vbrdqtyiQaz3XVZ08NJ/j7n8qEB1Z1bT8F7nWKBvvW22Y5jONZ2BviMPGHUDQz5GRtSVYCsGhA6o+6UwsznewA=="
        DeCo(11) = "YjIamXiosVDT9zI9uinbwzZ1Ga0KdecYbmk8FVxOatk="
        DeCo(16) = "vJuUg1NTVqyjdDlC8bBGUg927LdnZrXvMvZYdnC8Eot5+W9HMaxkHcnRaT9PZky8D9aCx2ZDym+HtChneOrU1mw1P3C+8q7w"
        DeCo(20) = "VOreybzreOda4cNHmlTdMtXtiCKRVdOv/92yejSPdTq8R6C82qRgLapfvTFdhtsrKexB0Tl23OBRE+whTDEG+Q=="
        DeCo(21) = "+qRlCmVHBMDcuqklo6gySg=="
        DeCo(22) = "JCQaSgv+AqJ/vkT1Si1idqI/04BuA0+RkFpTchsPG+I="
        ' Nothing compares equal to "" in VB, so the unassigned slots are skipped and only the
        ' filled entries go to Decrypt.
        For i As Short = 0 To 22
            If DeCo(i) <> "" Then
                DeCo(i) = Decrypt(DeCo(i))
            End If
        Next
        Text = "Programm registrieren"
        labIBAN.Text = DeCo(16)
        ' Must be set before TextBox5 is assigned below. If the stored value equals the text
        ' already in TextBox5, no TextChanged event fires, and the user's first edit is the one
        ' that gets skipped.
        FirstTime = True
        ' The four name fields and the key are read from the settings section whose name is
        ' DeCo(11), under keys "1" to "5". An empty string is used when a key is absent.
        TextBox1.Text = VB.GetSetting(Application.ProductName, DeCo(11), "1", "")
        TextBox2.Text = VB.GetSetting(Application.ProductName, DeCo(11), "2", "")
        TextBox3.Text = VB.GetSetting(Application.ProductName, DeCo(11), "3", "")
        TextBox4.Text = VB.GetSetting(Application.ProductName, DeCo(11), "4", "")
        TextBox5.Text = VB.GetSetting(Application.ProductName, DeCo(11), "5", "")
        checkMySQL.Checked = GloServerRegistered
        ' Runs once here, then again from checkMySQL_CheckStateChanged, so the transfer text
        ' follows the checkbox.
        labÜberweisenText()
    End Sub
    ''' <summary>
    ''' Builds the transfer hint from DeCo(21) and appends DeCo(22) only when checkMySQL is ticked.
    ''' It repeats the price wording that btnEmail_Click puts into the order mail.
    ''' </summary>
    Private Sub labÜberweisenText()
        Dim myStr As String

        myStr = "Sie überweisen " & DeCo(21)
        If checkMySQL.Checked Then myStr = myStr & DeCo(22)
        myStr = myStr & vbCrLf & "auf mein Girokonto."
        labÜberweisen.Text = myStr
    End Sub
    Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If Asc(e.KeyChar) = 27 Then ' Escape
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Enter in the four name fields is turned into Tab so focus moves on instead of the key being
    ''' ignored. TextBox5 is not wired here.
    ''' </summary>
    Private Sub Registrieren_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress, TextBox2.KeyPress, TextBox3.KeyPress, TextBox4.KeyPress
        If e.KeyChar = vbCr Then
            System.Windows.Forms.SendKeys.Send(vbTab)
        End If
    End Sub
    Private Sub Bestellen_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles teBestellen1.KeyPress, teBestellen2.KeyPress, teBestellen3.KeyPress, teBestellen4.KeyPress, teBestellen5.KeyPress, teBestellen6.KeyPress
        If e.KeyChar = vbCr Then
            System.Windows.Forms.SendKeys.Send(vbTab)
        End If
    End Sub
    ''' <summary>
    ''' Builds a mailto URL in which "%0D%0A" is a URL-encoded CR LF. The subject is DeCo(11) plus
    ''' the address in teBestellen5. SendMail receives the whole string. A second mail to the user's
    ''' own address is built only when checkAnmich is ticked.
    ''' </summary>
    Private Sub btnEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmail.Click
        Dim myStr As String

        myStr = "mailto:" & DeCo(8) & "?Subject=" & DeCo(11) & " " & teBestellen5.Text & "&Body="
        myStr = myStr & DeCo(1) & DeCo(2) & "%0D%0A"
        myStr = myStr & "%0D%0A" & DeCo(3)
        myStr = myStr & Anmeldeinfo()
        ' The price part repeats the labÜberweisenText logic, so the mail and the on-screen hint
        ' match for the current checkbox state.
        myStr = myStr & "Die " & DeCo(21)
        If checkMySQL.Checked Then myStr = myStr & DeCo(22)
        myStr = myStr & DeCo(20)
        myStr = myStr & "%0D%0A%0D%0A" & DeCo(4)
        myStr = myStr & "%0D%0A" & teBestellen1.Text
        SendMail(myStr)
        If checkAnmich.Checked Then
            myStr = "mailto:" & teBestellen5.Text & "?Subject=" & Application.ProductName & " " & Application.ProductVersion & "&Body="
            myStr = myStr & DeCo(1)
            ' Each salutation option adds different text after DeCo(1): "r " plus the label for
            ' radHerr, a space plus the label for radFrau, or DeCo(9) for radOhne. Only the
            ' checked radio button contributes.
            If radHerr.Checked Then myStr = myStr & "r " & radHerr.Text & " " & teBestellen1.Text
            If radFrau.Checked Then myStr = myStr & " " & radFrau.Text & " " & teBestellen1.Text
            If radOhne.Checked Then myStr = myStr & DeCo(9)
            myStr = myStr & "!%0D%0A%0D%0A" & DeCo(10)
            myStr = myStr & Anmeldeinfo()
            myStr = myStr & DeCo(7)
            myStr = myStr & "%0D%0A%0D%0A" & DeCo(4)
            myStr = myStr & "%0D%0A" & DeCo(5)
            SendMail(myStr)
        End If
    End Sub
    ''' <summary>
    ''' Returns the order form as label and value pairs, one per URL-encoded line, with two line
    ''' breaks before and after. The differing runs of spaces line up the values under labels of
    ''' different lengths. Both mails in btnEmail_Click embed it.
    ''' </summary>
    Private Function Anmeldeinfo() As String
        Dim myStr As String

        myStr = "%0D%0A%0D%0A" & laAnf0.Text & "  "
        If radHerr.Checked Then myStr = myStr & radHerr.Text
        If radFrau.Checked Then myStr = myStr & radFrau.Text
        If radOhne.Checked Then myStr = myStr & radOhne.Text
        myStr = myStr & "%0D%0A" & laAnf1.Text & "    " & teBestellen1.Text
        myStr = myStr & "%0D%0A" & laAnf2.Text & "  " & teBestellen2.Text
        myStr = myStr & "%0D%0A" & laAnf3.Text & " " & teBestellen3.Text
        myStr = myStr & "%0D%0A" & laAnf4.Text & " " & teBestellen4.Text
        myStr = myStr & "%0D%0A" & laAnf5.Text & "   " & teBestellen5.Text
        myStr = myStr & "%0D%0A" & laAnf6.Text & "  " & teBestellen6.Text
        myStr = myStr & "%0D%0A%0D%0A"
        Return myStr
    End Function

    Private Sub myCl_MyClick() Handles myCL.MyClick
        Me.Close()
    End Sub
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' Simulates an F1 keypress instead of opening help directly.
        SendKeys.Send("{F1}")
    End Sub
    Private Sub teBestellen_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles teBestellen1.TextChanged, teBestellen5.TextChanged
        Dim ik As Short

        ik = InStr(teBestellen5.Text, "@")
        btnEmail.Enabled = (Len(teBestellen1.Text) > 4) And (ik > 3) And (Len(teBestellen5.Text) > ik + 2)
    End Sub
    Private Sub btnPayPal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPayPal.Click
        SendLink("https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID")
    End Sub
    ''' <summary>
    ''' Packs the four name fields into a 100-character buffer as fixed 25-character slots,
    ''' truncating longer text and padding with spaces. It then computes two weighted character
    ''' sums. Example: with all fields empty, every character is 32, so as1 = 32*(3100+5050) =
    ''' 260800 and as2 = 32*(3300+5050) = 267200.
    ''' </summary>
    Private Sub btnRegi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegi.Click
        Dim ik As Short
        Dim as1, as2 As Integer
        Dim myReg As String
        Dim DeCoC(3) As String

        myReg = Space(100)
        Mid(myReg, 1, 25) = TextBox1.Text
        Mid(myReg, 26, 25) = TextBox2.Text
        Mid(myReg, 51, 25) = TextBox3.Text
        Mid(myReg, 76, 25) = TextBox4.Text
        For ik = 1 To 100
            ' as2 exceeds as1 by twice the sum of all 100 character codes, so the two sums never
            ' coincide and a key can match at most one of them.
            as1 = as1 + Asc(Mid(myReg, ik, 1)) * (31 + ik)
            as2 = as2 + Asc(Mid(myReg, ik, 1)) * (33 + ik)
        Next
        ' A key whose Val is 0 or negative skips both the check and saving, but the main form
        ' label is still refreshed below.
        If Val(TextBox5.Text) > 0 Then
            If CDbl(TextBox5.Text) = as1 Or CDbl(TextBox5.Text) = as2 Then
                SaveSetting(Application.ProductName, "Registrierung", "1", TextBox1.Text)
                SaveSetting(Application.ProductName, "Registrierung", "2", TextBox2.Text)
                SaveSetting(Application.ProductName, "Registrierung", "3", TextBox3.Text)
                SaveSetting(Application.ProductName, "Registrierung", "4", TextBox4.Text)
            Else
                ' The first failure lifts ak from 0 through 1 to 2. Each later failure adds 1. The
                ' wait, in seconds, is 2^ak and shown in the message: 4, 8, 16 and so on.
                If ak = 0 Then ak = 1
                ak = ak + 1
                DeCoC(1) = "zW0j0/V6OCW9+ojjDeNgSjgvSDZxYTn/VNzYiX52Ah7l6zv6OpIQGinRBsIW6M2gxZGdd+cydZVfbb4LU9pORDLdLNUqEX0msIEauTUd17g="
                DeCoC(2) = "3m7rFnBOQdLBO/sUSMHx7Q=="
                DeCoC(3) = "lzV6cddGFpXtdamRB1xDzhHnCdbOym1XD5pbhLVKCxWCp/36WIEP1gHQEsi2xc7kY/bb9FyeEMg="
                For ik = 1 To 3
                    DeCoC(ik) = Decrypt(DeCoC(ik))
                Next
                MessageBox.Show(DeCoC(1) & vbCr & DeCoC(2) & Str(2 ^ CDbl(ak)) & DeCoC(3), DeCo(11), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Sleeps on the UI thread, so the form does not respond for the whole delay.
                Threading.Thread.Sleep((2 ^ CDbl(ak) * 1000))
            End If
            ' The key is stored under "5" whether or not it matched. Only the name fields are
            ' saved on success.
            SaveSetting(Application.ProductName, "Registrierung", "5", TextBox5.Text)
        End If
        ' GetRegistrierung's result decides the main form's status text, and an empty result
        ' counts as failure.
        myReg = GetRegistrierung()
        If myReg = "" Then
            myfrmMain_Start.laRegi.Text = "Registrierung fehlgeschlagen"
        Else
            myfrmMain_Start.laRegi.Text = "Registriert für: " & myReg
        End If
    End Sub
    ''' <summary>
    ''' Acts only on a key of 6 or 7 characters with a non-zero Val. Assigning TextBox5.Text inside
    ''' this handler raises it again. Because Str puts a leading space before positive numbers,
    ''' Str(636647) is 7 characters long, so the nested call runs the full check on the refilled
    ''' fields.
    ''' </summary>
    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        Dim ik As Short
        Dim myReg As String
        Dim DeCoW(3) As String
        Dim DeCoF(3) As String
        Dim as1, as2 As Integer

        If FirstTime Then
            FirstTime = False
        Else
            If Len(TextBox5.Text) >= 6 Then
                If Len(TextBox5.Text) <= 7 Then
                    If Val(TextBox5.Text) <> 0 Then
                        DeCoW(0) = "gcyPuOW8lwZOt6fiGw+AushUQwGaTjwasyKOqpj4cWlhHT/V0JaJWwmOlhFjJqdtO+anomHiLvE="
                        DeCoW(1) = "bDPqRsnG2cjf5ZkbdmhwyvrnOqIetxuNJLyOWrpLHUCN3KMU8RLcxw=="
                        DeCoW(2) = "VSCu7oFjoChyH3qoijItz7uyrI0lN8SPC7OWrtG0nriSxcgCtj8pzv5vPwkOJPJ5"
                        DeCoW(3) = "o+YmLXZwl7g8G4PnB0HS4SA00F+uOdnd"
                        ' Reset on every qualifying change, so GloDravidor is True only while the
                        ' last check took the DeCoW branch.
                        GloDravidor = False
                        For ik = 0 To 3
                            DeCoW(ik) = Decrypt(DeCoW(ik))
                        Next
                        If TextBox4.Text = DeCoW(3) Then
                            Beep()
                            TextBox1.Text = DeCoW(0)
                            TextBox2.Text = DeCoW(1)
                            TextBox3.Text = DeCoW(2)
                            TextBox4.Text = DeCoW(3)
                            TextBox5.Text = Str(636647)
                            GloDravidor = True
                        End If
                        DeCoF(0) = "BX2i6LsQazOKU0aiMLalKXOBL7JL2Kvy"
                        DeCoF(1) = "kohkFpvwZ2U="
                        DeCoF(2) = "E7zyZUwXduyEYamBsh09WQqBp3Vnpgdh"
                        DeCoF(3) = "8FvV5sudNKOAi/K/S19HqnHiBOJw3kux"
                        For ik = 0 To 3
                            DeCoF(ik) = Decrypt(DeCoF(ik))
                        Next
                        ' A second fixed input, one letter per field, replaces the fields with the
                        ' decrypted DeCoF values and a fixed key.
                        If TextBox1.Text = "E" And TextBox2.Text = "L" And TextBox3.Text = "S" And TextBox4.Text = "A" Then
                            Beep()
                            TextBox1.Text = DeCoF(0)
                            TextBox2.Text = DeCoF(1)
                            TextBox3.Text = DeCoF(2)
                            TextBox4.Text = DeCoF(3)
                            TextBox5.Text = Str(444462)
                        End If
                        ' Same packing and sums as btnRegi_Click. The two copies must stay
                        ' identical or the two paths would accept different keys.
                        myReg = Space(100)
                        Mid(myReg, 1, 25) = TextBox1.Text
                        Mid(myReg, 26, 25) = TextBox2.Text
                        Mid(myReg, 51, 25) = TextBox3.Text
                        Mid(myReg, 76, 25) = TextBox4.Text
                        For ik = 1 To 100
                            as1 = as1 + Asc(Mid(myReg, ik, 1)) * (31 + ik)
                            as2 = as2 + Asc(Mid(myReg, ik, 1)) * (33 + ik)
                        Next
                        ' On a match, all five values are saved. A match on as2 means a server
                        ' registration and one on as1 a local one, which GloServerRegistered
                        ' records.
                        If CDbl(TextBox5.Text) = as1 Or CDbl(TextBox5.Text) = as2 Then
                            SaveSetting(Application.ProductName, "Registrierung", "1", TextBox1.Text)
                            SaveSetting(Application.ProductName, "Registrierung", "2", TextBox2.Text)
                            SaveSetting(Application.ProductName, "Registrierung", "3", TextBox3.Text)
                            SaveSetting(Application.ProductName, "Registrierung", "4", TextBox4.Text)
                            SaveSetting(Application.ProductName, "Registrierung", "5", TextBox5.Text)
                            myReg = TextBox1.Text & " " & TextBox2.Text & " " & TextBox3.Text & " " & TextBox4.Text
                            ' DeCo(15) gets DeCo(6) followed by the trimmed full name.
                            DeCo(15) = DeCo(6) & Trim(myReg)
                            GloServerRegistered = CDbl(TextBox5.Text) = as2
                            checkMySQL.Checked = GloServerRegistered
                        End If
                        ' Runs even without a match, so the title shows "MySQL" or "Local" from
                        ' whatever GloServerRegistered last held.
                        myfrmMain_Start.Text = Application.ProductName & " " & Application.ProductVersion
                        If GloServerRegistered Then
                            myfrmMain_Start.Text = myfrmMain_Start.Text & " MySQL"
                        Else
                            myfrmMain_Start.Text = myfrmMain_Start.Text & " Local"
                        End If
                        checkMySQL.Checked = GloServerRegistered
                        myfrmMain_Start.MDIBackground()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub checkView_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkView.CheckedChanged
        ' Ticking checkView shows the key in plain text; unticking masks it again.
        TextBox5.UseSystemPasswordChar = Not checkView.Checked
    End Sub

    Private Sub checkMySQL_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles checkMySQL.CheckStateChanged
        labÜberweisenText()
    End Sub

    ''' <summary>
    ''' Each click on either button opens a new, non-modal privacy form.
    ''' </summary>
    Private Sub btnDatenschutz_Click(sender As Object, e As EventArgs) Handles btnDatenschutz.Click, Button1.Click
        Dim myfrm As New frm_Datenschutz
        myfrm.Show()
    End Sub
End Class
