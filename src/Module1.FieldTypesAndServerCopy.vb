' Converts field types between notations, lists the fixed key fields, and copies whole databases
' between local Access files and a MySQL server. Which backend a call reaches is steered by the
' shared globals GloServerSelected and GloDBLocalOrServer, so the copy routines switch them around
' each read and write and leave them pointing at the target at the end. Server locations are
' slash-separated strings: the segment at index 2 is used as the database name and the segment at
' index 4 is read into GloMySQLPwd. DBExecuteCommand and DBOpenMyADODBConn are the shared paths
' for running SQL and opening connections.
Imports System.Data
Imports System.Data.OleDb
Imports ADODB
Imports System.IO
Imports System.Runtime.InteropServices
Imports ADOX
Imports System.Net.Mail
Imports System.ComponentModel
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports QRCoder


Partial Module Module1
    
    '##############################################################################
    'Suchbegriff: DBStructure
    'Struktur Tabellen und Felder 
    '##############################################################################
    Friend Function DBFTypeConv(ByVal Ein As String, ByVal Aus As String, ByVal InVal As String) As String
        Dim Erg As String = ""
        ' Each column name takes an 8-character slot, so its 1-based InStr position divided by 8
        ' and rounded gives the column of DBStructure_FieldTypes: "ADOText" at 1 gives 0,
        ' "ADOType" at 17 gives 2, "Laenge" at 41 gives 5.
        Dim TypListe As String = "ADOText KlartextADOType SQLType SQLText Laenge  "
        Dim i, PosEin, PosAus As Short
        Dim Gefunden As Boolean = False
        PosEin = CShort(InStr(TypListe, Ein) / 8)
        PosAus = CShort(InStr(TypListe, Aus) / 8)
        ' Linear search over the rows; the first row whose input column equals InVal wins, and
        ' later duplicates are never reached.
        For i = 0 To UBound(DBStructure_FieldTypes, 1)
            If DBStructure_FieldTypes(i, PosEin) = InVal Then
                Erg = DBStructure_FieldTypes(i, PosAus)
                ' For ADOType output, the looked-up codes 131 and 16 are replaced by 6 and 2
                ' before they are returned.
                If Aus = "ADOType" Then
                    If CDbl(Erg) = 131 Then Erg = CStr(6)
                    If CDbl(Erg) = 16 Then Erg = CStr(2)
                End If
                Gefunden = True
                Exit For
            End If
        Next i
        If GloDoTests And GloTestFile Then
            Console.WriteLine(Ein & " >>> " & Aus & " InVal: " & InVal & " OutVal: " & Erg & " found=" & CStr(Gefunden))
        End If
        ' A value missing from the table returns "" after ErrorHandler runs, except for 72 and
        ' 205, which get fixed labels without any error.
        If Not Gefunden Then
            Select Case InVal
                Case "72"
                    Erg = "GUID (System)"
                Case "205"
                    Erg = "Binär (System)"
                Case Else
                    ErrorHandler("DBTypeConv", "Feldtyp " & InVal & " nicht gefunden")
            End Select
        End If
        Return Erg
    End Function

    ''' <summary>
    ''' Groups an ADOX type into a German display category; the To ranges compare the enum's numeric
    ''' values, and a type outside every case returns "".
    ''' </summary>
    Friend Function DBFTypeFormat(ByVal FType As ADOX.DataTypeEnum) As String
        DBFTypeFormat = ""
        Select Case FType
            Case ADOX.DataTypeEnum.adSmallInt, ADOX.DataTypeEnum.adInteger, ADOX.DataTypeEnum.adTinyInt To ADOX.DataTypeEnum.adUnsignedBigInt
                DBFTypeFormat = "Ganzzahl"
            Case ADOX.DataTypeEnum.adSingle, ADOX.DataTypeEnum.adDouble, ADOX.DataTypeEnum.adDecimal, ADOX.DataTypeEnum.adNumeric
                DBFTypeFormat = "Dezimalzahl"
            Case ADOX.DataTypeEnum.adCurrency
                DBFTypeFormat = "Währung"
            Case ADOX.DataTypeEnum.adDate, ADOX.DataTypeEnum.adDBDate, ADOX.DataTypeEnum.adDBTime, ADOX.DataTypeEnum.adDBTimeStamp
                DBFTypeFormat = "Datum"
            Case ADOX.DataTypeEnum.adBSTR, ADOX.DataTypeEnum.adChar, ADOX.DataTypeEnum.adWChar, ADOX.DataTypeEnum.adVarChar To ADOX.DataTypeEnum.adLongVarBinary
                DBFTypeFormat = "Text"
            Case ADOX.DataTypeEnum.adBoolean
                DBFTypeFormat = "Bool"
        End Select
    End Function

    ''' <summary>
    ''' Builds a (fields+1) by 5 table for the Mitglieder structure: name, type text, size, and two
    ''' flag columns. Rows 0 to 2 are fixed to MNr and the entry and exit key fields and replace the
    ''' first three recordset columns. The extra last row describes an index on MNr. With 10
    ''' columns, rows 3 to 9 come from the recordset and row 10 is the index.
    ''' </summary>
    Private Function DBStructure_GetMitgliederFields(ByVal adoConn As ADODB.Connection) As String(,)
        Dim cn As ADODB.Recordset
        cn = New ADODB.Recordset
        DBOpenADODBRecordSet(True, adoConn, cn, "SELECT * FROM `Mitglieder`", False)
        Dim i As Short = cn.Fields.Count
        Dim StrArr(i, 4) As String
        Dim l As Short
        l = 0
        StrArr(l, 0) = "MNr"
        StrArr(l, 1) = "Integer"
        ' Numeric values are stored through implicit conversion, so these cells hold the text "0"
        ' or "1".
        StrArr(l, 2) = 0
        StrArr(l, 3) = 0
        StrArr(l, 4) = 0
        l = 1
        StrArr(l, 0) = KEYFIELDNAMES(KF_EIN)
        StrArr(l, 1) = "Date"
        StrArr(l, 2) = 0
        StrArr(l, 3) = 0
        StrArr(l, 4) = 0
        l = 2
        StrArr(l, 0) = KEYFIELDNAMES(KF_AUS)
        StrArr(l, 1) = "Date"
        StrArr(l, 2) = 0
        StrArr(l, 3) = 1
        StrArr(l, 4) = 0
        ' Only adVarWChar and adDecimal fields record DefinedSize; every other type keeps size
        ' "0".
        For l = 3 To i - 1
            StrArr(l, 0) = cn.Fields(l).Name
            StrArr(l, 1) = DBFTypeConv("ADOType", "ADOText", cn.Fields(l).Type)
            StrArr(l, 2) = 0
            If cn.Fields(l).Type = ADODB.DataTypeEnum.adVarWChar Then
                StrArr(l, 2) = cn.Fields(l).DefinedSize
            End If
            If cn.Fields(l).Type = ADODB.DataTypeEnum.adDecimal Then
                StrArr(l, 2) = cn.Fields(l).DefinedSize
            End If
            StrArr(l, 3) = 1
            StrArr(l, 4) = 0
        Next l
        l = i
        StrArr(l, 0) = "MNr"
        StrArr(l, 1) = "Index"
        StrArr(l, 2) = 0
        StrArr(l, 3) = 1
        StrArr(l, 4) = 1

        ' The recordset is closed before returning; the table returned has no link to it.
        cn.Close()
        DBStructure_GetMitgliederFields = StrArr
    End Function

    Friend Function DBIsKeyField(ByVal FName As String) As Boolean
        Dim l As Short
        DBIsKeyField = False
        ' Checks every entry from 0 through KEYFIELD_UBOUND inclusive and does not stop at the
        ' first match.
        For l = 0 To KEYFIELD_UBOUND
            If KEYFIELDNAMES(l) = FName Then DBIsKeyField = True
        Next l
        Exit Function
    End Function
    ''' <summary>
    ''' True only for MNr and seven key fields (entry, exit, last name, first name, street,
    ''' postcode, town); other key fields in KEYFIELDNAMES return False.
    ''' </summary>
    Friend Function DBIsKeyFieldsMust(ByVal FName As String) As Boolean
        DBIsKeyFieldsMust = False
        If "MNr" = FName Then DBIsKeyFieldsMust = True
        If KEYFIELDNAMES(KF_EIN) = FName Then DBIsKeyFieldsMust = True
        If KEYFIELDNAMES(KF_AUS) = FName Then DBIsKeyFieldsMust = True

        If KEYFIELDNAMES(KF_NAC) = FName Then DBIsKeyFieldsMust = True
        If KEYFIELDNAMES(KF_VOR) = FName Then DBIsKeyFieldsMust = True
        If KEYFIELDNAMES(KF_STR) = FName Then DBIsKeyFieldsMust = True
        If KEYFIELDNAMES(KF_PLZ) = FName Then DBIsKeyFieldsMust = True
        If KEYFIELDNAMES(KF_ORT) = FName Then DBIsKeyFieldsMust = True
        Exit Function
    End Function

    ''' <summary>
    ''' Treats any non-empty name as a server database unless its extension is mdb, accdb, xls or
    ''' xlsx.
    ''' </summary>
    Friend Function DBDatabaseOnServer(ByVal DBName As String) As Boolean
        Dim FExt As String
        DBDatabaseOnServer = True
        If DBName = "" Then DBDatabaseOnServer = False
        FExt = FileExtOnly(DBName)
        If FExt = "mdb" Or FExt = "accdb" Or FExt = "xls" Or FExt = "xlsx" Then DBDatabaseOnServer = False
    End Function

    Friend Sub DBExecuteCommand(ByVal CmdText As String, Optional RaiseErr As Boolean = False, Optional ConnOnly As Boolean = False)
        ' Dies existiert, um mySQL mit aufnehmen zu können
        Dim cmd As MySqlCommand
        Dim ServConn As MySqlConnection
        Dim i As Integer
        Try
            ' On the server path, each call opens its own MySqlConnection, converts the text with
            ' QueryConvert and closes the connection afterwards. On the local path, the
            ' unconverted text runs on the shared GloADOConn.
            If GloServerSelected Then
                Dim sCmdText As String
                cmd = New MySqlCommand
                ServConn = New MySqlConnection
                DBOpenMySQLConn(ServConn, GloDBLocalOrServer, RaiseErr, ConnOnly)
                cmd.Connection = ServConn
                sCmdText = QueryConvert(CmdText, True)
                cmd.CommandText = sCmdText
                i = cmd.ExecuteNonQuery()
                ServConn.Close()
                ServConn = Nothing
            Else
                GloADOConn.Execute(CmdText)
            End If
        Catch Err As Exception
            ' With RaiseErr the error number is raised again so callers can abort. Otherwise
            ' ErrorHandler reports it and execution continues.
            If RaiseErr Then
                Information.Err.Raise(Information.Err.Number)
            Else
                ErrorHandler("DBExecuteCommand", CmdText & vbNewLine & vbNewLine & Err.Message)
            End If
        End Try
    End Sub

    Friend Function GloDBLocalOrServerOhnePW() As String
        Dim StrArr As String()
        StrArr = Split(GloDBLocalOrServer, "/")
        ' Drops the segment at index 4, the same one the clone and copy routines read as the
        ' password. "h/u/db/x/pw/y" becomes "h/u/db/x/y", and a string with fewer than five
        ' segments comes back unchanged.
        Return String.Join("/", StrArr.Where(Function(Segment, i) i <> 4))
    End Function
    Friend Sub DBMySQLCreate(ByVal NewDBase As String)
        ' Dies existiert, um mySQL mit aufnehmen zu können
        Dim cmd As MySqlCommand
        Dim ServConn As MySqlConnection
        Dim StrArr As String()
        Dim ErrText As String
        cmd = New MySqlCommand
        ServConn = New MySqlConnection
        StrArr = Split(NewDBase, "/")
        ErrText = "Connection: "
        Try
            ' The connection is opened with ConnOnly set, because the database named in NewDBase
            ' does not exist yet.
            DBOpenMySQLConn(ServConn, NewDBase, False, True)
            cmd.Connection = ServConn
            ' Backticks inside the name are doubled so that it stays one quoted MySQL identifier.
            cmd.CommandText = "CREATE DATABASE `" & StrArr(2).Replace("`", "``") & "`"
            cmd.ExecuteNonQuery()
            ServConn.Close()
            ServConn = Nothing
        Catch Err As Exception
            ' The error message includes the connection state and the exact statement, then the
            ' error is raised again so callers such as MySqlDBaseClone can stop.
            If ServConn.State = ConnectionState.Open Then
                ErrText &= "OPEN"
            Else
                ErrText &= "CLOSED"
            End If
            MessageBox.Show(ErrText & vbNewLine & ServConn.ConnectionString & vbNewLine & vbNewLine &
cmd.CommandText & vbNewLine & vbNewLine & "Ausführung ist nicht möglich", "Datenbank anlegen",
MessageBoxButtons.OK)
            Information.Err.Raise(Information.Err.Number)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current MySQL database to DBFileNew on the same server: it creates the database,
    ''' copies each base table's structure and rows, then switches the globals to the clone,
    ''' rebuilds functions and relations, reopens through the main form and recreates the saved
    ''' views.
    ''' </summary>
    Friend Sub MySqlDBaseClone(ByVal DBFileNew As String)
        Dim StrArr As String()
        Dim StrArr1 As String()
        StrArr = Split(GloDBLocalOrServer, "/")
        If StrArr(4) <> "" Then GloMySQLPwd = StrArr(4)
        StrArr1 = Split(DBFileNew, "/")
        StrArr(2) = "`" & StrArr(2).Replace("`", "``") & "`"
        StrArr1(2) = "`" & StrArr1(2).Replace("`", "``") & "`"
        ' DBMySQLCreate has already shown its message, so a failure here just ends the clone
        ' quietly.
        Try
            DBMySQLCreate(DBFileNew)
        Catch ex As Exception
            Exit Sub
        End Try
        myfrmProgress.MyText = "=" & StrArr(2) & " kopieren."
        myfrmProgress.MyText = "=Datenbank " & StrArr1(2) & " anlegen."
        Dim TableList As String
        Dim Tables As MySqlDataReader
        Dim TabName As String
        Dim Counter As Int16
        ' SHOW FULL TABLES returns the name and the table type. Views are skipped in the loop
        ' because they are recreated later from StoredQueries.
        TableList = "SHOW FULL TABLES FROM " & StrArr(2)
        Tables = New MySqlCommand(TableList, GloMySQLConn).ExecuteReader
        myfrmProgress.MyText = "-Tabellen anlegen."
        Do While Tables.Read
            TabName = Tables(0)
            ' CREATE TABLE LIKE copies only the column and index definition, so the INSERT ...
            ' SELECT that follows copies the rows. Both run with RaiseErr set, so one failure
            ' stops the whole clone.
            If Tables(1) = "BASE TABLE" Then
                'Neue Tabelle anlegen
                DBExecuteCommand("CREATE TABLE " & StrArr1(2) & ".`" & TabName.Replace("`", "``") & "` LIKE " &
    StrArr(2) & ".`" & TabName.Replace("`", "``") & "`;", True)
                'Daten kopieren
                DBExecuteCommand("INSERT INTO " & StrArr1(2) & ".`" & TabName.Replace("`", "``") & "` SELECT * FROM " &
        StrArr(2) & ".`" & TabName.Replace("`", "``") & "`;", True)
                myfrmProgress.MyText = TabName
            End If
        Loop
        Tables.Close()
        myfrmProgress.MyText = "-VIEWS (Abfragen) einlesen."
        ' The views are read while the source is still the active database; this has to happen
        ' before GloDBLocalOrServer is switched.
        StoredQueries = ViewsAndQueries("")
        GloDBLocalOrServer = DBFileNew
        ' GloMySQLConn is still open on the source; closed, MySQLCreateFunct opens it on the clone.
        GloMySQLConn.Close()
        MySQLCreateFunct(False)
        Dim TestCat As Catalog = Nothing
        RelationsADD(TestCat)
        myfrmProgress.MyText = "=Datenbank " & StrArr(2) & " schließen."
        myfrmMain_Start.CloseDBase()

        ' The global is set again right before DBaseOpen so that the clone, not the source, is the
        ' database that gets opened.
        GloDBLocalOrServer = DBFileNew
        myfrmProgress.MyText = "=Datenbank " & StrArr1(2) & " öffnen."
        myfrmMain_Start.DBaseOpen()

        myfrmProgress.MyText = "-VIEWS (Abfragen) eintragen."
        ' Row 0 of StoredQueries holds each view's name and row 1 its SQL text; each is created in
        ' the now-open clone.
        For Counter = 0 To UBound(StoredQueries, 2)
            'Dieses Objekt aufbauen:
            myfrmProgress.MyText = CStr(StoredQueries(0, Counter))
            MySQLViewCreate(CStr(StoredQueries(0, Counter)), CStr(StoredQueries(1, Counter)), False)
        Next
        myfrmProgress.MyFertig = True
    End Sub
    ''' <summary>
    ''' Copies the tables in DBStructure_Tables and the queries of an Access file into a MySQL
    ''' database, creating that database first if needed.
    ''' </summary>
    Friend Sub MySQLCopyFromAccess(ByVal AccessDB As String, ByVal ServerDB As String)
        ' AccessDB muss ein .mdb sein.
        Dim AccessConnADO As ADODB.Connection
        Dim AccessCat As Catalog
        Dim AccessCurrTab As Table
        Dim ErrText As String = ""
        Dim TabFound As Boolean
        Dim TblFieldVals As String(,)
        Dim i As Integer
        Dim TabCount As Integer
        Dim ServerDB_Arr() As String
        Dim OldQrys As String(,) 'queryname, querystring
        AccessConnADO = New ConnectionClass
        AccessCat = New Catalog
        Dim AccessRecSetADO As Recordset
        AccessRecSetADO = New Recordset
        ServerDB_Arr = Split(ServerDB, "/")
        If ServerDB_Arr(4) <> "" Then GloMySQLPwd = ServerDB_Arr(4)
        ServerDB_Arr(2) = "`" & ServerDB_Arr(2).Replace("`", "``") & "`"
        ' GloServerSelected is set so that the following DBExecuteCommand reaches MySQL, with
        ' ConnOnly because the database may not exist yet.
        GloDBLocalOrServer = ServerDB
        GloServerSelected = True
        Try
            ' Erstbestimmung DB, falls DB noch nicht existiert
            DBExecuteCommand("CREATE DATABASE " & ServerDB_Arr(2), True, True)
        Catch Err As Exception
            ErrText = "CREATE DATABASE " & ServerDB_Arr(2) & vbNewLine & vbNewLine &
"Ausführung ist nicht möglich" & vbNewLine & vbNewLine &
"Kopieren wird abgebrochen"
            MessageBox.Show(ErrText, "Datenbank anlegen", MessageBoxButtons.OK)
            Information.Err.Raise(Information.Err.Number)
            Exit Sub
        End Try
        ' The flag is lowered only while the Access connection opens, so the password prompt in
        ' DBOpenMyADODBConn applies to that file.
        GloServerSelected = False
        DBOpenMyADODBConn(AccessConnADO, AccessDB)
        AccessCat.ActiveConnection = AccessConnADO
        GloServerSelected = True
        Application.DoEvents()
        myfrmProgress.MyText = "=Tabellen anlegen"
        DBMySQLTablesCreate(True)
        ' Mitglieder is created separately, with its layout read from the Access file through
        ' DBStructure_GetMitgliederFields.
        DBMySQLTableCreate("Mitglieder", DBStructure_GetMitgliederFields(AccessConnADO))
        myfrmProgress.MyText = "=Daten übertragen"
        myfrmProgress.MyProgSteps = 37
        For Each AccessCurrTab In AccessCat.Tables
            TabFound = False
            For i = 0 To UBound(DBStructure_Tables)
                ' Table names are matched case-insensitively; Access tables not listed in
                ' DBStructure_Tables are skipped.
                If LCase(AccessCurrTab.Name) = LCase(DBStructure_Tables(i)) Then
                    TabFound = True
                End If
            Next
            If TabFound Then
                ' Field values are read with the flag lowered and written with it raised, so each
                ' call reaches its own side.
                GloServerSelected = False
                TblFieldVals = DBGetFieldValsFromTable(AccessCat, AccessCurrTab.Name, False)
                GloServerSelected = True
                'Before, wird in GetFieldVals auf JET gesetzt
                If IsNothing(TblFieldVals) Then
                    TabCount = 0
                Else
                    DBAddNewFieldValues(AccessCurrTab.Name, TblFieldVals)
                    ' The progress line shows the upper bound of the first dimension, or 0 if
                    ' nothing was returned.
                    TabCount = UBound(TblFieldVals)
                End If
                Application.DoEvents()
                myfrmProgress.MyText = AccessCurrTab.Name & " " & CStr(TabCount) & " Datensätze"
                myfrmProgress.MyProgAdd()

            End If
        Next
        MySQLCreateFunct(False)
        myfrmProgress.MyText = "=Relationen anlegen"
        RelationsADD(AccessCat)

        ' Neue Abfragen eintragen
        GloServerSelected = False
        GloDBLocalOrServer = AccessDB
        OldQrys = ViewsAndQueries("")
        GloServerSelected = True
        GloDBLocalOrServer = ServerDB
        myfrmProgress.MyText = "=Abfragen übertragen"

        ' Each query is converted for MySQL and created on its own; a failure is only reported in
        ' the progress log, and the loop goes on.
        For i = 0 To UBound(OldQrys, 2)
            ErrText = vbNewLine & OldQrys(0, i)
            'SQL-Befehl ausführen:
            Try
                MySQLViewCreate(OldQrys(0, i), QueryConvert(OldQrys(1, i), True), True)
                ErrText &= " >> übernommen"
            Catch Err As Exception
                ErrText &= " >> fehlgeschlagen"
            End Try
            Application.DoEvents()
            myfrmProgress.MyText = ErrText
        Next

        AccessConnADO.Close()
    End Sub

    ''' <summary>
    ''' Reverse direction: creates a new Access file, fills it with the listed tables and their rows
    ''' from the server, then adds relations and the server's views as Access views.
    ''' </summary>
    Friend Sub MySQLCopyToAccess(ByVal ServerDB As String, ByVal AccessDB As String)
        ' accessDb muss ein .mdb sein und darf nicht vorhanden sein.
        Dim AccessConnADO As ADODB.Connection
        Dim AccessCat As Catalog
        Dim NewAccessCat As Catalog
        Dim ServerObjType As Object
        Dim TabFound As Boolean
        Dim TblFieldVals As String(,)
        Dim i As Integer
        Dim ErrText As String = ""
        Dim OldQrys As String(,) 'queryname, querystring
        Dim ViewStr As String
        AccessConnADO = New ConnectionClass
        AccessCat = New Catalog
        NewAccessCat = New Catalog
        Dim AccessRecSetADO As Recordset
        AccessRecSetADO = New Recordset
        GloDBLocalOrServer = AccessDB
        GloServerSelected = False


        ' ADOX Catalog.Create makes the new database file; GloADOConn is then reopened on it, so
        ' DBAddNewFieldValues writes there.
        NewAccessCat.Create(DBGetConnectionString(GloDBLocalOrServer))
        GloADOConn.Close()
        DBOpenMyADODBConn(GloADOConn, GloDBLocalOrServer)

        GloServerSelected = True
        ' Despite its name, AccessConnADO here is the server connection, and AccessCat reads the
        ' server's catalog.
        DBOpenMyADODBConn(AccessConnADO, ServerDB)
        AccessCat.ActiveConnection = AccessConnADO
        GloServerSelected = False
        Application.DoEvents()
        myfrmProgress.MyText = "-Tabellen anlegen"
        DBAccessDBAddNewTables(NewAccessCat, True)
        DBAddNewTableWithParas("Mitglieder", DBStructure_GetMitgliederFields(AccessConnADO))
        myfrmProgress.MyText = "-Daten übertragen"
        myfrmProgress.MyProgSteps = 37

        For Each ServerObjType In AccessCat.Tables
            ' Late-bound access to the catalog entries; the type check leaves views out of the
            ' data copy.
            If ServerObjType.Type = "TABLE" Then
                TabFound = False
                For i = 0 To UBound(DBStructure_Tables)
                    If LCase(ServerObjType.Name) = LCase(DBStructure_Tables(i)) Then
                        TabFound = True
                    End If
                Next
                If TabFound Then
                    Application.DoEvents()
                    myfrmProgress.MyText = ServerObjType.Name
                    GloServerSelected = True
                    TblFieldVals = DBGetFieldValsFromTable(AccessCat, ServerObjType.Name, True)
                    GloServerSelected = False
                    'Before, wird in GetFieldVals auf JET gesetzt
                    DBAddNewFieldValues(ServerObjType.Name, TblFieldVals)
                    myfrmProgress.MyProgAdd()
                End If
            End If
        Next
        myfrmProgress.MyText = "=Relationen anlegen"
        ' Relations are added through the new catalog, which first needs an active connection to
        ' the new file.
        NewAccessCat.ActiveConnection = GloADOConn
        RelationsADD(NewAccessCat)

        ' Neue Abfragen eintragen
        GloServerSelected = True
        GloDBLocalOrServer = ServerDB
        OldQrys = ViewsAndQueries("")
        GloServerSelected = False
        GloDBLocalOrServer = AccessDB
        myfrmProgress.MyText = "=Abfragen übertragen"

        For i = 0 To UBound(OldQrys, 2)
            ErrText = vbNewLine & OldQrys(0, i)
            Dim cmdA As New ADODB.Command
            ViewStr = QueryConvert(OldQrys(1, i), False)
            cmdA.CommandText = ViewStr
            'SQL-Befehl ausführen:
            Try
                ' Queries with an empty name are skipped but still logged as taken over.
                If OldQrys(0, i) <> "" Then NewAccessCat.Views.Append(OldQrys(0, i), cmdA)
                ErrText &= " >> übernommen"
            Catch Err As Exception
                ErrText &= " >> fehlgeschlagen"
            End Try
            Application.DoEvents()
            myfrmProgress.MyText = ErrText
        Next

        AccessConnADO.Close()
    End Sub
    Friend Sub DBOpenMyADODBConn(ByRef Conn As ADODB.Connection, ByRef FName As String)
        'Dient dem Systemweiten Zugriff auf eine ADODB.Connection
        On Error GoTo DBOpenMyADODBConn_1


        ' Any non-zero State, not just open, leaves the connection untouched.
        If Conn.State Then Exit Sub
DBOpenMyADODBConn_0:
        Conn.ConnectionString = DBGetConnectionString(FName)
        Conn.Open()
        Exit Sub

DBOpenMyADODBConn_1:
        ' A password failure on a local file prompts for GloAccessPwd and retries from the label
        ' above. An empty answer clears the caller's FName (passed ByRef) and returns without an
        ' error, so callers must check FName.
        If Err.Number = -2147217843 Or
           (InStr(Err.Description, "password") > 0 And
            GloServerSelected = False) Then
            GloAccessPwd = GetInput("Passwort", "", "", "")
            If GloAccessPwd <> "" Then
                Resume DBOpenMyADODBConn_0
            Else
                FName = ""
            End If
        Else
            ' Error 3706 only shows a dialog and does not raise, so the caller continues with a
            ' closed connection. Any other error is shown and raised again.
            If Err.Number = 3706 Then
                Dim MsgBox As New CyviVan.frm_MessageboxWithLink
                MsgBox.ShowDialog()
            Else
                MessageBox.Show(Conn.ConnectionString & vbNewLine & vbNewLine & Err.Description & vbNewLine &
                                "Auslöser: " & Err.Source & "",
                                "Fehler in der ADODB-Connection", MessageBoxButtons.OK)
                Err.Raise(Err.Number)
            End If
        End If
    End Sub
    Friend Sub DBOpenMyOleDBConn(ByRef Conn As OleDbConnection, ByVal FName As String)
        'Dient dem Systemweiten Zugriff auf eine OleDB.Connection
        If Conn.State = ConnectionState.Closed Then
            Conn.ConnectionString = DBGetConnectionString(FName)
            Conn.Open()
        End If
    End Sub


End Module
