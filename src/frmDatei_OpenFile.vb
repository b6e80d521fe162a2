' Lets the user pick a database to open or create, either a local Access file or a MySQL server
' connection, and returns the choice through MyFileName. The two radio buttons switch the mode and
' set ServerSelect, which MyOK_Click reads to decide how to build the result. Picking an entry
' from the recent list fills the fields through SetFieldText. A server choice is encoded as
' host/port/database/user/password joined by slashes, and cancelling returns an empty name. The
' window position is restored on load and saved on closing.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports MySql.Data.MySqlClient

Public Class frmDatei_OpenFile
    ''' <summary>
    ''' Result for the caller: empty after cancel, a file path for a local database, or the
    ''' slash-separated server string.
    ''' </summary>
    Private FileName As String
    ''' <summary>
    ''' When True, the browse button shows a save dialog instead of an open dialog.
    ''' </summary>
    Private FileSave As Boolean
    ''' <summary>
    ''' Read on load to choose between the copy and the open help topic.
    ''' </summary>
    Private CopyFile As Boolean
    ''' <summary>
    ''' Mirrors the mode radio buttons and is set only by SetCheckChanged.
    ''' </summary>
    Private ServerSelect As Boolean



    Friend Property MyFileName() As String
        Get
            Return FileName
        End Get
        Set(ByVal value As String)
            FileName = value
        End Set
    End Property
    Friend Property MyFileSave() As Boolean
        Get
            Return FileSave
        End Get
        Set(ByVal value As Boolean)
            FileSave = value
        End Set
    End Property
    Friend Sub MyNewDB()
        Text = "Datenbank neu anlegen"
    End Sub


    Private Sub frmDatei_OpenFile_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        OptionPutLocation(Me, "")
    End Sub

    Private Sub frmDatei_openMySQL_Load(sender As Object, e As EventArgs) Handles Me.Load
        If CopyFile Then
            SetHelpTopic(Me, "MenuDatei_DatenbankKopieren")
        Else
            SetHelpTopic(Me, "MenuDatei_DatenbankOeffnen")
        End If
        Dim ToolTip1 = New ToolTip()
        ToolTip1.SetToolTip(radServer, "Daten sind auf einem Server im Internet gespeichert")
        ToolTip1.SetToolTip(radLocal, "Daten sind auf dem eigenen Rechner gespeichert")
        ToolTip1.SetToolTip(LabWingolf, "Passt zum Datenimport von der Wingolfplattform.")
        OptionGetLocation(Me, "")
        LabWingolf.Visible = GloWingolf
        ' Filling the list also applies GloDBLocalOrServer to the fields, which sets the initial
        ' mode.
        lisLastDB_Fill()
    End Sub

    Private Sub lisLastDB_Fill()
        lisLastDB.Items.Clear()
        Dim S() As String = myfrmMain_Start.GetRegistryFiles
        For N As Short = 0 To UBound(S)
            lisLastDB.Items.Add(S(N))
        Next
        ' SetFieldText may switch a radio button. The following SetCheckChanged call makes the
        ' panels match the mode even when no radio button changed state.
        Call SetFieldText(GloDBLocalOrServer)
        Call SetCheckChanged()
    End Sub

    Private Sub MyOK_Click() Handles MyOK.MyClick
        If ServerSelect Then
            ' With host "localhost", port "3306", database "club" and user "root", this gives
            ' "localhost/3306/club/root/". The password is appended only when storing is checked;
            ' otherwise it goes to GloMySQLPwd and the string ends with the slash.
            FileName = texHost.Text & "/" & texPort.Text & "/" & texDatabase.Text & "/" & texUser.Text & "/"
            If checkStore.Checked Then
                FileName &= texPasswd.Text
            Else
                GloMySQLPwd = texPasswd.Text
            End If

            Me.Close()
        Else
            'OK für lokale Datenbank
            FileName = texDatabase.Text
            ' Appends ".accdb" unless the name already ends in .mdb or .accdb, ignoring case, so
            ' "Verein" becomes "Verein.accdb" while "Alt.MDB" stays unchanged.
            If LCase(VB.Right(FileName, 4)) <> ".mdb" And LCase(VB.Right(FileName, 6)) <> ".accdb" Then FileName &= ".accdb"
            Dim tt As String = SicherungGetDatePart(FileName)
            ' A non-empty date part marks the file as a backup copy, and the dialog stays open
            ' unless the user confirms opening it.
            If tt <> "" Then
                If MessageBox.Show("Wollen Sie die Sicherungskopie:" & vbNewLine & vbNewLine & FileNameOnly(FileName) & vbNewLine & vbNewLine & "vom " & ShortDateTime(FilepartToDate(tt)) & " öffnen?", "Datenbank öffnen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Me.Close()
                End If
            Else
                Me.Close()
            End If
        End If
    End Sub

    Private Sub MyCL_Click() Handles MyCL.MyClick
        FileName = ""
        Me.Close()
    End Sub

    Private Sub radLocal_CheckedChanged(sender As Object, e As EventArgs) Handles radLocal.CheckedChanged, radServer.CheckedChanged
        SetCheckChanged()
    End Sub
    Private Sub SetCheckChanged()
        If radLocal.Checked Then
            Panel1.Visible = False
            btnOpenFile.Visible = True
            laDatabase.Visible = False
            ServerSelect = False
        End If
        If radServer.Checked Then
            Panel1.Visible = True
            btnOpenFile.Visible = False
            laDatabase.Visible = True
            ServerSelect = True
            ' Defaults fill only empty fields, so values loaded from a recent entry are kept.
            If texHost.Text = "" Then texHost.Text = "localhost"
            If texUser.Text = "" Then texUser.Text = "root"
            If texPort.Text = "" Then texPort.Text = "3306"
        End If
        ' Hides the warning that texDatabase_TextChanged shows for .mdb names.
        laWarning.Visible = False
    End Sub

    Private Sub btnOpenFile_Click(sender As Object, e As EventArgs) Handles btnOpenFile.Click
        Dim startVerzeichnis As String = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & "CyviVan\"
        Dim AccessFileEnd As String = ""
        ' The stored suffix preference only decides which file type the filter lists first.
        If GetSetting(Application.ProductName, "Parameter", "AccessSuffix", "") = "mdb" Then
            AccessFileEnd = "Access (*.mdb)|*.mdb|Access 2007(*.accdb)|*.accdb"
        Else
            AccessFileEnd = "Access 2007(*.accdb)|*.accdb|Access (*.mdb)|*.mdb"
        End If
        If FileSave Then
            SaveFileDialog1.InitialDirectory = startVerzeichnis
            SaveFileDialog1.Filter = AccessFileEnd
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then FileName = SaveFileDialog1.FileName
        Else
            OpenFileDialog1.InitialDirectory = startVerzeichnis
            OpenFileDialog1.Filter = AccessFileEnd
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then FileName = OpenFileDialog1.FileName
        End If
        ' Runs even after the file dialog is cancelled, so the box then shows the previous value
        ' of FileName.
        texDatabase.Text = FileName
    End Sub

    Private Sub lisLastDB_SelectedValueChanged(sender As Object, e As EventArgs) Handles lisLastDB.SelectedValueChanged
        Call SetFieldText(lisLastDB.SelectedItem)
    End Sub
    Private Sub SetFieldText(S As String)
        ' A server string is split on slashes into five parts, in the order host, port, database,
        ' user, password. checkStore is checked because the password came from the stored entry.
        If S <> "" Then
            If DBDatabaseOnServer(S) Then
                Dim Dok() As String = Split(S, "/")
                texHost.Text = Dok(0)
                texPort.Text = Dok(1)
                texDatabase.Text = Dok(2)
                texUser.Text = Dok(3)
                texPasswd.Text = Dok(4)

                radServer.Checked = True
                checkStore.Checked = True
                ' The user and password fields follow the enabled state of the host field.
                texUser.Enabled = texHost.Enabled
                texPasswd.Enabled = texHost.Enabled
            Else
                texDatabase.Text = S
                radLocal.Checked = True
            End If
        End If
    End Sub

    Private Sub checkStore_CheckStateChanged(sender As Object, e As EventArgs) Handles checkStore.CheckStateChanged
        ' The password is shown in clear when it will be stored and masked otherwise.
        If checkStore.Checked Then
            texPasswd.PasswordChar = ""
        Else
            texPasswd.PasswordChar = "O"
        End If
    End Sub


    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If MessageBox.Show("Wollen Sie wirklich die markierte Zeile löschen?", "Zeile löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' Checks the ten registry slots 0 to 9 under "Dateinamen" and blanks each slot whose
            ' value equals the selected entry, then reloads the list.
            For N As Short = 0 To 9
                Dim myN As String = Trim(N)
                If GetSetting(Application.ProductName, "Dateinamen", myN, "") = lisLastDB.SelectedItem Then SaveSetting(Application.ProductName, "Dateinamen", myN, "")
            Next
            lisLastDB_Fill()
        End If
    End Sub

    Private Sub texDatabase_TextChanged(sender As Object, e As EventArgs) Handles texDatabase.TextChanged
        ' A name ending in .mdb makes Panel1 and the warning visible and beeps. The next mode
        ' change hides the warning again.
        If LCase(VB.Right(texDatabase.Text, 4)) = ".mdb" Then
            Panel1.Visible = True
            laWarning.Visible = True
            If laWarning.Visible Then Beep()
        End If
    End Sub

End Class
