' Changes or removes the password of the selected database, either a MySQL server account or a
' password-protected Access file. On load the user must agree to close the open database, and its
' location is kept in FName. OK is enabled only while the old password matches the stored one and
' the new entry is valid. On success the stored password is updated and the form closes; on
' failure the error is shown and the connections are released.
Imports MySql.Data.MySqlClient
Imports ADODB


Public Class frmST_Schutz

    ''' <summary>
    ''' Database location captured at load; in the server case it is split on "/", with part 0 used
    ''' as host and part 2 as user.
    ''' </summary>
    Private FName As String

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Close()
    End Sub

    Private Sub myOK_MyClick() Handles myOK.MyClick
        Dim txt As String
        Dim myCN As New ADODB.Connection
        Dim mySC As New MySqlConnection
        Dim myMC As New MySqlCommand
        Dim NP, AP As String

        On Error GoTo ErrHandler

        ' Empty inputs become `` so the ALTER statement below always receives two password tokens.
        NP = teNeuPW.Text : If NP = "" Then NP = "``"
        AP = teAltPW.Text : If AP = "" Then AP = "``"

        If GloServerSelected Then

            Dim FParts() As String = Split(FName, "/")

            DBOpenMySQLConn(mySC, FName, False, True)

            myMC.Connection = mySC
            ' User and host are escaped into the quoted literals, while the new password goes in
            ' as a parameter, unchanged even when empty.
            myMC.CommandText = "SET PASSWORD FOR '" & MySqlHelper.EscapeString(FParts(2)) & "'@'" & MySqlHelper.EscapeString(FParts(0)) & "' = PASSWORD(@NeuPW);"
            myMC.Parameters.AddWithValue("@NeuPW", teNeuPW.Text)
            myMC.ExecuteNonQuery()
            myMC.Dispose()
            mySC.Dispose()

        Else

            ' 12 is the ADO exclusive share mode, needed to change an Access database password.
            myCN.Mode = 12

            Dim myPR As String = "Provider=Microsoft."
            ' The provider follows the extension: .mdb uses Jet 4.0, .accdb uses ACE 12.0.
            If UCase(Microsoft.VisualBasic.Right(FName, 3)) = "MDB" Then myPR &= "Jet.OLEDB.4.0"
            If UCase(Microsoft.VisualBasic.Right(FName, 5)) = "ACCDB" Then myPR &= "ACE.OLEDB.12.0"
            ' The old password opens the file, with embedded quotes doubled.
            myPR &= ";Data Source = " & FName & ";Jet OLEDB:Database Password = """ & Replace(AP, """", """""") & """"
            myCN.ConnectionString = myPR
            myCN.Open()

            myCN.Execute("ALTER Database Password " & NP & " " & AP)

            myCN.Close()

        End If

        If teNeuPW.Text = "" Then txt = "gelöscht." Else txt = "eingetragen."
        MessageBox.Show("Ist " & txt, Text, MessageBoxButtons.OK, MessageBoxIcon.Information)

        GloAccessPwd = teNeuPW.Text
        Close()

        Exit Sub

ErrHandler:

        MessageBox.Show(Err.Description, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ' Only closes when the open bit is set, since closing a closed ADO connection raises an
        ' error.
        If (myCN.State And CInt(ADODB.ObjectStateEnum.adStateOpen)) <> 0 Then myCN.Close()
        myMC.Dispose()
        mySC.Dispose()

    End Sub

    Private Sub PW_TextChanged(sender As Object, e As EventArgs) Handles teAltPW.TextChanged, _
                                                                         teNeuPW.TextChanged, _
                                                                         teKonPW.TextChanged

        ' For example, old "a" matching the stored password, new "b" and confirm "b" enable OK;
        ' new "a" does not.
        myOK.Enabled = teAltPW.Text = GloAccessPwd And teAltPW.Text <> teNeuPW.Text And teNeuPW.Text = teKonPW.Text

    End Sub

    Private Sub frmST_Schutz_Load(sender As Object, e As EventArgs) Handles Me.Load

        SetHelpTopic(Me, "MenuStamm_Schutz")

        If MessageBox.Show("Die geöffnete Datenbank muss erst geschlossen werden." & vbCrLf & vbCrLf & _
                           "Wollen Sie das?", _
                           "Sicherheitskopie", _
                           MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then

            Close() : Exit Sub
        End If

        FName = GloDBLocalOrServer
        myfrmMain_Start.CloseDBase()

    End Sub

    Private Sub Me_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = Keys.Escape Then Close()
    End Sub

    Private Sub checkView_CheckedChanged(sender As Object, e As EventArgs) Handles checkView.CheckedChanged
        teNeuPW.UseSystemPasswordChar = Not checkView.Checked
        teKonPW.UseSystemPasswordChar = Not checkView.Checked
        teAltPW.UseSystemPasswordChar = Not checkView.Checked
    End Sub

End Class
