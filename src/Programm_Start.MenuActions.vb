' Menu commands of the main form, most of which create a form and show it, either modeless with
' Show or modal with ShowDialog(Me). Two commands do more work. KBAbschluss closes the current
' cash book section: it removes unused accounts and positions, creates a new section, copies the
' account and budget plans into it, books the opening balances and makes the new section current.
' AccessCompact and DBFileRO change the Access database file itself, so when that file is open
' they call CloseDBase before the change and DBaseOpen after it. All commands share state through
' globals such as GloADOConn, GloDBLocalOrServer, GloKBAbschnitt and GloWindowsFree.
Imports System.IO
Imports ADODB

Partial Public Class Programm_Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closes the cash book section named in GloKBAbschnitt and returns at once when the database
    ''' is read-only. Every early exit goes to L_Exit, so cleanup always runs. The steps depend on
    ''' their order: old accounts and positions are pruned first, then the new section is created,
    ''' then its plans and opening bookings are copied from the old section, and only then does
    ''' GloKBAbschnitt switch.
    ''' </summary>
    Public Sub KBAbschluss()
        If GloDBFileRO Then Exit Sub

        ' All seven recordsets are closed at L_Exit under On Error Resume Next, so a recordset
        ' that was never opened, or is already closed, does not stop the cleanup.
        Dim rsSpeichTmp As Recordset = New Recordset
        Dim rsKassenbuchTmp As Recordset = New Recordset
        Dim rsKontenplanTmp As Recordset = New Recordset
        Dim rsHaushaltsplanTmp As Recordset = New Recordset
        Dim rsKontTmp As Recordset = New Recordset
        Dim rsPosTmp As Recordset = New Recordset
        Dim rsAbschnTmp As Recordset = New Recordset

        Dim i As Short
        Dim lID As Integer
        Dim strSQL As String
        Dim strName As String
        Dim strMessage As String
        Dim myfrm As clsFunktionen

        DBOpenADODBRecordSet(False, GloADOConn, rsPosTmp, "SELECT * FROM [Position]", False)
        ' The returned ID is discarded here; the booking loop looks the same position up again,
        ' passing True.
        Name_to_ID(rsPosTmp, "Anfangskassenstand", False)

        DBOpenADODBRecordSet(False, GloADOConn, rsKontTmp, "SELECT * FROM Konto", False)
        DBOpenADODBRecordSet(False, GloADOConn, rsKassenbuchTmp, "SELECT * FROM Kassenbuch", False)
        DBOpenADODBRecordSet(False, GloADOConn, rsKontenplanTmp, "SELECT * FROM Kontenplan", False)
        DBOpenADODBRecordSet(False, GloADOConn, rsHaushaltsplanTmp, "SELECT * FROM Haushaltsplan", False)

        ' *** veraltete Konten löschen ***
        rsKontTmp.MoveFirst()
        ' An account is deleted only if no Kassenbuch row and no Kontenplan row refers to it. Each
        ' Find first goes back to MoveFirst, so it searches the whole table, and EOF after Find
        ' means there was no match.
        Do Until rsKontTmp.EOF
            lID = CInt(rsKontTmp.Fields("ID").Value)
            rsKassenbuchTmp.MoveFirst()
            ' The ID is quoted in the criterion, so ID 7 gives the filter Konto = '7'.
            rsKassenbuchTmp.Find("Konto = '" & lID & "'", 0, SearchDirectionEnum.adSearchForward)
            If rsKassenbuchTmp.EOF Then
                rsKontenplanTmp.MoveFirst()
                rsKontenplanTmp.Find("Konto = '" & lID & "'", 0, SearchDirectionEnum.adSearchForward)
                If rsKontenplanTmp.EOF Then
                    ' Only the current row is deleted, and MoveNext then continues with the row
                    ' after it.
                    rsKontTmp.Delete(AffectEnum.adAffectCurrent)
                End If
            End If
            rsKontTmp.MoveNext()
        Loop

        ' *** veraltete Positionen löschen ***
        rsPosTmp.MoveFirst()
        ' Positions are pruned the same way, but the second check is against Haushaltsplan instead
        ' of Kontenplan. The column name is bracketed here as it is in the SELECT.
        Do Until rsPosTmp.EOF
            lID = CInt(rsPosTmp.Fields("ID").Value)
            rsKassenbuchTmp.MoveFirst()
            rsKassenbuchTmp.Find("[Position] = '" & lID & "'", 0, SearchDirectionEnum.adSearchForward)
            If rsKassenbuchTmp.EOF Then
                rsHaushaltsplanTmp.MoveFirst()
                rsHaushaltsplanTmp.Find("[Position] = '" & lID & "'", 0, SearchDirectionEnum.adSearchForward)
                If rsHaushaltsplanTmp.EOF Then
                    rsPosTmp.Delete(AffectEnum.adAffectCurrent)
                End If
            End If
            rsPosTmp.MoveNext()
        Loop

        ' An empty answer ends the method without creating a section, but the pruning above has
        ' already been done by then.
        strName = GetInput("Abschluss", "", "", "")
        If strName = "" Then GoTo L_Exit

        DBOpenADODBRecordSet(False, GloADOConn, rsAbschnTmp, "SELECT * FROM Abschnitt", False)
        ' The name must fit the defined size of column NameI, which holds the section name, before
        ' it is written.
        If Len(strName) > rsAbschnTmp.Fields("NameI").DefinedSize Then
            ' The message tells the user the allowed maximum length, which is read from the column
            ' definition.
            MessageBox.Show("Der Name darf nur max " & rsAbschnTmp.Fields("NameI").DefinedSize & " Zeichen lang sein.", "Kassenabschluss", MessageBoxButtons.OK, MessageBoxIcon.Information)
            GoTo L_Exit
        End If

        ' Any ID greater than 0 means a section with this name already exists. This check keeps
        ' section names unique, and the ID lookup after the insert depends on that.
        If Name_to_ID(rsAbschnTmp, strName, False) > 0 Then
            strMessage = "Das Kassenbuch für " & strName & " existiert bereits!" & vbCr & vbCr
            strMessage = strMessage + "Bitte wählen Sie einen anderen Namen oder löschen Sie das Kassenbuch."
            MessageBox.Show(strMessage, "Kassenabschluss", MessageBoxButtons.OK, MessageBoxIcon.Information)
            GoTo L_Exit
        End If

        ' *** neuen Abschnitt anlegen ***
        rsAbschnTmp.AddNew()
        ' Requery makes the newly added row and its assigned ID visible to the recordset, so
        ' Name_to_ID can find the new section's ID by its name.
        rsAbschnTmp.Fields("NameI").Value = strName
        rsAbschnTmp.Update()
        rsAbschnTmp.Requery()
        lID = Name_to_ID(rsAbschnTmp, strName, False)

        ' At L_Exit, MyFertig is set under On Error Resume Next, so exits taken before this line
        ' do not raise an error there.
        myfrmProgress = New frm_Progress()
        myfrmProgress.Show()

        myfrmProgress.MyText = "-Kassenbuchdaten aktualisieren"

        ' *** Konten- und Haushaltsplan anlegen ***
        myfrmProgress.MyText = "Konten- und Haushaltsplan anlegen"

        ' Copies each Kontenplan row of the old section into the new section in Folge order,
        ' keeping its Konto and Folge. For example, 3 accounts give 3 new rows.
        strSQL = "SELECT * FROM Kontenplan WHERE " & "Abschnitt=" & GloKBAbschnitt & " ORDER BY Folge"
        DBOpenADODBRecordSet(False, GloADOConn, rsSpeichTmp, strSQL, False)

        ' The copied row count stays in i and later becomes the upper bound of the opening-balance
        ' loop.
        i = CShort(rsSpeichTmp.RecordCount)
        Do Until rsSpeichTmp.EOF
            rsKontenplanTmp.AddNew()
            rsKontenplanTmp.Fields("Abschnitt").Value = lID
            rsKontenplanTmp.Fields("Konto").Value = rsSpeichTmp.Fields("Konto").Value
            rsKontenplanTmp.Fields("Folge").Value = rsSpeichTmp.Fields("Folge").Value
            rsKontenplanTmp.Update()
            rsSpeichTmp.MoveNext()
        Loop
        rsSpeichTmp.Close()

        ' *** Kassenbuch anlegen - Konten ***
        myfrmProgress.MyText = "Kassenbuch anlegen"

        ' *** Kontenstand neu berechnen ***
        Berechnen_Konten(False, 0)
        ' The upper bound is read once from i before the loop starts, so it runs once per
        ' Kontenplan row copied above, numbering Folge 1..n. GloKontoSpeicher is indexed from
        ' zero, so with 3 accounts the bookings read entries 0, 1 and 2. This relies on
        ' Berechnen_Konten having filled at least that many entries.
        For i = 1 To i
            ' Each opening booking is dated today, uses the Anfangskassenstand position and takes
            ' its amount and account from GloKontoSpeicher.
            rsKassenbuchTmp.AddNew()
            rsKassenbuchTmp.Fields("Abschnitt").Value = lID
            rsKassenbuchTmp.Fields("Folge").Value = i
            rsKassenbuchTmp.Fields("Datum").Value = Today
            rsKassenbuchTmp.Fields("Position").Value = Name_to_ID(rsPosTmp, "Anfangskassenstand", True)
            ' The text names the old section, which is still current at this point. For a section
            ' named Kasse A the text is Abschluß von Kasse A.
            rsKassenbuchTmp.Fields("Verwendungszweck").Value = "Abschluß von " & ID_to_Name(rsAbschnTmp, GloKBAbschnitt)
            rsKassenbuchTmp.Fields("Betrag").Value = GloKontoSpeicher(i - 1).Sum
            rsKassenbuchTmp.Fields("Konto").Value = GloKontoSpeicher(i - 1).ID
            rsKassenbuchTmp.UpdateBatch()
        Next

        ' *** Haushaltsplan anlegen ***
        strSQL = "SELECT * FROM Haushaltsplan WHERE " & "Abschnitt=" & GloKBAbschnitt & " ORDER BY Folge"
        ' rsSpeichTmp was closed after the account plan copy and is reused here for the budget
        ' plan of the old section.
        DBOpenADODBRecordSet(False, GloADOConn, rsSpeichTmp, strSQL, False)

        i = CShort(rsSpeichTmp.RecordCount)
        Do Until rsSpeichTmp.EOF
            rsHaushaltsplanTmp.AddNew()
            rsHaushaltsplanTmp.Fields("Abschnitt").Value = lID
            ' Copies fields by position, not by name: source fields 1 and 2 go to target fields 1
            ' and 2, and source fields 4 and 5 go to target fields 3 and 4. Field 0 and source
            ' field 3 are not copied, so this depends on the column order of Haushaltsplan.
            For i = 1 To 2
                rsHaushaltsplanTmp.Fields(i).Value = rsSpeichTmp.Fields(i).Value
            Next i
            For i = 3 To 4
                rsHaushaltsplanTmp.Fields(i).Value = rsSpeichTmp.Fields(i + 1).Value
            Next i
            ' Folge is set by name after the copies by position, so this value wins if Folge is
            ' one of those positions.
            rsHaushaltsplanTmp.Fields("Folge").Value = rsSpeichTmp.Fields("Folge").Value
            rsHaushaltsplanTmp.Update()
            rsSpeichTmp.MoveNext()
        Loop

        ' *** neuer Kassenbuch-Abschnitt vorübergehend im Dialog sichtbar machen ***
        GloKBAbschnitt = lID

        ' *** Abfragefilter löschen ***
        GloKBQuery = ""

        ' *** progress ***
        myfrmProgress.MyText = "-Mitgliederdaten aktualisieren"

        ' *** Mitgliederdaten updaten ***
        myfrmProgress.MyText = "BITTE WARTEN !"
        myfrm = New clsFunktionen
        myfrm.RunFktnsOnRecords()

' Both the normal end and every early exit arrive here. rsSpeichTmp was closed once already and
' then reopened, and the error suppression also covers the case where it was never opened.
L_Exit:
        On Error Resume Next
        rsSpeichTmp.Close()
        rsKassenbuchTmp.Close()
        rsKontenplanTmp.Close()
        rsHaushaltsplanTmp.Close()
        rsKontTmp.Close()
        rsPosTmp.Close()
        rsAbschnTmp.Close()

        myfrmProgress.MyFertig = True
    End Sub

    Public Sub DBTabelle(Optional ByVal TabName As String = "Mitglieder")
        ' The grid form is reused only if it still exists and shows the same table. Otherwise a
        ' new form is created and assigned to the field.
        If myfrmDB_DataGrid Is Nothing OrElse myfrmDB_DataGrid.IsDisposed Then
            myfrmDB_DataGrid = New frmDB_DataGrid()
        Else
            If myfrmDB_DataGrid.TableName <> TabName Then
                myfrmDB_DataGrid = New frmDB_DataGrid()
            End If
        End If

        ' GloWindowsFree decides how the grid is shown: as a free window at normal size, or as a
        ' maximized MDI child of the main form. Fenster toggles this flag, and each call here
        ' reads it again.
        If GloWindowsFree Then
            myfrmDB_DataGrid.MdiParent = Nothing
            myfrmDB_DataGrid.WindowState = FormWindowState.Normal
        Else
            myfrmDB_DataGrid.MdiParent = Me
            myfrmDB_DataGrid.WindowState = FormWindowState.Maximized
        End If

        myfrmDB_DataGrid.Start(TabName)
        myfrmDB_DataGrid.BringToFront()
    End Sub

    Public Sub DBMaske(Optional ByVal TabName As String = "Mitglieder")
        DBMaskeStart(False, 1, False, 0, TabName)
    End Sub

    ''' <summary>
    ''' Opens a selection dialog, which lists groups when the table is Gruppen. Only an OK result
    ''' passes the chosen MyReference and MyMNr on to DBMaskeStart; any other result does nothing.
    ''' </summary>
    Private Sub DBNamSuch(Optional ByVal TabName As String = "Mitglieder")
        Dim myfrm As frm_NamenWahl

        myfrm = New frm_NamenWahl()
        If TabName = "Gruppen" Then
            myfrm.ShowGruppen()
        End If

        If myfrm.ShowDialog() = DialogResult.OK Then DBMaskeStart(False, myfrm.MyReference, False, myfrm.MyMNr, TabName)
    End Sub

    Private Sub SEPALastschrift()
        Dim myfrm As frmSEPA_Anlegen

        myfrm = New frmSEPA_Anlegen()
        myfrm.Show()
    End Sub

    Private Sub Beitragseinzüge()
        Dim myfrm As frmDB_Lastschriften

        myfrm = New frmDB_Lastschriften()
        ' Both table names are set before Show, so the form has them when it first appears.
        myfrm.MyEinzugsparameter.MyTableName = "Einzugsparameter"
        myfrm.MyEinzugsdaten.MyTableName = "Einzugsdaten"
        myfrm.Show()
    End Sub

    Private Sub KontenKTOminBTG(ByVal TName As String)
        Dim myfrm As frmMG_SOLLmIST

        myfrm = New frmMG_SOLLmIST()
        myfrm.Start(TName)
    End Sub

    Private Sub DetailRechnungen(ByVal Detail As Boolean)
        Dim myfrm As frmKB_Spenden

        myfrm = New frmKB_Spenden()
        myfrm.DetailRechnung(Detail)
    End Sub

    Private Sub Serienbrief(ByVal TableName As String)
        Dim myfrm As frmMG_Serienbrief

        myfrm = New frmMG_Serienbrief()
        myfrm.Start(TableName)
    End Sub

    Private Sub DBCompare()
        Dim myfrm As frmDB_Compare

        ' This form is always an MDI child, whatever GloWindowsFree says.
        myfrm = New frmDB_Compare() With {
            .MdiParent = Me
        }
        myfrm.Start(False)
    End Sub

    ''' <summary>
    ''' Logbuch, Notizen and DBAnlagen all use the same grid form and differ only in the table name
    ''' they set before Show.
    ''' </summary>
    Private Sub Logbuch(Optional ByVal TableName As String = "Logbuch")
        Dim myfrm As frm_RecordsGrid

        myfrm = New frm_RecordsGrid()
        myfrm.MyGridRecord.MyTableName = TableName
        myfrm.Show()
    End Sub

    Private Sub Notizen(Optional ByVal TableName As String = "Notizen")
        Dim myfrm As frm_RecordsGrid

        myfrm = New frm_RecordsGrid()
        myfrm.MyGridRecord.MyTableName = TableName
        myfrm.Show()
    End Sub

    Private Sub DBAnlagen()
        Dim myfrm As frm_RecordsGrid

        myfrm = New frm_RecordsGrid()
        myfrm.MyGridRecord.MyTableName = "AnlMitglieder"
        myfrm.Show()
    End Sub

    Public Sub GRAustausch()
        Dim nform As New frmBZ_Austausch
        nform.Show()
    End Sub

    Public Sub Statistik1()
        Dim NeForm As New frmStati_Mitgl
        NeForm.Show()
    End Sub

    Public Sub Statistik2()
        Dim NeForm As New frmStati_Beiträge
        NeForm.Show()
    End Sub

    Public Sub Statistik3()
        Dim NeForm As New frmStati_Pivot
        NeForm.Show()
    End Sub

    Public Sub Statistik4()
        Dim StatForm As New frmKB_Statistik
        StatForm.Show()
    End Sub

    Public Sub ZählerArtTarif()
        Dim StatForm As New frmZähler_Tarife
        StatForm.Show()
    End Sub

    Public Sub Objekte()
        Dim StatForm As New frmZähler_Mitglieder
        StatForm.Show()
    End Sub

    Public Sub Zählerstände()
        Dim StatForm As New frmZähler_Stände
        StatForm.Show()
    End Sub

    Public Sub Zählerabrechnung()
        Dim StatForm As New frmZähler_Abrechnung
        StatForm.Show()
    End Sub

    Public Sub LetzteAbrechnung()
        Dim StatForm As New frmZähler_Abrechnungsliste
        StatForm.Show()
    End Sub

    Public Sub Datenbankart(ByVal ShowMessage As Boolean)
        ' Bit value 8 of GloFunctionReduc turns this command off. For example, 12 contains 8, so
        ' the command is off and at most a message appears; 7 does not contain 8, so the dialog
        ' opens.
        If (GloFunctionReduc And 8) = 8 Then
            If ShowMessage Then
                MessageBox.Show("Funktion ausgeschaltet", "Datenbankart", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            Dim myfrm = New frmST_Datenbankart
            myfrm.ShowDialog(Me)
        End If
    End Sub

    Public Sub Datenfelder()
        Dim myfrm = New frmST_DBFields
        myfrm.ShowDialog(Me)
    End Sub

    Public Sub Funktionen()
        Dim myfrm = New frmST_Feldberechng
        myfrm.ShowDialog(Me)
    End Sub

    Public Sub AnlagenOrdner()
        Dim myfrm = New frmST_Ordner
        myfrm.Show()
    End Sub

    Public Sub Landescode()
        Dim myfrm = New frmST_LCode
        myfrm.ShowDialog(Me)
    End Sub

    Public Sub MailVorlagen()
        Dim myfrm = New frmST_EMail
        myfrm.Show()
    End Sub

    Public Sub Datenschutz()
        ' With a server connection this command only shows a message, because access rights are
        ' then handled on the server.
        If GloServerSelected Then
            MessageBox.Show("Auf dem Server müssen Sie die Zugriffsrechte für den Benutzer entsprechend einstellen.", "Datenschutz", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim myfrm = New frmST_Schutz
            myfrm.ShowDialog(Me)
        End If
    End Sub

    Private Sub DTAUSprint()
        Dim DTAUSForm As New frmDTAUS_Print
        DTAUSForm.Show()
    End Sub

    Private Sub SEPAprint()
        Dim SEPAprintForm As New frmSEPA_Print
        SEPAprintForm.Show()
    End Sub

    Private Sub Bankleitzahl()
        Dim NeForm As New frmAllg_Leitzahl
        NeForm.Start()
    End Sub

    Private Sub AccessTreeList()
        Dim AccessFrm As New frmAllg_Struktur
        AccessFrm.Show()
    End Sub

    ''' <summary>
    ''' Compacts an Access file chosen by the user into a temporary file, encrypted when a password
    ''' is in use. The original file is then renamed with _alt added, and the temporary file takes
    ''' the original name. If the chosen file is the open database, it is closed first and reopened
    ''' afterwards.
    ''' </summary>
    Private Sub AccessCompact()
        Dim NeDBasePath As String
        Dim OldDBasePath As String
        Dim OldDBaseName As String
        Dim DBaseEngine As JRO.JetEngine
        Dim strDBPassword As String
        Dim ConnString As String
        Dim ConnStringNeu As String
        Dim strProvider As String
        Dim strEngineType As String
        Dim strEncrypt As String
        Dim strPassword As String
        Dim CloseOpen As Boolean
        Dim MySatz As String
        Dim myType As String

        If GloServerSelected Then
            MessageBox.Show("Auf dem Server müssen Sie die Zugriffsrechte für den Benutzer entsprechend einstellen.", "Datenschutz", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        strDBPassword = ""

        myType = "Datenbank reparieren/komprimieren"

        ' The file dialog starts on the currently open database when there is one.
        If GloDBLocalOrServer <> "" Then OpenFileDialog_MDB_ACCDB.FileName = GloDBLocalOrServer

        OpenFileDialog_MDB_ACCDB.Title = myType
        OpenFileDialog_MDB_ACCDB.Filter = "Access 2007(*.accdb)|*.accdb|Access (*.mdb)|*.mdb"
        If OpenFileDialog_MDB_ACCDB.ShowDialog() <> DialogResult.OK Then Exit Sub

        NeDBasePath = OpenFileDialog_MDB_ACCDB.FileName
        ' The extension check ignores case, and the extension is turned into lower case. For
        ' example, Verein.MDB gives the temporary target Verein.$$$.
        If UCase(Strings.Right(NeDBasePath, 3)) = "MDB" Then
            NeDBasePath = Strings.Left(NeDBasePath, Len(NeDBasePath) - 3) & "mdb"
            OldDBasePath = Strings.Left(NeDBasePath, Len(NeDBasePath) - 3) & "$$$"
        Else
            ' Any file that does not end in MDB is treated as having the five-letter extension
            ' accdb. For example, Verein.ACCDB becomes Verein.accdb, with the temporary target
            ' Verein.$$$$$.
            NeDBasePath = Strings.Left(NeDBasePath, Len(NeDBasePath) - 5) & "accdb"
            OldDBasePath = Strings.Left(NeDBasePath, Len(NeDBasePath) - 5) & "$$$$$"
        End If

        ' Removing the extension and adding _alt builds the backup name, so Verein.mdb becomes
        ' Verein_alt.mdb.
        OldDBaseName = Path.ChangeExtension(NeDBasePath, Nothing) & "_alt" & Path.GetExtension(NeDBasePath)

        ' Removes any temporary file left from an earlier run; File.Delete does not fail when the
        ' file is absent.
        File.Delete(OldDBasePath)

        ' An existing backup must be removed first, because the rename further down fails if its
        ' target already exists.
        If File.Exists(OldDBaseName) Then
            If MessageBox.Show("Darf die Datei: " & OldDBaseName & " überschrieben werden?", myType, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                Exit Sub
            Else
                Kill(OldDBaseName)
            End If
        End If

        CloseOpen = False
        ' The path comparison ignores case. When the file is the open database, its stored
        ' password is used and the database is closed before compacting.
        If String.Equals(NeDBasePath, GloDBLocalOrServer, StringComparison.OrdinalIgnoreCase) Then CloseOpen = True

        If CloseOpen = True Then
            strDBPassword = GloAccessPwd
            CloseDBase()
        End If

        ' From here on, errors jump to L1. L0 comes after the engine is created, so a retry only
        ' rebuilds the connection strings.
        On Error GoTo L1
        DBaseEngine = New JRO.JetEngine
L0:
        strProvider =
            "Provider=Microsoft.Jet.OLEDB.4.0;" &
            "Data Source="
        strEngineType = ";Jet OLEDB:Engine Type=5"
        strEncrypt = ";Jet OLEDB:Encrypt Database="
        ' The password is wrapped in double quotes and each embedded quote is doubled, so a"b
        ' becomes "a""b".
        strPassword = ";Jet OLEDB:Database Password=""" & Replace(strDBPassword, """", """""") & """"

        ' The ACE provider is chosen only for a lower-case accdb ending, which the normalisation
        ' above guarantees.
        If Strings.Right(NeDBasePath, 5) = "accdb" Then
            strProvider =
                "Provider=Microsoft.ACE.OLEDB.12.0;" &
                "Data Source="
        End If

        ConnString = strProvider & NeDBasePath & strEngineType

        ConnStringNeu = strProvider & OldDBasePath & strEngineType

        ' Without a password the target is written unencrypted; with a password both connection
        ' strings carry it and the target is encrypted. MySatz inserts nicht into the final
        ' message when there is no password.
        If strDBPassword = "" Then
            ConnStringNeu = ConnStringNeu & strEncrypt & "False"
            MySatz = "nicht "
        Else
            ConnString = ConnString + strPassword
            ConnStringNeu = ConnStringNeu & strEncrypt & "True" & strPassword
            MySatz = ""
        End If

        DBaseEngine.CompactDatabase(ConnString, ConnStringNeu)

        DBaseEngine = Nothing

        ' The order of the renames matters: the original must first move to the backup name to
        ' free its path for the compacted file.
        FileSystem.Rename(NeDBasePath, OldDBaseName)
        Rename(OldDBasePath, NeDBasePath)
        MessageBox.Show("Die Datenbank ist komprimiert und " & MySatz & "verschlüsselt.", myType, MessageBoxButtons.OK, MessageBoxIcon.Information)

        If CloseOpen = True Then
            GloDBLocalOrServer = NeDBasePath
            DBaseOpen()
        End If

        Exit Sub
L1:
        ' For this error number the user is asked for a password and the connection is retried
        ' from L0; an empty answer ends the retries. Any other error is shown as a message. Either
        ' way, a database that was closed for compacting is reopened.
        If Err.Number = -2147217843 Then
            strDBPassword = GetInput("Paßwort", "", "", "")
            If strDBPassword <> "" Then Resume L0
        Else
            MessageBox.Show(Err.Description, myType, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        If CloseOpen = True Then
            GloDBLocalOrServer = NeDBasePath
            DBaseOpen()
        End If
    End Sub

    ''' <summary>
    ''' Switches the read-only attribute of the open database file according to GloDBFileRO, then
    ''' closes and reopens the database. With a server connection it only shows a message.
    ''' </summary>
    Private Sub DBFileRO()
        Dim MyMsg As String
        Dim MyMsgKopf As String
        Dim strDBLocalOrServer As String

        If GloServerSelected Then
            MessageBox.Show("Auf dem Server müssen Sie die Zugriffsrechte für den Benutzer entsprechend einstellen.", "Datenschutz", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        MyMsg = "Soll der Schreibschutz "
        MyMsgKopf = "Dateiattribut " & Chr(34) & "Schreibschutz" & Chr(34) & " "
        If GloDBFileRO Then
            MyMsg = MyMsg & "aus"
            MyMsgKopf = MyMsgKopf & "löschen."
        Else
            MyMsg = MyMsg & "ein"
            MyMsgKopf = MyMsgKopf & "setzen."
        End If

        MyMsg = MyMsg & "geschaltet werden?"
        MyMsg = MyMsg & vbCrLf & vbCrLf & "Die Datenbank wird geschlossen und neu geöffnet."

        ' The default button is No, so pressing Enter changes nothing.
        If MessageBox.Show(MyMsg, MyMsgKopf, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            If GloDBFileRO Then
                ' SetAttr replaces the whole set of attributes, so Normal also clears any other
                ' attributes the file had.
                FileSystem.SetAttr(GloDBLocalOrServer, FileAttribute.Normal)
            Else
                FileSystem.SetAttr(GloDBLocalOrServer, FileAttribute.ReadOnly)
            End If
            ' The path is saved before CloseDBase and restored after it, so DBaseOpen reopens the
            ' same file whatever CloseDBase leaves in the global.
            strDBLocalOrServer = GloDBLocalOrServer
            CloseDBase()
            GloDBLocalOrServer = strDBLocalOrServer
            DBaseOpen()
        End If
    End Sub

    Private Sub Optionen()
        Dim OptionenForm As New frmAllg_Einstellungen
        OptionenForm.Show()
    End Sub

    Public Sub Hilfe()
        MessageBox.Show("Sie bekommen kontextabhängige Hilfe, wenn Sie die Funktionstaste F1 drücken.", "Hilfe", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' The F1 key press is sent after the message box closes, so it goes to the window that is
        ' active at that moment.
        SendKeys.Send("{F1}")

    End Sub

    Private Sub ProgInfo()
        Dim HelpForm As New frmHelp_ProgInfo
        HelpForm.Show()
    End Sub

    Private Sub UpdateCheck()
        ' When CheckForUpdates returns True, the program is ended through Programmende.
        If CheckForUpdates(True) Then
            Programmende()
        End If
    End Sub

    Private Sub SysInfo()
        Dim strSysInfo As String

        strSysInfo = System.Environment.GetFolderPath(Environment.SpecialFolder.System)

        strSysInfo = strSysInfo & "\msinfo32.exe"
        ' Dir returns an empty string when the file does not exist, and then msinfo32 is not
        ' started. Shell starts it without waiting for it to finish.
        If Dir(strSysInfo) = "" Then
            MessageBox.Show("msinfo32.exe ist nicht installiert.", "Systeminformation", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Shell(strSysInfo, AppWinStyle.MinimizedFocus, False)
    End Sub

    Private Sub Autor()
        myfrmHelp = New frmHelp_Autor
        myfrmHelp.Show()
        myfrmHelp.Start(133)
    End Sub

    Private Sub Datenschutzhinweise()
        Dim Form As New frm_Datenschutz
        Form.Show()
    End Sub

    Public Sub Testdaten()
        Dim Antwort As DialogResult
        Dim strTestMdb As String

        ' With no database open, DBaseCopy is expected to create one; it is opened when a path was
        ' set, then cleared. With a database open, Yes adds the test data to it, No creates a new
        ' database and Cancel stops.
        If GloDBLocalOrServer = "" Then
            If DBaseCopy() Then
                If GloDBLocalOrServer <> "" Then DBaseOpen()
                DBaseClear()
            End If
        Else
            Antwort = MessageBox.Show("ACHTUNG!  Die Testdaten werden der gerade geöffneten Datenbank zugefügt." _
                    & vbCrLf & vbCrLf & "Wollen Sie das?" _
                    & vbCrLf & vbCrLf & "Bei NEIN wird die Datenbank geschlossen und eine neue Datenbank angelegt.",
                    "Testdaten erzeugen", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If Antwort = Windows.Forms.DialogResult.Cancel Then Exit Sub
            If Antwort = Windows.Forms.DialogResult.No Then
                strTestMdb = GloDBLocalOrServer
                If DBaseCopy() Then
                    DBaseClear()
                End If
                ' If the path still equals the one saved before DBaseCopy, the method ends without
                ' opening a database or showing the test data form.
                If GloDBLocalOrServer = strTestMdb Then Exit Sub
                If GloDBLocalOrServer <> "" Then myfrmMain_Start.DBaseOpen()
            End If
        End If
        ' The test data form opens only when a database path is set.
        If GloDBLocalOrServer <> "" Then
            Dim myfrm = New frmHelp_Testdaten
            myfrm.Show()
        End If
    End Sub

    Private Sub Fenster()
        ' The menu text names the next action. The tile and cascade commands are hidden in free
        ' mode because they arrange only MDI children. The change applies to windows opened later.
        GloWindowsFree = Not GloWindowsFree
        If GloWindowsFree Then
            FensterFreeMenu.Text = "Fenster einbinden"
        Else
            FensterFreeMenu.Text = "Fenster freigeben"
        End If
        FensterHorizontalMenu.Visible = Not GloWindowsFree
        FensterVerticalMenu.Visible = Not GloWindowsFree
        FensterCascadeMenu.Visible = Not GloWindowsFree
    End Sub

End Class
