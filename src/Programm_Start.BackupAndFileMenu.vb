' Manages the database file lifecycle behind the main form's File and cash book menus: closing the
' loaded database, keeping dated backup copies, copying, deleting, and opening the cash book and
' printing forms. Backup copies sit next to the database as "base#datepart.ext". DateToFilepart
' builds the date part, KopienLesen finds and sorts existing copies, and Datensicherung creates
' and prunes them. CloseDBase can promote a loaded backup back to the working name by swapping
' file names. DBaseCopy picks one of four copy paths, local file or MySQL server on each side.
' CloseDBase must run before a file is renamed, deleted or replaced, because it closes the
' connections and clears GloDBLocalOrServer.
Imports System.IO

Imports ADOX
Imports MySql.Data.MySqlClient

Partial Public Class Programm_Start

    Inherits Form

    'Menuüberschriften
    '
    'Menu_ExterneTabellen
    '
    Friend Sub Menu_ExterneTabellen(ByVal adoxCat As Catalog)

        Dim mySubMenueItem As Object
        Dim myADOXTable As Table
        Dim myMenuText As String = ""

        ' The list is cleared first so that calling this again after a database change rebuilds
        ' the menu instead of appending duplicate entries.
        ExterneTabellenMenu.DropDownItems.Clear()

        For Each myADOXTable In adoxCat.Tables
            ' Only tables whose name starts with "#" are listed; every other table in the catalog
            ' is skipped.
            If Strings.Left(myADOXTable.Name, 1) = "#" Then
                myMenuText = myADOXTable.Name
                ' Linked tables get " (LINK)" appended, so "#Kunden" of type LINK shows as
                ' "#Kunden (LINK)".
                If myADOXTable.Type = "LINK" Then
                    myMenuText = myMenuText & " (LINK)"
                End If
                mySubMenueItem = ExterneTabellenMenu.DropDownItems.Add(myMenuText)
            End If
        Next

        ' The management entry is added after the loop, so it is always the last item, even when
        ' no "#" tables exist.
        mySubMenueItem = ExterneTabellenMenu.DropDownItems.Add("Externe Tabellen verwalten")

    End Sub

    'DateiÖffnen
    '
    ' DB Close
    '
    Friend Sub CloseDBase()

        ' Each form variable may be Nothing or its form already closed; errors are ignored so the
        ' menu, status bar and connection cleanup below always run.
        On Error Resume Next
        myfrmDB_DataGrid.Close()
        myfrmDB_DataGrid = Nothing
        myfrmDB_Query.Close()
        myfrmDB_Query = Nothing
        myfrmDB_Maske.Close()
        myfrmDB_Maske = Nothing
        myfrmKB_DataGrid.Close()
        myfrmKB_DataGrid = Nothing
        ' Normal error handling is restored before the connection and file steps, so failures
        ' there are no longer swallowed.
        On Error GoTo 0

        SetMenueEnabled(False)
        StatusZeile.Items.Item("StatusDatenbank").Text = ""
        StatusZeile.Items.Item("StatusMCount").Text = ""
        StatusZeile.Items.Item("StatusKB").Text = ""
        StatusZeile.Items.Item("StatusRefDate").Text = ""

        ' Each connection is closed only when it is open, so calling CloseDBase with nothing
        ' loaded is harmless.
        If GloADOConn.State = ADODB.ObjectStateEnum.adStateOpen Then
            GloADOConn.Close()
        End If
        If GloMySQLConn.State = ConnectionState.Open Then
            GloMySQLConn.Close()
        End If
        ' Closed too, or the next new server database gets its first rows in this one.
        If GloADOConnMySQL.State = ADODB.ObjectStateEnum.adStateOpen Then GloADOConnMySQL.Close()

        ' A non-empty date part means the loaded database is itself a backup copy.
        Dim myDBase As String = SicherungGetDatePart(GloDBLocalOrServer)     'Datum aus dem Datenbanknamen übernehmen
        ' Removing "#" plus the date part gives the working file name: with date part D,
        ' "Kasse#D.mdb" becomes "Kasse.mdb".
        Dim myGloDBLocalOrServer As String = GloDBLocalOrServer.Replace("#" & myDBase, "")
        Dim myDBaseKopie As String = ""

        ' The swap is offered only for a loaded backup copy; for a normal database this block is
        ' skipped.
        If myDBase <> "" Then       'Sicherungskopie laden
            Dim myText As String = "Soll die Sicherungskopie die aktuelle Datenbank werden?"
            ' The note about keeping the current database is added only when a working file with
            ' that name actually exists.
            If File.Exists(myGloDBLocalOrServer) Then
                myText = myText & vbCrLf & vbCrLf & "Die aktuelle Datenbank wird als neue Sicherungskopie aufgehoben."
            End If
            ' The default button is No, so pressing Enter leaves all files unchanged.
            If MessageBox.Show(myText, "Datensicherung", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                If File.Exists(myGloDBLocalOrServer) Then
                    ' The displaced working file is named with its own last write time, so its
                    ' name sorts among the other copies by when it was last changed.
                    myDBase = DateToFilepart(File.GetLastWriteTime(myGloDBLocalOrServer))       'Dateidatum der neuen Kopie ist das Datum der sichernden Datei der geladenen Datenbank
                    myDBaseKopie = BasisDateiName(myGloDBLocalOrServer) & "#" & myDBase & "." & DateiTyp(myGloDBLocalOrServer)
                    ' The working file is moved aside first, so the following rename does not
                    ' collide with an existing file.
                    Rename(myGloDBLocalOrServer, myDBaseKopie)
                End If
                ' The backup then takes the freed working name and becomes the database opened
                ' next time.
                Rename(GloDBLocalOrServer, myGloDBLocalOrServer)
                myText = "Es wurden umbenannt:" & vbCrLf & vbCrLf
                If myDBaseKopie <> "" Then myText = myText & FileNameOnly(myGloDBLocalOrServer) & " >> " & FileNameOnly(myDBaseKopie) & vbCrLf & vbCrLf
                myText = myText & FileNameOnly(GloDBLocalOrServer) & " >> " & FileNameOnly(myGloDBLocalOrServer)
                MessageBox.Show(myText, "Datensicherung", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

        ' Clearing the name marks that no database is loaded; MenuDateiDatei and DeleteDBase
        ' depend on this.
        GloDBLocalOrServer = ""
        SetBackGround()

    End Sub

    'Database Backup
    '
    Private Sub Datensicherung(ByVal DatumDB As Date)    'Verwaltung der Datenbanken

        ' A copy count of zero turns backups off, and server databases are never copied as files.
        ' The sign of GloSicherKopien only controls whether the report is shown at the end.
        If GloSicherKopien = 0 Or GloServerSelected Then Exit Sub
        ' When a backup copy is loaded, no backup is made of it.
        If SicherungGetDatePart(GloDBLocalOrServer) <> "" Then
            StatusZeile.Items.Item("StatusSichDate").Text = "keine"
            Exit Sub
        End If

        Dim myDBaseKopien() As String = Nothing, i, k As Short
        Dim myDBaseKopie As String = "", myDBase_1, myDBase As Date, myKopieletzte As Date, myDBaseKop As String
        Dim myKopieAlter As Integer = 0
        Dim myOutput As String = "Gefundene Sicherungen (max:" & Math.Abs(GloSicherKopien) & ")"

        ' KopienLesen fills indexes 1 to k in ascending order, so UBound equals the number of
        ' copies and index k is the newest.
        myDBaseKopien = KopienLesen()
        If myDBaseKopien Is Nothing Then
            k = 0
        Else
            k = UBound(myDBaseKopien)
        End If

        For i = 1 To k                                  'Alle Kopien zur Anzeige
            myOutput = myOutput & vbCrLf & ShortDateTime(FilepartToDate(myDBaseKopien(i)))
        Next i

        If k > 0 Then
            myKopieletzte = FilepartToDate(myDBaseKopien(k))             'Datum der letzten Kopie übernehmen
            StatusZeile.Items.Item("StatusSichDate").Text = ShortDateTime(myKopieletzte) 'Datum der letzten Kopie in Statuszeile ausgeben
            ' The age is the number of minutes between the newest copy and DatumDB.
            myKopieAlter = DateDiff(DateInterval.Minute, myKopieletzte, DatumDB)
            myOutput = myOutput & vbCrLf & vbCrLf & "Am " & ShortDateTime(DatumDB) & " vor " & myKopieAlter & " Minuten" & vbCrLf
        Else
            ' With no copies, the age is set to 100 so that the check below (greater than 10)
            ' always makes a first copy.
            myKopieAlter = 100
            StatusZeile.Items.Item("StatusSichDate").Text = "keine"
        End If

        If k > 0 Then
            myOutput = myOutput & "wurde die Datenbank zuletzt bearbeitet."
        End If

        myOutput = myOutput & vbCrLf & vbCrLf & "Die Datensicherung "
        ' A new copy is made only when the newest one is more than 10 minutes older than DatumDB.
        ' Example: newest 10:00 and DatumDB 10:25 gives 25, so a copy is made; 10:05 gives 5, so
        ' none is made.
        If myKopieAlter > 10 Then
            myDBaseKop = DateToFilepart(DatumDB)
            myDBaseKopie = BasisDateiName(GloDBLocalOrServer) & "#" & DateToFilepart(DatumDB) & "." & DateiTyp(GloDBLocalOrServer)
            Try
                ' A failed copy is only reported in the message; pruning still runs afterwards.
                FileCopy(GloDBLocalOrServer, myDBaseKopie)                       'Neue Kopie ist gleich
                myOutput = myOutput & "ist erfolgt."
            Catch myException As Exception
                myOutput = myOutput & vbCrLf & "ist gescheitert."
            End Try
        Else
            myOutput = myOutput & " ist nicht erforderlich"
        End If
        myDBaseKop = PathName(GloDBLocalOrServer)

        myOutput = myOutput & vbCrLf & vbCrLf & "Löschen überzähliger Kopien:"
        ' Same-day thinning starts only with more than four copies and works on the list read
        ' before the new copy. For each neighbouring pair, the older copy is deleted when both
        ' fall on the same calendar day, so each day keeps its latest copy.
        If k > 4 Then
            ' The loop deletes only index i and never index k, so the newest copy from the first
            ' read always survives this pass.
            For i = 1 To k - 1
                myDBase_1 = FilepartToDate(myDBaseKopien(i))
                myDBase = FilepartToDate(myDBaseKopien(i + 1))
                myKopieAlter = DateDiff(DateInterval.Day, myDBase_1, myDBase)
                ' DateDiff in days counts midnight crossings, so 0 means no day boundary lies
                ' between the pair. Example: 1128-0900 and 1128-1400 deletes the 0900 copy, while
                ' 1128-2300 and 1129-0100 keeps both.
                If myKopieAlter = 0 And Microsoft.VisualBasic.DateAndTime.Day(myDBase_1) = DateAndTime.Day(myDBase) Then     'Kopie vom gleichen Tag löschen
                    myOutput = myOutput & vbCrLf & ShortDateTime(FilepartToDate(myDBaseKopien(i)))
                    Try
                        Kill(BasisDateiName(GloDBLocalOrServer) & "#" & myDBaseKopien(i) & "." & DateiTyp(GloDBLocalOrServer))
                    Catch Exception As Exception
                        myOutput = myOutput & " fehlgeschlagen"
                    End Try
                End If
            Next i
        End If

        ' The list is read again so the limit is applied after the new copy and the deletions
        ' above.
        myDBaseKopien = KopienLesen()
        If myDBaseKopien Is Nothing Then
            i = 0
        Else
            ' The excess is the copy count minus the absolute limit. Example: 7 copies with a
            ' limit of 5 deletes indexes 1 and 2, the two oldest.
            i = UBound(myDBaseKopien) - Math.Abs(GloSicherKopien)            'Restliche überzählige Kopien löschen
        End If
        If i > 0 Then
            For k = 1 To i
                myOutput = myOutput & vbCrLf & ShortDateTime(FilepartToDate(myDBaseKopien(k)))
                Try
                    Kill(BasisDateiName(GloDBLocalOrServer) & "#" & myDBaseKopien(k) & "." & DateiTyp(GloDBLocalOrServer))
                Catch Exception As Exception
                    myOutput = myOutput & " fehlgeschlagen"
                End Try
            Next k
        End If
        ' A negative GloSicherKopien keeps the backup and the limit active but suppresses this
        ' report.
        If GloSicherKopien > 0 Then
            MessageBox.Show(myOutput, "Status zur Datensicherung", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Strips the ".mdb" (4 characters) or ".accdb" (6 characters) extension; any other extension
    ''' gives an empty string.
    ''' </summary>
    Private Function BasisDateiName(ByVal FName As String) As String
        Dim myDBase As String
        myDBase = Len(FName)
        BasisDateiName = ""

        If DateiTyp(FName) = "mdb" Then
            BasisDateiName = Strings.Left(FName, myDBase - 4)
        ElseIf DateiTyp(FName) = "accdb" Then
            BasisDateiName = Strings.Left(FName, myDBase - 6)
        End If

    End Function

    ''' <summary>
    ''' Matches the extension case-insensitively and returns it lower-case without the dot, or ""
    ''' when it is neither type.
    ''' </summary>
    Private Function DateiTyp(ByVal FName As String) As String     ' Datenbank Typ feststellen

        DateiTyp = ""

        If LCase(Strings.Right(FName, 4)) = ".mdb" Then
            DateiTyp = "mdb"
        ElseIf LCase(Strings.Right(FName, 6)) = ".accdb" Then
            DateiTyp = "accdb"
        End If

    End Function

    ''' <summary>
    ''' Returns only the date parts of the backup names, in indexes 1 to the count, with index 0
    ''' unused. Returns Nothing when no copy is found.
    ''' </summary>
    Private Function KopienLesen() As String()     'Sichern Datenbank: alle Sicherungsdaten rauslesen
        Dim myDBaseKopien() As String = Nothing
        Dim myDBaseKopie As String = ""
        Dim i, k As Short
        Dim myTemp As String

        k = 0
        ' The pattern matches only names with "#" right after the base name. Only names with a
        ' date part are kept.
        myDBaseKopie = Dir(BasisDateiName(GloDBLocalOrServer) & "#*." & DateiTyp(GloDBLocalOrServer), FileAttribute.Normal)
        myTemp = ""
        ' Dir() with no argument continues the search started above, and an empty result ends the
        ' loop.
        Do While myDBaseKopie <> ""
            myTemp = SicherungGetDatePart(myDBaseKopie)
            ' A file that matches the pattern but has no recognised date part is not counted as a
            ' copy.
            If myTemp <> "" Then  'nur echte Sicherungskopien
                k = k + 1
                ReDim Preserve myDBaseKopien(k)
                myDBaseKopien(k) = myTemp             'Nur das Datum in Array schreiben
            End If
            myDBaseKopie = Dir()
        Loop

        'das Array sortieren
        If k > 0 Then
            Dim tmp As String
            ' This exchange sort orders the date strings ascending. Because the parts have fixed
            ' width and go from year down to minute, string order equals time order. The unused
            ' index 0 is empty, so it sorts first and stays in place.
            For i = 0 To UBound(myDBaseKopien)
                For k = i + 1 To UBound(myDBaseKopien)
                    If myDBaseKopien(i) > myDBaseKopien(k) Then
                        tmp = myDBaseKopien(i)
                        myDBaseKopien(i) = myDBaseKopien(k)
                        myDBaseKopien(k) = tmp
                    End If
                Next k
            Next i
        End If
        KopienLesen = myDBaseKopien

    End Function

    Private Function DateToFilepart(ByVal Datum As Date) As String    'Datum umwandeln in JJJJ-MMTT-hhmm

        ' Builds year "-" month and day "-" short time without colons; for 28 Nov 2015 14:30 with
        ' a 24-hour short time pattern this gives "2015-1128-1430".
        Return Format(Datum, "yyyy") & "-" & Format(Datum, "MM") & Format(Datum, "dd") & "-" & Replace(Format(Datum, "t"), ":", "")

    End Function

    'Datei Kopieren
    '
    Private Function DBaseCopy() As Boolean

        If MessageBox.Show("Die geladene Datenbank wird geschlossen und die neue Datenbank geöffnet." & vbCrLf & vbCrLf & _
            "Wollen Sie das?", "Datenbank kopieren", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            Return False
        End If

        ' The server flag is saved before the dialog and written back after the server check, so
        ' any change made by those calls does not affect which copy path runs.
        Dim myGloServerCopy As Boolean = GloServerSelected
        Dim myFileName As String = ""
        myFileName = FileOpenSaveDialog(True, True)

        If myFileName = "" Then Return False
        If File.Exists(myFileName) Then
            If MessageBox.Show(myFileName & vbCrLf & "ACHTUNG! Die Datenbank wird überschrieben." & vbCrLf & vbCrLf & _
                "Wollen Sie das?", "Datenbank kopieren", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Return False
            End If
        End If
        Dim myFileCopyOnServer As Boolean = DBDatabaseOnServer(myFileName)

        GloServerSelected = myGloServerCopy
        myfrmProgress = New frm_Progress()
        myfrmProgress.Show()

        ' Exactly one of the four blocks below runs, chosen by whether the loaded database
        ' (myGloServerCopy) and the target (myFileCopyOnServer) are on the server.
        If Not myGloServerCopy And Not myFileCopyOnServer Then     'Kopieren von Datenbank nach Datenbank, als lokale Dateien

            myfrmProgress.MyText = "=Datenbank kopieren."

            ' Compares the last three characters, "MDB" against "CDB", so an .mdb cannot be copied
            ' onto an .accdb or the reverse.
            If Not UCase(Strings.Right(GloDBLocalOrServer, 3)) = UCase(Strings.Right(myFileName, 3)) Then 'Datenbanken gleichen Formats?
                myfrmProgress.MyText = "Abbruch wegen ungleicher Datenbankformate"
                myfrmProgress.MyFertig = True
                Return False
            End If
            ' The existing target is deleted here; if that fails, the copy is abandoned before
            ' anything is written.
            If DBaseFileBlocked(myFileName) Then
                myfrmProgress.MyFertig = True
                Return False
            End If
            ' The file is copied while the source is still loaded; only after that is it closed
            ' and the copy opened in its place.
            FileCopy(GloDBLocalOrServer, myFileName)
            myfrmProgress.MyText = "=Geladene Datenbank schließen"
            CloseDBase()                '2014-10-28
            GloDBLocalOrServer = myFileName
            myfrmProgress.MyText = "=Neue Datenbank öffnen"
            DBaseOpen()

        End If

        If Not myGloServerCopy And myFileCopyOnServer Then     'Kopieren von Datenbank nach Datenbank, geladene lokal, kopieren als Server

            Try
                ' On failure the loaded database stays open and nothing is switched.
                MySQLCopyFromAccess(GloDBLocalOrServer, myFileName)
            Catch myExcepion As Exception
                myfrmProgress.MyText = "=ABBRUCH"
                myfrmProgress.MyFertig = True
                Return False
            End Try
            CloseDBase()
            GloDBLocalOrServer = myFileName
            DBaseOpen()

        End If

        If myGloServerCopy And Not myFileCopyOnServer Then     'Kopieren von Datenbank nach Datenbank, geladene als Server, kopieren als lokale Datei

            ' The target file must be removable before the server data is written into a new local
            ' file.
            If DBaseFileBlocked(myFileName) Then
                myfrmProgress.MyFertig = True
                Return False
            End If
            Try
                MySQLCopyToAccess(GloDBLocalOrServer, myFileName)
            Catch myException As Exception
                myfrmProgress.MyFertig = True
                Return False
            End Try
            CloseDBase()
            myfrmProgress.MyText = "=Datenbank öffnen."
            GloDBLocalOrServer = myFileName
            DBaseOpen()

        End If

        If myGloServerCopy And myFileCopyOnServer Then                                    'Kopieren von Datenbank nach Datenbank, als Server

            ' For server to server, the database is cloned but the loaded database is neither
            ' closed nor switched.
            MySqlDBaseClone(myFileName)

        End If

        myfrmProgress.laFertig.Visible = True
        Return True

    End Function

    ''' <summary>
    ''' Returns True only when an existing target file cannot be deleted, for example because it is
    ''' open. An existing target that can be deleted is removed as a side effect.
    ''' </summary>
    Private Function DBaseFileBlocked(ByVal FileNew As String) As Boolean
        Dim myReturn As Boolean = False

        If File.Exists(FileNew) Then     'Prüfen, ob Datei geöffnet
            Try
                Kill(FileNew)
            Catch myException As Exception
                MessageBox.Show("Die Datenbank: " & vbCrLf & vbCrLf & FileNew & vbCrLf & vbCrLf & _
                    "lässt sich nicht überschreiben.", SaveFileDialog1.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                myReturn = True
            End Try
        End If

        Return myReturn

    End Function

    'Datei löschen
    '
    Private Sub DeleteDBase()     'Löschen geladene Datenbank

        If MessageBox.Show("Wollen Sie die geladene Datenbank löschen?" & vbCrLf & vbCrLf & "Die Datei wird unwiederbringlich gelöscht!", "Datenbank löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

            If GloServerSelected = True Then    'geladene Datei lösch
                ' The server location is split on "/", and the third segment is used as the
                ' database name.
                Dim myString As String() = Split(GloDBLocalOrServer, "/")
                ' Backticks in the name are doubled so it stays one quoted MySQL identifier inside
                ' the DROP statement.
                DBExecuteCommand("DROP DATABASE `" & myString(2).Replace("`", "``") & "`;", False, False)
                ' The database is dropped while the connection is still open, and CloseDBase runs
                ' afterwards.
                CloseDBase()
            Else
                ' The name is saved first because CloseDBase clears GloDBLocalOrServer. The file
                ' is deleted only after the connections are closed.
                Dim myFilename As String = GloDBLocalOrServer
                CloseDBase()
                File.Delete(myFilename)
            End If
        End If

    End Sub

    'Datei Export
    '
    Private Sub ImportDBase()

        ' The import, export, printer, print and mail forms are each opened non-modally as a new
        ' instance per call.
        Dim myfrm As New frmDatei_DatenImport()
        myfrm.Show()

    End Sub

    Private Sub ExportDBase()

        Dim myfrm As New frmDatei_DatenExport()
        myfrm.Show()

    End Sub

    'Datei Print / Mail
    '
    Private Sub SetPrinter()

        Dim myfrm As New frmDatei_Printer()

        myfrm.Show()

    End Sub

    Sub DruckListen()

        Dim myfrm As New frmDruck()
        myfrm.Show()

    End Sub

    Sub DruckKassenbuch()

        Dim myfrm As New frmKB_Print()
        myfrm.Show()

    End Sub

    Sub MailSenden()

        Dim myfrm As New frmDatei_EMail()
        myfrm.Show()

    End Sub

    Sub Programmende()

        Me.Close()

    End Sub

    Private Sub MenuDateiDatei(ByVal index As Short)

        ' After CloseDBQuestion, the recent file is opened only if the name is empty, meaning no
        ' database is left loaded.
        CloseDBQuestion()
        If GloDBLocalOrServer = "" Then
            ' The index selects an entry from the file list returned by GetRegistryFiles.
            GloDBLocalOrServer = GetRegistryFiles()(index)
            DBaseOpen()
        End If

    End Sub

    'Kassenbuch
    '
    Sub KBTabelle()

        myfrmKB_DataGrid = New frmKB_DataGrid
        ' GloWindowsFree decides between a free window in normal size and a maximized MDI child of
        ' this form.
        If GloWindowsFree Then
            myfrmKB_DataGrid.MdiParent = Nothing
            myfrmKB_DataGrid.WindowState = FormWindowState.Normal
        Else
            myfrmKB_DataGrid.MdiParent = Me
            myfrmKB_DataGrid.WindowState = FormWindowState.Maximized
        End If

        myfrmKB_DataGrid.Show()
        myfrmKB_DataGrid.BringToFront()

    End Sub

    Sub KBMaske()

        myfrmKB_Maske = New frmKB_Maske
        myfrmKB_Maske.MyBuID = -1
        myfrmKB_Maske.Show()
    End Sub

    Sub KBQuery()

        ' One query form is reused until it has been disposed, so repeated menu calls show the
        ' same window.
        If myfrmKB_Query Is Nothing OrElse myfrmKB_Query.IsDisposed Then
            myfrmKB_Query = New frmKB_Query
        End If
        myfrmKB_Query.Show()
    End Sub

    Sub KontenShow()

        ' The same form class serves accounts and positions; the string passed to Start selects
        ' which one it shows.
        Dim myKontPos As New frmKB_KontPos()
        myKontPos.Start("Konten")

    End Sub

    Sub PositionenShow()

        Dim myKontPos As New frmKB_KontPos()
        myKontPos.Start("Positionen")

    End Sub

    Sub MonateShow()

        Dim myMonateShow As New frmKB_Jahresübersicht
        myMonateShow.Start()

    End Sub

    Sub KBSelect()

        Dim myfrm As New frmKB_Select
        myfrm.Show()
    End Sub

    Private Sub KBAnlagen()          '2015-11-28 Anlagenbuch

        ' A generic record grid is used, bound by table name to "AnlKassenbuch".
        Dim myfrm As New frm_RecordsGrid()
        myfrm.MyGridRecord.MyTableName = "AnlKassenbuch"
        myfrm.Show()

    End Sub

End Class
