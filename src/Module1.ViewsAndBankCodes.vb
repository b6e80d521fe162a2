' Keeps the database's saved queries and looks up bank data. Each query routine branches on
' GloServerSelected: with a MySQL server it works on views through GloMySQLConn, otherwise on
' Access queries through an ADOX catalog on GloADOConn. ViewsAndQueries gathers names and SQL and
' passes each one through ViewAndQueryCheck, which filters by table and fills the three
' favourite-query globals; QuerySave and QueryDelete manage single queries, and the sample
' routines create the views from ViewsSampleText. The bank part formats account numbers and reads
' bank names, places, BICs and country names from the GloKENNZFile lookup file, and IBAN builds on
' that to compute check digits. SollIstFillSingle pairs currency columns of a table into the
' global SollIst field lists.
Imports ADODB
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient
Imports QRCoder


Partial Module Module1

    '******************************************************************************
    '### SollIstFillSingle ##################
    Private Sub SollIstFillSingle(ByVal TableName As String)
        Dim FieldName, IstName, SollName As String
        Dim ZZ, ZZ2, AnzFelder As Short
        Dim MyRS As New ADODB.Recordset
        Dim BtgKey As String = KEYBTG
        Dim KtoKey As String = KEYKTO
        ' Row 2 of each column holds a field ending in KtoKey, and row 1 holds its partner ending
        ' in BtgKey, or "" when there is none; column 0 is kept for the count.
        Dim SollIst(2, 0) As String

        ' Starts at 1 so that column 0 stays free for the count written at the end.
        AnzFelder = 1
        ' Only the field list of the recordset is used, never its rows.
        DBOpenADODBRecordSet(True, GloADOConn, MyRS, "SELECT * FROM " & TableName, False)

        For ZZ = 0 To MyRS.Fields.Count - 1
            If SollIstFill_IsCurrency(MyRS.Fields(ZZ).Type) Then
                FieldName = MyRS.Fields(ZZ).Name
                ' The stem is the name without its last three characters, right-trimmed; for
                ' example, "Beitrag " plus the suffix gives the stem "Beitrag".
                If Len(FieldName) > 3 AndAlso Right(FieldName, 3) = KtoKey Then
                    SollName = RTrim(Left(FieldName, Len(FieldName) - 3))
                    ReDim Preserve SollIst(2, AnzFelder)
                    SollIst(2, AnzFelder) = FieldName
                    SollIst(1, AnzFelder) = ""
                    ' Scans all currency fields again for one with the same stem and the BtgKey
                    ' suffix; if several match, the last one found wins.
                    For ZZ2 = 0 To MyRS.Fields.Count - 1
                        If SollIstFill_IsCurrency(MyRS.Fields(ZZ2).Type) Then
                            FieldName = MyRS.Fields(ZZ2).Name
                            If Len(FieldName) > 3 Then
                                IstName = RTrim(Left(FieldName, Len(FieldName) - 3))
                                If Right(FieldName, 3) = BtgKey And IstName = SollName Then
                                    SollIst(1, AnzFelder) = FieldName
                                End If
                            End If
                        End If
                    Next
                    ' Counts only fields with the KtoKey suffix, so the array grows by one column
                    ' per such field.
                    AnzFelder += 1
                End If
            End If
        Next
        MyRS.Close()

        ' Str puts a leading space before a non-negative number, so three pairs are stored as "
        ' 3".
        SollIst(1, 0) = Str(AnzFelder - 1)
        ' Any table other than "Mitglieder" fills the group list.
        If TableName = "Mitglieder" Then
            GloSollIstFields = SollIst
        Else
            GloSollIstFieldsGruppe = SollIst
        End If
    End Sub

    '### SollIstFill_IsCurrency ##################
    Private Function SollIstFill_IsCurrency(ByVal DType As DataTypeEnum) As Boolean
        ' Fields count as currency for adCurrency, adNumeric and adDecimal alike.
        If DType = DataTypeEnum.adCurrency Or DType = DataTypeEnum.adNumeric Or DType = DataTypeEnum.adDecimal Then
            SollIstFill_IsCurrency = True
        Else
            SollIstFill_IsCurrency = False
        End If
    End Function

    '### ViewsAndQueries ##################
    Friend Function ViewsAndQueries(Optional ByVal TableName As String = "") As String(,)
        ' Row 0 holds a query's name and row 1 its SQL, one column per query.
        Dim FoundNames(1, 0), QName, QuText As String
        Dim ZZ2 As Short

        QName = "" : QuText = ""
        FoundNames(0, 0) = Nothing
        ' Cleared first, so a favourite that no longer exists leaves its global empty.
        GloMiFvQuery = "" : GloGuFvQuery = "" : GloKBFvQuery = ""

        If GloServerSelected Then
            'Wenn MySQL-Server ausgewählt ist
            DBOpenMySQLConn(GloMySQLConn, GloDBLocalOrServer, False, False)
            ' Asks the server for the views of the current database only; plain tables are left
            ' out.
            Dim MySQLCommand As New MySqlCommand With {.Connection = GloMySQLConn, .CommandText = "SHOW FULL TABLES IN `" & GloMySQLConn.Database & "` WHERE TABLE_TYPE LIKE 'VIEW'"}
            Dim ReadData = MySQLCommand.ExecuteReader
            Do While ReadData.Read
                ReDim Preserve FoundNames(1, ZZ2)
                ' The first column of the reader is the view name.
                FoundNames(0, ZZ2) = ReadData.Item(0)
                ZZ2 += 1
            Loop
            ReadData.Close()

            ' The views found are checked one by one into FoundNames anew, from slot 0 on; when none
            ' is taken, the single slot holds Nothing.
            Dim ServerViews(,) As String = FoundNames
            ReDim FoundNames(1, -1)
            For ZZ2 = 0 To UBound(ServerViews, 2)
                ' A slot holding Nothing compares equal to "", so an empty list from the server is
                ' skipped. MySQLQueryShow relies on the connection opened above.
                If ServerViews(0, ZZ2) <> "" Then Call ViewAndQueryCheck(FoundNames, TableName, ServerViews(0, ZZ2), MySQLQueryShow(ServerViews(0, ZZ2)))
            Next
            If UBound(FoundNames, 2) < 0 Then ReDim FoundNames(1, 0)

        Else
            'Wenn Access-Datei ausgewählt ist
            DBOpenMyADODBConn(GloADOConn, GloDBLocalOrServer)
            Dim MyCat As New ADOX.Catalog
            Dim AnzAbfr, AnzProz As Short
            ' Both the Views and the Procedures collections are scanned, so queries kept in either
            ' one end up in the list.
            MyCat.ActiveConnection = GloADOConn
            AnzAbfr = MyCat.Views.Count
            AnzProz = MyCat.Procedures.Count
            ' Here FoundNames keeps its initial slot 0 holding Nothing, because ViewAndQueryCheck
            ' appends after the last slot, so found queries start at slot 1.
            For ZZ2 = 0 To AnzAbfr - 1
                QName = MyCat.Views(ZZ2).Name
                QuText = CType(MyCat.Views(QName).Command, _Command).CommandText
                Call ViewAndQueryCheck(FoundNames, TableName, QName, QuText)
            Next
            For ZZ2 = 0 To AnzProz - 1
                QName = MyCat.Procedures(ZZ2).Name
                QuText = CType(MyCat.Procedures(QName).Command, _Command).CommandText
                Call ViewAndQueryCheck(FoundNames, TableName, QName, QuText)
            Next
        End If

        ' The caller always gets at least one column, which may hold only Nothing.
        ViewsAndQueries = FoundNames
    End Function

    '### ViewAndQueryCheck ##################
    Private Sub ViewAndQueryCheck(ByRef FoundNames As String(,), TableName As String, ByVal QName As String, ByVal Query As String)
        Dim StartPos, AnzAbfr As Short
        Dim NewTabName As String = ""

        ' For an UPDATE, the table name starts right after "UPDATE ", at position 8.
        If Left(UCase(Query), 6) = "UPDATE" Then
            'Datenblatt und Abfragen
            StartPos = 8
        Else
            'Tabelle. Filter
            StartPos = InStr(UCase(Query), "FROM") + 5
        End If
        ' Compares only seven characters. For "SELECT * FROM Mitglieder WHERE …", Mid yields
        ' "Mitglie", which matches Left("Mitglieder", 7). If FROM is missing, InStr returns 0 and
        ' reading starts at position 5.
        NewTabName = Trim(Mid(Query, StartPos, 7))

        ' An empty TableName takes every query.
        If TableName = "" Or Left(TableName, 7) = NewTabName Then
            ' Appends one column after the current last slot, so an array dimensioned (1, -1) gets
            ' its first entry at slot 0.
            AnzAbfr = UBound(FoundNames, 2) + 1
            ReDim Preserve FoundNames(1, AnzAbfr)
            FoundNames(0, AnzAbfr) = QName
            FoundNames(1, AnzAbfr) = Query
        End If

        ' The favourites are set for every query checked, even those the table filter left out.
        Select Case QName
            Case "MeinFavorit" : GloMiFvQuery = Query
            Case "MeinFavoritG" : GloGuFvQuery = Query
            Case "MeinFavoritK" : GloKBFvQuery = Query
        End Select
    End Sub

    '### MySQLViewsCreateSample ##################
    Friend Sub MySQLViewsCreateSample()
        Dim ViewText(,), ErrorText As String, ZZ As Short

        ' Sample slot 0 is empty, so the loop starts at 1.
        ViewText = ViewsSampleText() : ErrorText = ""

        For ZZ = 1 To UBound(ViewText, 2)
            ErrorText &= vbCrLf & ViewText(1, ZZ)
            Try
                ' RaiseErr True makes a failure reach the Catch below instead of showing a message
                ' per view.
                MySQLViewCreate(ViewText(1, ZZ), ViewText(2, ZZ), True)
                ErrorText &= " >> eingetragen"
            Catch ex As Exception
                ErrorText &= " >> fehlgeschlagen"
            End Try
        Next

        ' With four samples the text is never empty, so the summary always appears.
        If ErrorText <> "" Then MessageBox.Show(ErrorText, "Beispiele eintragen", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    '### ViewsSampleText ####################################################
    Friend Function ViewsSampleText() As String(,)
        ' Row 1 holds the view names and row 2 their SQL; slot 0 stays empty, since
        ' MySQLViewsCreateSample and DBViewsAddSample start at 1. The member samples use the
        ' reference filter as DBRefDate builds it, so GetQueryPart finds it again. The SQL is
        ' written for Access and converted when a server is selected.
        Dim Sortierung As String = " ORDER BY [" & KEYFIELDNAMES(KF_NAC) & "], [" & KEYFIELDNAMES(KF_VOR) & "]"
        ' Four samples occupy columns 1 to 4, so UBound(Muster, 2) is 4.
        Dim Muster(,) As String = {{"", "", "", "", ""},
            {"", "BeispielMitgliederAktuell", "BeispielMitgliederEhemalig", "BeispielGruppen", "BeispielKassenbuchEinnahmen"},
            {"", "SELECT * FROM Mitglieder WHERE " & DBRefDate(1) & Sortierung,
                 "SELECT * FROM Mitglieder WHERE " & DBRefDate(2) & Sortierung,
                 "SELECT * FROM Gruppen ORDER BY [Gruppe]",
                 "SELECT * FROM Kassenbuch WHERE [Betrag] > 0 ORDER BY [Abschnitt], [Folge]"}}
        Dim ZZ As Short

        If GloServerSelected Then
            For ZZ = 1 To UBound(Muster, 2)
                Muster(2, ZZ) = QueryConvert(Muster(2, ZZ), True)
            Next
        End If
        Return Muster
    End Function

    '### CreateMySQLView ####################################################
    Friend Sub MySQLViewCreate(ByVal ViewName As String, ByVal ViewQuery As String, Optional ByVal RaiseErr As Boolean = False)
        Try
            ' The view name is quoted with backticks; the query text is used as given.
            DBExecuteCommand("CREATE VIEW `" & ViewName & "` AS " & ViewQuery, True, False)
        Catch ex As Exception
            If RaiseErr Then
                ' Re-raising hands the failure to the caller, as MySQLViewsCreateSample and
                ' QuerySave expect.
                Err.Raise(Err.Number)
            Else
                ' Without RaiseErr the failure is only shown to the user, and the caller carries
                ' on as if it had succeeded.
                MessageBox.Show(ViewQuery, "Fehlerhafte Abfrage """ & ViewName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Try
    End Sub

    'FUNCTIONS ####################################################
    '### SaveQuery ####################################################
    Friend Sub QuerySave(ByVal QName As String, ByVal QText As String)

        ' Line breaks become spaces, so the stored query is a single line.
        QText = QText.Replace(vbCrLf, " ")
        If GloServerSelected = True Then
            Try
                ' RaiseErr True so that an existing view lands in the Catch below.
                MySQLViewCreate(QName, QText, True)
            Catch ex As Exception
                ' The server's error arrives without its own number, so a name among the stored
                ' views stands for the "query exists" error of the file branch.
                Dim StoredViews(,) As String = ViewsAndQueries()
                Dim ExHR As Integer = ex.HResult
                For ZZ As Short = 0 To UBound(StoredViews, 2)
                    If StoredViews(0, ZZ) = QName Then ExHR = -2147217816
                Next
                ' The retry runs without RaiseErr, so a second failure is shown to the user rather
                ' than thrown.
                If QuerySaveSecond(QName, ExHR, ex.ToString) Then MySQLViewCreate(QName, QText)
            End Try

        Else
            Dim MyCommand As New Command
            MyCommand.CommandText = QText
            Dim MyCatalog As New ADOX.Catalog
            MyCatalog.ActiveConnection = GloADOConn

            Try
                MyCatalog.Views.Append(QName, MyCommand)
            Catch ex As Exception
                ' Repeats the Append only after QuerySaveSecond has deleted the old query.
                If QuerySaveSecond(QName, ex.HResult, ex.ToString) Then MyCatalog.Views.Append(QName, MyCommand)
            End Try

            MyCatalog = Nothing
        End If
    End Sub

    '### SaveQuery ####################################################
    Private Function QuerySaveSecond(ByVal QName As String, ByVal ExHR As Integer, ByVal ExString As String) As Boolean
        QuerySaveSecond = False
        ' Returns True only for this code and only when the user agrees; in that case the old
        ' query has already been deleted, so the caller can save again.
        If ExHR = -2147217816 Then 'Query existiert schon.
            If MessageBox.Show("Soll die Abfrage " & QName & " überschrieben werden?", "Abfrage vorhanden", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                QueryDelete(QName) : QuerySaveSecond = True
            End If
        Else
            ' Any other error is reported under the QuerySave name and returns False, so nothing
            ' is retried.
            Call ErrorHandler(NameOf(QuerySave), ExString)
        End If
    End Function

    '### QueryDelete ####################################################
    Friend Sub QueryDelete(ByVal QName As String)
        If GloServerSelected Then
            ' Only views are dropped on the server.
            DBExecuteCommand("DROP VIEW `" & QName & "`;", False, False)

        Else
            ' A query exists in only one of the two collections, so the Delete on the other one
            ' fails; Resume Next skips that error, and also a name that is missing in both.
            On Error Resume Next
            Dim MyCatalog As New ADOX.Catalog
            MyCatalog.ActiveConnection = GloADOConn
            MyCatalog.Views.Delete(QName)
            MyCatalog.Procedures.Delete(QName)
            MyCatalog = Nothing
        End If
    End Sub

    '### MySQLQueryShow ############################################################
    Friend Function MySQLQueryShow(ByVal ViewName As String) As String
        ' Uses GloMySQLConn as it is, so the caller must have opened it, as ViewsAndQueries does.
        Dim MySQLCommand As New MySqlCommand, ReadData As MySqlDataReader, TXString As String
        MySQLQueryShow = ""

        Try
            MySQLCommand.Connection = GloMySQLConn
            MySQLCommand.CommandText = "SHOW CREATE VIEW `" & GloMySQLConn.Database & "`.`" & ViewName & "`;"
            ReadData = MySQLCommand.ExecuteReader
            ReadData.Read()
            ' Column 1 of SHOW CREATE VIEW holds the full CREATE statement.
            TXString = ReadData.Item(1).ToString()
            ' Keeps what follows the first "AS" and its space, which is the SELECT text.
            MySQLQueryShow = Mid(TXString, InStr(TXString, "AS") + 3)
            ReadData.Close()
        Catch ex As Exception
            ' After an error the result stays "", and ViewsAndQueries still lists the view, with
            ' empty SQL.
            Call ErrorHandler(NameOf(MySQLQueryShow), ex.Message)
        End Try
    End Function

    '### MySQLCreateFunct ####################################################
    Friend Sub MySQLCreateFunct(Optional ByVal RaiseErr As Boolean = False)

        Dim MySQLCommand As New MySqlCommand
        DBOpenMySQLConn(GloMySQLConn, GloDBLocalOrServer, False, False)
        MySQLCommand.Connection = GloMySQLConn

        ' Dropping first lets the function be recreated; this step is outside the Try, so its
        ' errors always reach the caller.
        MySQLCommand.CommandText = "DROP FUNCTION IF EXISTS `refdate`"
        MySQLCommand.ExecuteNonQuery()

        ' The date is fixed into the function text when it is created, so this Sub must run again
        ' whenever GloRefDateMySql changes.
        MySQLCommand.CommandText = "CREATE FUNCTION `refdate`() RETURNS date NO SQL RETURN '" & GloRefDateMySql & "'"
        Try
            MySQLCommand.ExecuteNonQuery()
        Catch ex As Exception
            If RaiseErr Then Err.Raise(Err.Number)
        End Try

    End Sub

    '### DBViewsAddSample ####################################################
    Friend Sub DBViewsAddSample(ByRef Cat As ADOX.Catalog)
        Dim AbfrText(,) As String, TXString As String
        Dim ZZ As Short
        TXString = ""

        ' Same samples as MySQLViewsCreateSample, added to the Access catalog passed in by the
        ' caller.
        AbfrText = ViewsSampleText()

        For ZZ = 1 To UBound(AbfrText, 2)
            Dim MyCommand As New Command
            MyCommand.ActiveConnection = GloADOConn
            MyCommand.CommandType = CommandTypeEnum.adCmdText
            MyCommand.CommandText = AbfrText(2, ZZ)
            TXString = TXString & vbCrLf & AbfrText(1, ZZ)
            Try
                ' A failed sample is noted and the loop goes on with the next one.
                Cat.Views.Append(AbfrText(1, ZZ), MyCommand)
                TXString = TXString & " >> eingetragen"
            Catch ex As Exception
                'Wenn's doch mal schief geht
                TXString = TXString & " >> fehlgeschlagen"
            End Try
            MyCommand = Nothing
        Next

        MessageBox.Show(TXString, "Beispiele eintragen", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    '### Kontoformatierung ####################################################
    Friend Function KontoFormat(ByVal KNummer As String, ByVal IsBLZ As Boolean, ByVal LCode As String) As String
        Dim StLange As Short, MaxLange As Short, En_KNummer As String

        En_KNummer = KNummer
        ' An empty country code falls back to the "Landescode" option.
        If LCode = "" Then LCode = OptionGet("Landescode")
        MaxLange = 0

        ' Bank codes and account numbers have their own length per country.
        If IsBLZ Then
            If LCode = "DE" Then MaxLange = 8
            If LCode = "CH" Then MaxLange = 5
            If LCode = "AT" Then MaxLange = 5
        Else
            If LCode = "DE" Then MaxLange = 10
            If LCode = "CH" Then MaxLange = 12
            If LCode = "AT" Then MaxLange = 11
        End If

        If MaxLange > 0 Then
            ' Longer input keeps only its last MaxLange characters, and shorter input is padded
            ' with leading zeros; for example, DE account "12345" becomes "0000012345".
            En_KNummer = Right(Trim(KNummer), MaxLange)
            StLange = En_KNummer.Length
            En_KNummer = StrDup(MaxLange - StLange, "0") & En_KNummer
        End If

        ' For a country other than DE, CH or AT, the number comes back unchanged and untrimmed.
        KontoFormat = En_KNummer
    End Function

    '------------------------------------------------------------------- IBANformat -
    Friend Function IBANformat(ByVal IBAN As String) As String
        'Sonderzeichen entfernen, Kleinbuchstaben wandeln

        IBANformat = Trim(UCase(StripCrLf(StripBlank(IBAN))))
    End Function

    '-------------------------------------------------------- IBIC-DatenTabelleÖffnen -
    Private Sub OpenBPLZConn(ByRef ADOConnBPLZ As Connection)
        ' Each caller opens its own connection here and closes it when done.
        ADOConnBPLZ.ConnectionString = DBGetConnectionString(GloKENNZFile)
        ADOConnBPLZ.Open()
    End Sub

    '### BerechnePostBank ####################################################
    Friend Function BerechnePostBank(ByVal PostBank As String, ByVal LZahl As String, ByVal Zielwert As String, Optional ByVal LCode As String = "") As String
        Dim TabTab, TabFld, SuchTab, Auswahl, AusWert As String, ZZ3Fund As Boolean, MyConn As Connection, MyRS As Recordset, LZSplit() As String

        ' The table name is PostBank plus the country code, for example "Bank" and "DE" give
        ' "BankDE".
        TabTab = PostBank : AusWert = ""

        'Splitup Fall
        If LZahl = "SPLIT" Then
            ' In the SPLIT case LCode carries "number,country"; text longer than 19 characters is
            ' taken as a whole IBAN instead.
            LZSplit = Split(LCode, ",")
            LZahl = LZSplit(0)
            If Len(LCode) > 19 Then
                LZahl = LCode
                LCode = "IBAN"
            Else
                If UBound(LZSplit) = 1 Then
                    LCode = LZSplit(1)
                Else
                    LCode = ""
                End If
            End If
        End If


        LZahl = Trim(LZahl)
        Zielwert = Trim(Zielwert)
        LCode = Trim(LCode)

        'IBAN macht die LZahl aus
        If LCode = "" Then LCode = OptionGet("Landescode")
        If LCode = "IBAN" Then
            ' The country comes from the first two characters, taken before IBANformat upper-cases
            ' them.
            LCode = Left(LZahl, 2)
            LZahl = IBANformat(LZahl)
            Select Case LCode
                ' Skips the country and check digits; for "DE0012345678…", Mid(…, 5, 8) gives
                ' "12345678".
                Case "DE" : LZahl = Mid(LZahl, 5, 8)
                Case "CH" : LZahl = Mid(LZahl, 5, 5)
                Case "AT" : LZahl = Mid(LZahl, 5, 5)
            End Select
        End If

        'LZA
        Select Case LCode
            Case "DE" : TabTab &= "DE"
            Case "CH" : TabTab &= "CH"
            Case "AT" : TabTab &= "AT"
            ' An unsupported country returns the marker "*LCode*" before any connection is opened.
            Case Else : Return "*LCode*"
        End Select

        MyConn = New ADODB.Connection
        MyRS = New ADODB.Recordset
        OpenBPLZConn(MyConn)

        ' "Post" looks up a place by postcode, and any other value looks up a bank name by bank
        ' code.
        If PostBank = "Post" Then
            SuchTab = "Ort" : TabFld = "PLZ"
        Else
            SuchTab = "Bank" : TabFld = "BLZ"
        End If
        ' Doubling the quotes keeps a quote inside LZahl from ending the literal.
        Auswahl = "Select " & SuchTab & " FROM " & TabTab & " WHERE " & TabFld & "=" & "'" & Replace(LZahl, "'", "''") & "';"
        DBOpenADODBRecordSet(True, MyConn, MyRS, Auswahl, False)

        ' A single hit is taken directly.
        If MyRS.RecordCount = 1 Then
            AusWert = MyRS.Fields(0).Value
        End If

        ' With several hits, a row equal to Zielwert decides; if none matches, the user is asked.
        ZZ3Fund = MyRS.RecordCount = 1
        If MyRS.RecordCount > 0 Then
            Do While Not MyRS.EOF
                If MyRS.Fields(0).Value = Zielwert Then
                    AusWert = Zielwert
                    ZZ3Fund = True
                End If
                MyRS.MoveNext()
            Loop
            MyRS.Close()
            ' No hits at all skip this step, so the result stays "" and no dialog appears.
            If Not ZZ3Fund Then
                'Wenn's doch mal schief geht
                Dim MyLeitzahl As New frmAllg_Leitzahl
                MyLeitzahl.MySearchForPLZ(LCode, LZahl)
                MyLeitzahl.ShowDialog()
                If MyLeitzahl.DialogResult = DialogResult.OK Then
                    ' The dialog passes its choice back through the clipboard.
                    AusWert = My.Computer.Clipboard.GetText
                End If
            End If
        End If

        MyConn.Close()
        ' Returns "" when nothing is found and the user cancels.
        BerechnePostBank = Trim(AusWert)
    End Function


    '### BerechneBIC ########################################################################
    Friend Function BerechneBIC(ByVal BLZ As String, ByVal ErrMsg As Boolean, Optional ByVal LCode As String = "") As String
        Dim TabTab, TabFld, SuchTab, Auswahl, AusWert As String, MyConn As Connection, MyRS As Recordset, LZSplit() As String

        TabTab = "Bank" : AusWert = ""

        'Splitup Fall
        If LCode = "SPLIT" Then
            ' In the SPLIT case BLZ carries "bankcode,country".
            LZSplit = Split(BLZ, ",")
            BLZ = LZSplit(0)
            If UBound(LZSplit) = 1 Then
                LCode = LZSplit(1)
            Else
                LCode = ""
            End If
        End If

        BLZ = Trim(BLZ)

        'IBAN macht die LZahl aus
        If Len(BLZ) > 19 Then
            ' Any BLZ longer than 19 characters is read as an IBAN: the country comes from its
            ' first two characters and the bank code from position 5, as in BerechnePostBank.
            LCode = Left(BLZ, 2)
            BLZ = IBANformat(BLZ)
            Select Case LCode
                Case "DE" : BLZ = Mid(BLZ, 5, 8)
                Case "CH" : BLZ = Mid(BLZ, 5, 5)
                Case "AT" : BLZ = Mid(BLZ, 5, 5)
            End Select
        End If

        'LZA
        LCode = Trim(LCode)
        If LCode = "" Then LCode = OptionGet("Landescode")
        Select Case LCode
            Case "DE" : TabTab &= "DE"
            Case "CH" : TabTab &= "CH"
            Case "AT" : TabTab &= "AT"
            ' "*LCode*" marks an unsupported country, before the lookup file is touched.
            Case Else : Return "*LCode*"
        End Select

        MyConn = New ADODB.Connection
        MyRS = New ADODB.Recordset
        OpenBPLZConn(MyConn)

        SuchTab = "BIC" : TabFld = "BLZ"
        ' Looks up the BIC column of the country's bank table.
        Auswahl = "SELECT " & SuchTab & " FROM " & TabTab & " WHERE " & TabFld & "=" & "'" & Replace(BLZ, "'", "''") & "';"
        DBOpenADODBRecordSet(True, MyConn, MyRS, Auswahl, False)

        ' A BIC is taken only when the bank code matches exactly one row; no hit or several hits
        ' leave it empty.
        If MyRS.RecordCount = 1 Then AusWert = MyRS.Fields(0).Value

        ' An empty result gets a message only when ErrMsg is set; otherwise the caller just
        ' receives "".
        If AusWert = "" Then
            'Wenn's doch mal schief geht
            If ErrMsg Then MessageBox.Show("Zu LCode=" & LCode & " ist die BLZ " & BLZ & " unbekannt." & vbCrLf & vbCrLf &
                               "Sie können die BIC selbst eintragen" & vbCrLf &
                               "unter 'Allgemein' >> 'Bankleitzahlen'", "BIC ermitteln", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            AusWert = MyRS.Fields(0).Value
        End If

        MyConn.Close()
        BerechneBIC = Trim(AusWert)

    End Function

    '### BerechneLand ########################################################################
    Friend Function BerechneLand(Optional ByVal LCode As String = "") As String
        Dim Auswahl, AusWert As String, MyConn As Connection, MyRS As Recordset

        AusWert = ""
        LCode = Trim(LCode)
        MyConn = New ADODB.Connection
        MyRS = New ADODB.Recordset
        OpenBPLZConn(MyConn)

        ' Returns the country name for the code, or "" unless exactly one row matches.
        Auswahl = "SELECT Land FROM ISO3166 WHERE LCode='" & Replace(LCode, "'", "''") & "';"
        DBOpenADODBRecordSet(True, MyConn, MyRS, Auswahl, False)
        If MyRS.RecordCount = 1 Then AusWert = MyRS.Fields(0).Value
        MyConn.Close()

        BerechneLand = Trim(AusWert)
    End Function

    '### IBAN ########################################################################
    Friend Function IBAN(ByVal BLZ As String, ByVal Kto As String, Optional ByVal LCode As String = "") As String
        Dim TmpStr, LZSplit(), IBStr As String, IBNum, IBReks As Decimal

        TmpStr = "" : IBStr = ""

        'Splitup Fall
        If BLZ = "SPLIT" Then
            ' In the SPLIT case Kto carries "bankcode,account" plus an optional third part for the
            ' country.
            LZSplit = Split(Kto, ",")
            BLZ = LZSplit(0) : Kto = LZSplit(1)
            If UBound(LZSplit) = 2 Then LCode = LZSplit(2)
        End If

        'Ländercode
        TmpStr = BerechnePostBank("Bank", BLZ, TmpStr, LCode)
        ' The bank code must exist in the lookup file. TmpStr, passed in as "", is the target
        ' value, so with several hits the selection dialog can appear.
        If TmpStr = "" Then
            'Wenn's doch mal schief geht
            Return ""
        End If

        'Nummerierung
        LCode = Trim(LCode)
        If LCode = "" Then LCode = OptionGet("Landescode")
        ' Check digits are computed only for DE, CH and AT; any other country returns "".
        If LCode <> "DE" And LCode <> "CH" And LCode <> "AT" Then
            Return ""
        End If
        ' Both parts are padded to their fixed lengths first, because the IBAN is built from these
        ' padded forms.
        BLZ = KontoFormat(BLZ, True, LCode)
        Kto = KontoFormat(Kto, False, LCode)

        TmpStr = BLZ
        ' For CH the account number passes through IBANAlphaToNum before the country suffix is
        ' appended.
        If LCode = "CH" Then
            TmpStr &= IBANAlphaToNum(Kto)
        Else
            TmpStr &= Kto
        End If
        ' The country suffix goes after bank code and account, so the remainder below is taken
        ' over the whole number in that order.
        If LCode = "DE" Then TmpStr &= "131400" 'Wert aus der alphanumerischen Ersetzungstabelle
        If LCode = "CH" Then TmpStr &= "121700" 'Wert aus der alphanumerischen Ersetzungstabelle
        If LCode = "AT" Then TmpStr &= "102900" 'Wert aus der alphanumerischen Ersetzungstabelle

        ' The digit string becomes a Decimal so that the remainder can be taken in one step.
        IBNum = CDec(TmpStr)
        ' The remainder lies between 0 and 96, so the check digits range from 2 to 98; for
        ' example, a remainder of 10 gives 88.
        IBReks = 98 - (IBNum Mod 97) 'muß formelmäßig so sein, um die negative Zahl abzubilden

        ' The IBAN is assembled as country, check digits, bank code and account, and
        ' IBAN_TextFormat then lays it out for display.
        IBStr = IBAN_TextFormat(LCode & Dec_Right(IBReks, "0#") & BLZ & Kto)
        Return IBStr
    End Function

End Module
