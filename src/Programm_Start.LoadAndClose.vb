' Starts up and shuts down the main MDI form. The Load handler reads the user's stored settings
' under the product name: update-check date, backup count, fonts, encoding, CSV separator, toolbar
' layout and window placement. It fills the file menu from GetRegistryFiles and opens the database
' given on the command line, or else the first recent entry. GetRegistryFiles rebuilds the list of
' at most ten recent databases from the "Dateinamen" section and clears stale or duplicate slots.
' On closing, the current database goes into slot 0, the other entries follow it, the database is
' closed and the window placement is saved for the next Load.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Security
Imports System.Data.OleDb
Imports System.Text
Imports System.IO
Partial Public Class Programm_Start
    Inherits System.Windows.Forms.Form

    Private Sub Start_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim i As Short

        Dim lMyDBase As String

        lMyDBase = String.Concat(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal), "\CyviVan\Verein.accdb")

        ' Load stops here unless TaltaNoText returns True, and none of the setup below runs then.
        If Not (TaltaNoText() = True) Then Exit Sub

        ' Only the first MdiClient found gets the Paint handler; Exit For stops the handler from
        ' being attached twice.
        For Each ctl As Control In Controls
            If TypeOf ctl Is MdiClient Then
                AddHandler ctl.Paint, AddressOf PaintBackground
                Exit For
            End If
        Next

        Dim UpdCstring As String
        UpdCstring = GetSetting(Application.ProductName, "Parameter", "LastUpdateCheck", "")

        ' On the first run the current time is stored, so the day difference below is 0 and no
        ' update check happens until a week has passed.
        If UpdCstring = "" Then
            SaveSetting(Application.ProductName, "Parameter", "LastUpdateCheck", Now)
            UpdCstring = CStr(Now)
        End If
        ' Checks at most once every 7 days: a last check on day 1 and today being day 8 give a
        ' DateDiff of 7, which is greater than 6. The date is saved before the check, so a failing
        ' check is not repeated on every start. When CheckForUpdates returns True the form closes
        ' at once.
        If DateDiff(DateInterval.Day, CDate(UpdCstring), Now) > 6 Then
            SaveSetting(Application.ProductName, "Parameter", "LastUpdateCheck", Now)
            If CheckForUpdates(False) Then
                Me.Close()
                Exit Sub
            End If
        End If

        Me.Text = GetRegistrierung()

        SetBackGround()

        UpdCstring = GetSetting(Application.ProductName, "Parameter", "Datensicherheit", "")
        ' A setting of "True" maps to the special value -3; any other text goes through Val, so an
        ' empty or non-numeric setting gives 0.
        If (UCase(UpdCstring) = "TRUE") Then
            'Switch der Kopiererei 3 Kopien
            GloSicherKopien = -3
        Else
            'Anzahl der Kopien
            GloSicherKopien = Val(UpdCstring)
        End If

        'GaudeamIgitur FontName
        Dim dummy, dummy2 As String
        Dim dummys As Single

        ' A missing font name falls back to Arial, and a size that cannot be converted resets both
        ' name and size to Arial 10.
        dummy = GetSetting(Application.ProductName, "Parameter", "FontName", "")
        If dummy = "" Then
            dummy2 = "Arial"
        Else
            dummy2 = dummy
        End If
        dummy = GetSetting(Application.ProductName, "Parameter", "FontSize", "")
        If dummy = "" Then
            dummys = 10
        Else
            Try
                dummys = CSng(dummy)
            Catch ex As Exception
                dummy2 = "Arial"
                dummys = 10
            End Try
        End If

        ' New Font can still throw, for example for a size of 0 or less, and then both fonts fall
        ' back to Arial 10.
        Try
            GloFontRegular = New Font(dummy2, dummys)
            GloFontBold = New Font(dummy2, dummys, FontStyle.Bold)
        Catch ex As Exception
            GloFontRegular = New Font("Arial", 10)
            GloFontBold = New Font("Arial", 10, FontStyle.Bold)
        End Try

        dummy = GetSetting(Application.ProductName, "Parameter", "AutoComplete", "")
        If dummy = "" Then
            GloAutoCmpl = True
        Else
            ' The stored text is converted implicitly to Boolean, so a value that has no Boolean
            ' meaning throws here.
            GloAutoCmpl = dummy
        End If
        dummy = GetSetting(Application.ProductName, "Parameter", "Encoding", "")
        ' Each test looks for a substring, and a later match overwrites an earlier one. With no
        ' match at all, GloEncoding keeps whatever value it already had.
        If InStr(dummy, "DOS") Then GloEncoding = Encoding.GetEncoding(852)
        If InStr(dummy, "ASCII") Then GloEncoding = Encoding.ASCII
        If InStr(dummy, "UTF-8") Then GloEncoding = Encoding.UTF8
        If InStr(dummy, "Windows") Then GloEncoding = Encoding.Default

        GloCSVChar = GetSetting(Application.ProductName, "Parameter", "CSVChar", "")
        If GloCSVChar = "" Then GloCSVChar = ";"

        ' Val turns a missing setting into 0.
        GloFunctionReduc = Val(GetSetting(Application.ProductName, "Parameter", "FunktionenAus", ""))

        'Vorlaeufer   gf MDIBackground
        MDIBackground()

        'Startbildinfo
        Dim InfoOneLine As String
        InfoOneLine = Me.Text

        ' Without GloInfo the info line is emptied, which selects the second decrypted text below.
        If GloInfo = "" Then InfoOneLine = ""

        Dim Klaerchen(2) As String
        Klaerchen(1) = "YjIamXiosVDT9zI9uinbw/b4v859zQeFaT+AbrhHiNV9pv2jElt4QQ=="
        Klaerchen(2) = "hvk/r1DiNOKvfqWVxqfRZI4roK3XRrMqmCIEhq9cGMzlry1Fy/8aqsb1y925i1JwXCm2mMdBEPYfOB26zGouJsBOXrIpNICKQR0gBAKm0xc="
        ' Element 0 is unused; only elements 1 and 2 are replaced in place by the result of
        ' Decrypt.
        For i = 1 To UBound(Klaerchen)
            Klaerchen(i) = Decrypt(Klaerchen(i))
        Next i

        If Not InfoOneLine = "" Then
            laRegi.Text = Klaerchen(1) & InfoOneLine
        Else
            laRegi.Text = Klaerchen(2)
        End If

        ' The caption is overwritten here after its earlier value was copied into InfoOneLine.
        Text = " " & Application.ProductName & " Version " & Application.ProductVersion & " Datenbankformat: Access + MySQL"

        'Registry lesen und zuletzt geoeffnete Datenbanken anzeigen
        Dim DaFiles() As String
        DaFiles = GetRegistryFiles()

        With DateiMenu
            ' Each menu item is named after its index as text ("0", "1", ...), so the name
            ' identifies its position in the returned list.
            For i = 0 To UBound(DaFiles)
                .DropDownItems.Add(DaFiles(i))
                .DropDownItems(.DropDownItems.Count - 1).Name = Trim(Str(i))
            Next
        End With

        'Wird als Argument übergeben: Command() = GloDBLocalOrServer
        GloDBLocalOrServer = Command()

        ' With no command-line argument the first recent entry is used; GetRegistryFiles always
        ' returns at least one element, so index 0 exists.
        If GloDBLocalOrServer = "" Then
            GloDBLocalOrServer = GetRegistryFiles()(0)
        End If

        myHelpProvider = New HelpProvider()
        myHelpProvider.HelpNamespace = Application.StartupPath & "\CyviVan.chm"
        myHelpProvider.SetHelpNavigator(Me, HelpNavigator.TableOfContents)

        ' If the lookup database next to the executable is missing, a warning is shown and
        ' GloKENNZFile is set empty.
        GloKENNZFile = Application.StartupPath & "\TaltaNoKENNZ.accdb"
        If Not File.Exists(GloKENNZFile) Then
            MessageBox.Show(GloKENNZFile & vbCrLf & vbCrLf & "Nicht gefunden!", "Post-,Bankleitzahlen und Vorwahlen", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            GloKENNZFile = ""
        End If

        dummy = GetSetting(Application.ProductName, "Start", "WindowState", "")

        If dummy = "Maximized" Then
            Me.WindowState = FormWindowState.Maximized
        End If

        ' A window saved as minimized is restored as Normal with its saved bounds. On a single
        ' monitor, a Left beyond the screen width is moved back by one screen width, and a
        ' negative Left becomes 1.
        If dummy = "Normal" Or dummy = "Minimized" Then
            Me.WindowState = FormWindowState.Normal
            Me.Left = Val(GetSetting(Application.ProductName, "Start", "Left", ""))
            Me.Top = Val(GetSetting(Application.ProductName, "Start", "Top", ""))
            Me.Width = Val(GetSetting(Application.ProductName, "Start", "Width", ""))
            Me.Height = Val(GetSetting(Application.ProductName, "Start", "Height", ""))
            If Screen.AllScreens().GetUpperBound(0) = 0 Then
                Dim monitorbreite As New Rectangle()
                monitorbreite = Screen.PrimaryScreen.Bounds
                If Me.Left > monitorbreite.Width Then Me.Left = Me.Left - monitorbreite.Width
                If Me.Left < 0 Then Me.Left = 1
            End If
        End If

        If TaltaNoText() = False Then GloInfo = ""

        ' The toolbar layout is loaded only once an earlier run has set the flag. The first run
        ' only sets it, and FormClosing saves the layout.
        If GetSetting(Application.ProductName, "Parameter", "Tools", "") = "1" Then
            ToolStripManager.LoadSettings(Me)
        Else
            SaveSetting(Application.ProductName, "Parameter", "Tools", "1")
        End If

        ' Runs only after GloDBLocalOrServer has been chosen above.
        DBaseOpen()

        ToolsVisible()
        SonderfunktionenMenu.Visible = False
        GaudeamMenu.Visible = False

        ' The mode depends on the decrypted registration text containing this word, and both flags
        ' get the same value.
        GloDravidor = (InStr(laRegi.Text, "Dravidorsbundes") <> 0)
        GloWingolf = GloDravidor
        If GloDravidor Then
            Me.BackgroundImage = My.Resources.DravidorBack
            GaudeamMenu.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Reads slots 0 to 9 and returns the usable ones in order. An entry that is neither a server
    ''' database nor an existing file is emptied, in both the result and the stored setting, and so
    ''' is a repeat of an earlier entry. The default database in the documents folder is added when
    ''' it is absent and fewer than ten entries remain. For example, slots A, missing B, A give {A,
    ''' default}.
    ''' </summary>
    Friend Function GetRegistryFiles() As String()
        Dim DaFiles() As String = {""}
        Dim i As Short
        Dim DbFound As Boolean = False
        Dim BefehlsZeile As String
        Dim MyServerFile, persoFile As String

        persoFile = String.Concat(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal), "\CyviVan\Verein.accdb")

        Dim Anz As Short = -1 'Anzahl der Dateien

        For i = 0 To 9
            BefehlsZeile = Trim(CStr(i))
            MyServerFile = GetSetting(Application.ProductName, "Dateinamen", BefehlsZeile)
            If Not DBDatabaseOnServer(MyServerFile) Then
                If Not File.Exists(MyServerFile) Then MyServerFile = ""
            End If
            ' Anz stays -1 until the first entry is kept, so the initial placeholder element is
            ' never compared.
            For j As Integer = 0 To Anz
                If DaFiles(j) = MyServerFile Then
                    MyServerFile = ""
                    Exit For
                End If
            Next j

            If MyServerFile = "" Then
                SaveSetting(Application.ProductName, "Dateinamen", BefehlsZeile, "")
            Else
                Anz += 1
                ReDim Preserve DaFiles(Anz)
                DaFiles(Anz) = MyServerFile
                If MyServerFile = persoFile Then
                    DbFound = True
                End If
            End If
        Next i

        If DbFound = False And Anz < 9 Then
            ReDim Preserve DaFiles(Anz + 1)
            DaFiles(Anz + 1) = persoFile
        End If

        Return DaFiles
    End Function

    ''' <summary>
    ''' The recent list is rewritten only when SicherungGetDatePart returns an empty string for the
    ''' current name. The open database then goes into slot 0 and the other entries follow from slot
    ''' 1. For example, current B with the list {A, B, C} stores 0=B, 1=A, 2=C.
    ''' </summary>
    Private Sub frmStart_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Anzahl As Short

        If SicherungGetDatePart(GloDBLocalOrServer) = "" Then
            Dim RegFiles() As String
            RegFiles = myfrmMain_Start.GetRegistryFiles()
            If Not GloDBLocalOrServer = "" Then
                SaveSetting(Application.ProductName, "Dateinamen", "0", GloDBLocalOrServer)
                Dim Access As String = ""
                ' Records whether the name ends in mdb or accdb; any other ending leaves the
                ' stored AccessSuffix unchanged.
                If LCase(Microsoft.VisualBasic.Right(GloDBLocalOrServer, 3)) = "mdb" Then Access = "mdb"
                If LCase(Microsoft.VisualBasic.Right(GloDBLocalOrServer, 5)) = "accdb" Then Access = "accdb"
                If Not Access = "" Then SaveSetting(Application.ProductName, "Parameter", "AccessSuffix", Access)
            End If
            For i As Short = 0 To UBound(RegFiles)
                If Not RegFiles(i) = GloDBLocalOrServer Then
                    Anzahl = Anzahl + 1
                    ' Anzahl starts at 0 and is raised before each write, so only slots 1 to 9 are
                    ' written.
                    If Anzahl < 10 Then
                        SaveSetting(Application.ProductName, "Dateinamen", CStr(Anzahl), RegFiles(i) & "")
                    End If
                End If
            Next i
        End If

        If Not GloDBLocalOrServer = "" Then CloseDBase()

        If Me.WindowState = FormWindowState.Maximized Then
            SaveSetting(Application.ProductName, "Start", "WindowState", "Maximized")
        End If

        If Me.WindowState = FormWindowState.Minimized Then
            SaveSetting(Application.ProductName, "Start", "WindowState", "Minimized")
        End If

        ' Bounds are stored only for a Normal window. Str puts a leading space before positive
        ' numbers, which Val ignores on load.
        If Me.WindowState = FormWindowState.Normal Then
            SaveSetting(Application.ProductName, "Start", "WindowState", "Normal")
            SaveSetting(Application.ProductName, "Start", "Left", Str(Me.Left))
            SaveSetting(Application.ProductName, "Start", "Top", Str(Me.Top))
            SaveSetting(Application.ProductName, "Start", "Width", Str(Me.Width))
            SaveSetting(Application.ProductName, "Start", "Height", Str(Me.Height))
        End If
        ToolStripManager.SaveSettings(Me)
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' A non-empty choice first offers to close the current database. The chosen file opens only
    ''' when no database is open after that question, so answering No keeps the current database and
    ''' drops the chosen name.
    ''' </summary>
    Private Sub DBaseFileDialog(ByVal NewDB As Boolean)
        Dim DummyFileName As String

        DummyFileName = FileOpenSaveDialog(False, NewDB)
        If Not DummyFileName = "" Then CloseDBQuestion()

        If GloDBLocalOrServer = "" Then
            GloDBLocalOrServer = DummyFileName
            DBaseOpen()
        End If
    End Sub

    ''' <summary>
    ''' Asks only while a database is open, and No is the default button.
    ''' </summary>
    Private Sub CloseDBQuestion()
        If Not GloDBLocalOrServer = "" Then
            If MessageBox.Show("Die geöffnete Datenbank muss erst geschlossen werden." & vbCrLf & vbCrLf & "Wollen Sie das?", "Datenbank schließen", MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                CloseDBase()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows frmDatei_OpenFile as a modal dialog and reads the chosen name before Dispose. The
    ''' return type is not declared, so the result is an Object.
    ''' </summary>
    Private Function FileOpenSaveDialog(ByVal Save As Boolean, ByVal NewDB As Boolean)
        Dim FileDlg As New frmDatei_OpenFile

        FileDlg.MyFileSave = Save
        If NewDB = True Then
            FileDlg.MyNewDB()
        End If

        FileDlg.ShowDialog(Me)
        FileOpenSaveDialog = FileDlg.MyFileName
        FileDlg.Dispose()
    End Function

End Class
