' Holds ADO recordset and ADOX catalog helpers for the member database, which is either an Access
' file or, when GloServerSelected is set, a MySQL server. Every recordset opened here goes through
' DBOpenADODBRecordSet, so each query is rewritten there (line breaks stripped, server dialect
' conversion, reference date) before it reaches the connection. DBSetFieldValue_TypeChecked
' converts a text value to its column's ADO type. For the key fields mapped in GloKeyF or
' GloKeyFBz it also derives the bank, IBAN, BIC and town fields, and it asks through
' DBSetFieldValue_Overwrite before replacing any that already hold a value. Schema helpers add
' columns and foreign keys. The DBRelationDelete routines clear references to a member or group
' and report through the shared counter az, which DBRelationDeleteMitgliedShowMessage resets.
Imports ADODB
Imports ADOX

Partial Module Module1

    ''' <summary>
    ''' Opens the caller's closed RSet on Conn, read-only or with optimistic locking; the caller
    ''' owns RSet and must close it. If Open fails, RSet stays unopened and the error is either
    ''' raised again (NoMessage) or shown through ErrorHandler together with the rewritten SQL.
    ''' </summary>
    Friend Sub DBOpenADODBRecordSet(ByVal RO As Boolean, ByVal Conn As ADODB.Connection, ByRef RSet As ADODB.Recordset, _
                    ByVal SQL As String, Optional NoMessage As Boolean = False)
        ' The cursor location has to be set before Open. With a client cursor RecordCount holds
        ' the real row count, and the callers here use it to size arrays and to decide whether to
        ' loop.
        RSet.CursorLocation = CursorLocationEnum.adUseClient 'Client allows RecordCount after Update

        ' GloDBFileRO overrides the RO argument, so a caller asking for an updatable set still
        ' gets a read-only one.
        If GloDBFileRO Then RO = True 'Bei Netzzugriff MS Access immer Read Only öffnen

        ' The order is fixed: line breaks are stripped first, the dialect conversion runs only for
        ' a server, and the reference date is replaced in both cases.
        SQL = StripCrLf(SQL)
        If GloServerSelected Then
            SQL = QueryConvert(SQL, True)
        End If
        SQL = QueryReplaceRefdate(SQL)

        Try
            If RO Then
                RSet.Open(SQL, Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            Else
                RSet.Open(SQL, Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                ' BOF right after opening means the result is empty; otherwise the cursor is
                ' placed on the first row for the caller.
                If Not RSet.BOF Then RSet.MoveFirst()
            End If

        Catch e As Exception

            If NoMessage Then
                Err.Raise(Err.Number)
            Else
                If Not NoMessage Then ErrorHandler("DBOpenADODBRecordSet", SQL & vbCrLf & vbCrLf & e.Message & vbCrLf & vbCrLf & "Source: " & e.Source)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies a whole table into a string matrix indexed (row, column), with DBNull read as "". For
    ''' example, 3 rows and 4 columns give DBT(2,3). It returns Nothing for an empty table. If the
    ''' catalog entry's Type is not "TABLE", it returns the initial two-element array unchanged.
    ''' </summary>
    Friend Function DBGetFieldValsFromTable(adoxCat As ADOX.Catalog, TabName As String, MySQLTable As Boolean) As String(,)
        Dim rsAT As New ADODB.Recordset
        Dim DBT(,) As String = {{""}, {""}}
        Dim AkteOffset As Short = 0

        ' RecordCount below depends on the client cursor set in DBOpenADODBRecordSet.
        If adoxCat.Tables(TabName).Type = "TABLE" Then
            DBOpenADODBRecordSet(True, adoxCat.ActiveConnection, rsAT, _
                    "SELECT * FROM [" & TabName & "]")
            Dim TC As Integer = rsAT.RecordCount
            If TC = 0 Then
                DBT = Nothing
            Else
                Dim FC As Short = rsAT.Fields.Count
                ' ReDim replaces the initial array; upper bounds are counts minus one.
                ReDim DBT(TC - 1, FC - 1)
                For r As Integer = 0 To TC - 1
                    AkteOffset = 0
                    For c As Integer = 0 To FC - 1
                        DBT(r, c) = ""
                        If rsAT(c + AkteOffset).Value IsNot System.DBNull.Value Then
                            DBT(r, c) = rsAT(c + AkteOffset).Value

                            ' For a MySQL target a boolean read as the text "True" becomes 1 and
                            ' any other boolean becomes 0. A currency text has its decimal comma
                            ' turned into a point, so "12,50" becomes "12.50".
                            If MySQLTable Then
                                If rsAT(c + AkteOffset).Type = ADODB.DataTypeEnum.adBoolean Then
                                    DBT(r, c + AkteOffset) = IIf(DBT(r, c + AkteOffset) = "True", 1, 0)
                                End If
                                If rsAT(c + AkteOffset).Type = ADODB.DataTypeEnum.adCurrency Then
                                    DBT(r, c + AkteOffset) = Replace(DBT(r, c + AkteOffset), ",", ".")
                                End If
                            End If
                        End If
                    Next
                    ' The outer loop advances one record per row; the inner loop reads the columns
                    ' of the current record.
                    rsAT.MoveNext()
                Next
            End If
            rsAT.Close()
        End If
        Return DBT
    End Function

    ''' <summary>
    ''' Writes text FValue into field FNum of RSet's current record, converted to the column's type;
    ''' a blank or whitespace-only value stores DBNull. Key field ordinals come from GloKeyF, or
    ''' from GloKeyFBz for table "Gruppen". The checks testing &gt; 0 treat a smaller index as a
    ''' field that is not there. Errors raised after the On Error line go to L1.
    ''' </summary>
    Friend Sub DBSetFieldValue_TypeChecked(ByVal TableName As String, ByVal RSet As ADODB.Recordset, ByVal FNum As Short, ByVal FValue As String)
        Dim PostLeitzahl As String = ""
        Dim BankLeitzahl As String = ""
        Dim KeyFuse() As Short = GloKeyF
        Dim LNr As String = ""

        If TableName = "Gruppen" Then KeyFuse = GloKeyFBz

        ' LNr is the record's country code as it was before this write. It is passed to
        ' KontoFormat, BerechnePostBank, BerechneBIC and IBAN.
        If KeyFuse(KF_LCD) > 0 Then LNr = LNr & RSet.Fields(KeyFuse(KF_LCD)).Value

        On Error GoTo L1
        If Trim(FValue) = "" Then
            RSet.Fields(FNum).Value = DBNull.Value
            Exit Sub
        End If

        ' CSng, CInt, CDec and CDate parse with the current regional settings. adBoolean is True
        ' only for the exact text "True". adSmallInt stores -1 for "True" and 0 for anything else.
        Select Case RSet.Fields(FNum).Type
            Case ADODB.DataTypeEnum.adDouble
                RSet.Fields(FNum).Value = FValue
            Case ADODB.DataTypeEnum.adBoolean
                RSet.Fields(FNum).Value = IIf(FValue = "True", True, False)
            Case ADODB.DataTypeEnum.adSmallInt
                RSet.Fields(FNum).Value = IIf(FValue = "True", -1, 0)
            Case ADODB.DataTypeEnum.adSingle
                RSet.Fields(FNum).Value = CSng(FValue)
            Case ADODB.DataTypeEnum.adInteger
                RSet.Fields(FNum).Value = CInt(FValue)
            Case ADODB.DataTypeEnum.adCurrency, ADODB.DataTypeEnum.adNumeric
                RSet.Fields(FNum).Value = CDec(FValue)
            Case ADODB.DataTypeEnum.adDate, ADODB.DataTypeEnum.adDBTimeStamp
                RSet.Fields(FNum).Value = CDate(FValue)
            Case Else
                ' Text and all other types fall here. The steps run in order: the country code is
                ' uppercased and the account and bank code are formatted before the IBAN is built
                ' from them.
                If FNum = KeyFuse(KF_LCD) Then FValue = UCase(FValue) 'Landeskürzel in Großbuchstaben gewandelt
                If FNum = KeyFuse(KF_KON) Then FValue = KontoFormat(FValue, False, LNr)
                ' A changed bank code looks up the bank name, using the current bank field as
                ' input. A "*LCode*" result skips all updates and "" only warns. Any other result
                ' is stored cut to the bank field's size, and the BIC is then derived again.
                If FNum = KeyFuse(KF_BLZ) Then
                    FValue = KontoFormat(FValue, True, LNr)
                    If KeyFuse(KF_BAN) > 0 Then BankLeitzahl = BankLeitzahl & RSet.Fields(KeyFuse(KF_BAN)).Value
                    BankLeitzahl = BerechnePostBank("Bank", FValue, BankLeitzahl, LNr)
                    If BankLeitzahl <> "*LCode*" Then
                        If BankLeitzahl = "" Then MessageBox.Show("Nicht gefunden!", "Bankleitzahl", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        If Not BankLeitzahl = "" Then
                            If KeyFuse(KF_BAN) > 0 Then RSet.Fields(KeyFuse(KF_BAN)).Value = Left(BankLeitzahl, RSet.Fields(KeyFuse(KF_BAN)).DefinedSize)
                            If KeyFuse(KF_BIC) > 0 Then
                                BankLeitzahl = BerechneBIC(FValue, True, LNr)
                                DBSetFieldValue_Overwrite(RSet, KeyFuse(KF_BIC), BankLeitzahl)
                            End If
                        End If
                    End If
                End If
                ' Rebuilds the IBAN from the new value and the other stored field, but only when
                ' the bank code, account and IBAN fields are all mapped. If the other field is
                ' DBNull, BankLeitzahl stays "" and DBSetFieldValue_Overwrite leaves the IBAN
                ' unchanged.
                If (FNum = KeyFuse(KF_BLZ) Or FNum = KeyFuse(KF_KON)) And KeyFuse(KF_BLZ) > 0 And KeyFuse(KF_KON) > 0 And KeyFuse(KF_IBA) > 0 Then
                    BankLeitzahl = ""
                    If FNum = KeyFuse(KF_BLZ) Then
                        If Not IsDBNull(RSet.Fields(KeyFuse(KF_KON)).Value) Then BankLeitzahl = IBAN(FValue, RSet.Fields(KeyFuse(KF_KON)).Value, LNr)
                    Else
                        If Not IsDBNull(RSet.Fields(KeyFuse(KF_BLZ)).Value) Then BankLeitzahl = IBAN(RSet.Fields(KeyFuse(KF_BLZ)).Value, FValue, LNr)
                    End If
                    DBSetFieldValue_Overwrite(RSet, KeyFuse(KF_IBA), BankLeitzahl)
                End If
                ' A typed IBAN that fails IBAN_Check is only warned about and is still stored,
                ' formatted. A valid one refreshes the bank name (passing "IBAN" instead of LNr)
                ' and the BIC.
                If FNum = KeyFuse(KF_IBA) Then 'IBAN-Feld
                    If Not IBAN_Check(FValue) Then
                        MessageBox.Show("IBAN: " & FValue, "IBAN ist fehlerhaft", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        If KeyFuse(KF_BAN) > 0 Then
                            BankLeitzahl = BankLeitzahl & RSet.Fields(KeyFuse(KF_BAN)).Value
                            BankLeitzahl = BerechnePostBank("Bank", FValue, BankLeitzahl, "IBAN")
                            If BankLeitzahl <> "*LCode*" Then DBSetFieldValue_Overwrite(RSet, KeyFuse(KF_BAN), BankLeitzahl)
                        End If
                        If KeyFuse(KF_BIC) > 0 Then
                            BankLeitzahl = BerechneBIC(FValue, True, LNr)
                            DBSetFieldValue_Overwrite(RSet, KeyFuse(KF_BIC), BankLeitzahl)
                        End If
                    End If
                    FValue = IBAN_TextFormat(FValue)
                End If
                ' A postal code change looks up the town, using the current town value as input.
                ' The result is written, cut to size, only when it was found and a town field
                ' exists.
                If FNum = KeyFuse(KF_PLZ) Then 'Postleitzahl geändert
                    If KeyFuse(KF_ORT) > 0 Then PostLeitzahl = PostLeitzahl & RSet.Fields(KeyFuse(KF_ORT)).Value
                    PostLeitzahl = BerechnePostBank("Post", FValue, PostLeitzahl, LNr)
                    If PostLeitzahl <> "*LCode*" Then
                        If PostLeitzahl = "" Then
                            MessageBox.Show("Nicht gefunden!", "Postleitzahl", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ElseIf KeyFuse(KF_ORT) > 0 Then
                            RSet.Fields(KeyFuse(KF_ORT)).Value = Left(PostLeitzahl, RSet.Fields(KeyFuse(KF_ORT)).DefinedSize)
                        End If
                    End If
                End If
                If FNum = KeyFuse(KF_LCD) Then 'Landeskürzel
                    If BerechneLand(FValue) = "" Then MessageBox.Show("Nicht gefunden!", "Landeskürzel", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                ' DateValue reparses the text, so only the date part is kept in the stored text.
                If FNum = KeyFuse(KF_DOS) Then
                    FValue = DateValue(FValue)
                End If
                RSet.Fields(FNum).Value = Trim(FValue)
        End Select
        Exit Sub

' Reached by any error after On Error. Text longer than the column is taken as the cause and is
' shortened. Any other error is reported with the field name, and the field is set to DBNull so no
' partly converted value remains.
L1:
        If FValue.Length > RSet.Fields(FNum).DefinedSize Then
            Dim Msg As String = "Länge des Datenfeldes "
            Msg = Msg & RSet.Fields(FNum).Name & " = " & RSet.Fields(FNum).DefinedSize & vbCrLf
            Msg = Msg & "Länge des Textes " & FValue & " = " & FValue.Length
            Msg = Msg & vbCrLf & vbCrLf & "Der Text wird gekürzt."
            MessageBox.Show(Msg, "Eingabefehler", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Left keeps the first DefinedSize characters, so the end of the text is lost. For a
            ' field of size 5, "ABCDEFG" is stored as "ABCDE".
            RSet.Fields(FNum).Value = Left(FValue, RSet.Fields(FNum).DefinedSize)

        Else
            ErrorHandler("Module -> DBSetFieldValue_TypeChecked", "Name des Datenfeldes: " & RSet.Fields(FNum).Name & vbCrLf & Err.Description)
            RSet.Fields(FNum).Value = DBNull.Value
        End If

    End Sub

    ''' <summary>
    ''' Writes a derived value into field FNum; an empty FValue writes nothing. The value is cut to
    ''' DefinedSize before the comparison, so a stored value equal to the cut text causes no prompt.
    ''' A DBNull field is filled without asking. A different existing value is replaced only if the
    ''' user answers Yes.
    ''' </summary>
    Private Sub DBSetFieldValue_Overwrite(ByVal RSet As ADODB.Recordset, ByVal FNum As Short, ByVal FValue As String)
        If FValue = "" Then Exit Sub
        FValue = Left(FValue, RSet.Fields(FNum).DefinedSize)
        If Not IsDBNull(RSet.Fields(FNum).Value) Then
            If RSet.Fields(FNum).Value <> FValue Then
                If MessageBox.Show(FValue & vbCrLf & vbCrLf & "Neuen Wert eintragen?", "Datenfeld: " & RSet.Fields(FNum).Name, _
                                  MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then FValue = ""
            End If
        End If
        If Not FValue = "" Then RSet.Fields(FNum).Value = FValue
    End Sub

    ''' <summary>
    ''' Builds an ADOX column and appends it to Tabelle. Size becomes DefinedSize only for
    ''' adVarWChar. On Access it is also the Precision of adNumeric with scale 2, so Size 10 allows
    ''' 10 digits, 2 of them decimals. On a server only name, type and size are set.
    ''' </summary>
    Friend Sub DBAddFieldToTable(ByRef Cat As ADOX.Catalog, ByRef Tabelle As ADOX.Table, _
            ByVal Name As String, ByVal Typ As Integer, ByVal Size As Long, ByVal Nullable As Boolean, ByVal AutoInc As Boolean)
        Dim ADOXCol As ADOX.Column

        ADOXCol = New ADOX.Column
        ADOXCol.Name = Name
        ' ParentCatalog has to be set before the provider Properties below can be read or written.
        ADOXCol.ParentCatalog = Cat
        ADOXCol.Type = Typ
        If ADOXCol.Type = ADOX.DataTypeEnum.adVarWChar Then ADOXCol.DefinedSize = CInt(Size)

        If Not GloServerSelected Then
            'Access-EXEBuch-Datenbank
            If Nullable Then ADOXCol.Properties("Nullable").Value = True
            If AutoInc Then ADOXCol.Properties("AutoIncrement").Value = True
            ' This runs after the Nullable line, so a boolean column is never nullable, whatever
            ' was passed.
            If Typ = ADOX.DataTypeEnum.adBoolean Then ADOXCol.Properties("Nullable").Value = False
            If Typ = ADOX.DataTypeEnum.adNumeric Then
                ADOXCol.Precision = Size
                ADOXCol.NumericScale = 2
            End If
        End If

        ' A Column object is passed, so its own Type and DefinedSize apply, not the trailing
        ' arguments.
        Tabelle.Columns.Append(ADOXCol, ADOX.DataTypeEnum.adVarWChar, 0)
    End Sub

    ''' <summary>
    ''' Returns the zero-based position of the Mitglieder column named FName, or -1 if there is
    ''' none. The table is opened only to read its Fields collection.
    ''' </summary>
    Friend Function DBFieldNumFromName(FName As String) As Short
        Dim I As Short
        Dim FieldNum As Short = -1
        Dim rSE As New ADODB.Recordset
        Dim FC As Integer

        DBOpenADODBRecordSet(True, Module1.GloADOConn, rSE, "SELECT * FROM Mitglieder")
        FC = rSE.Fields.Count - 1
        For I = 0 To FC
            If rSE.Fields(I).Name = FName Then
                FieldNum = I
                Exit For
            End If
        Next
        rSE.Close()
        Return FieldNum
    End Function

    Friend Function GetFieldType(FName As String) As String
        Dim MglFields(,) As String = GetTableFields("Mitglieder")
        Dim I As Short

        ' The type letter of a member field, from its DBFTypeFormat text: "N" Ganzzahl or
        ' Dezimalzahl, "C" Währung, "D" Datum, "T" Text, "B" Bool; "" for a name that is no column.
        GetFieldType = ""
        ' Rows of GetTableFields hold the name in column 0 and the type text in column 1. The
        ' first matching row decides, and a type text not listed leaves "".
        For I = 0 To UBound(MglFields, 1)
            If MglFields(I, 0) = FName Then
                Select Case MglFields(I, 1)
                    Case "Ganzzahl", "Dezimalzahl" : GetFieldType = "N"
                    Case "Währung" : GetFieldType = "C"
                    Case "Datum" : GetFieldType = "D"
                    Case "Text" : GetFieldType = "T"
                    Case "Bool" : GetFieldType = "B"
                End Select
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns the second column (Type) of MySQL's SHOW COLUMNS row for the field, for example
    ''' varchar(50). FieldName is a LIKE pattern, so _ or % can match other columns, and only the
    ''' first row is read.
    ''' </summary>
    Friend Function DBGetMySQLColumnDefinition(TableName As String, FieldName As String) As String
        Dim rsTI As New ADODB.Recordset
        Dim ColDef As String

        DBOpenADODBRecordSet(True, Module1.GloADOConn, rsTI, "SHOW COLUMNS FROM " & TableName & " LIKE '" & FieldName & "'")
        ColDef = rsTI(1).Value
        rsTI.Close()

        Return ColDef
    End Function

    ''' <summary>
    ''' Parses S with the regional settings and writes it as MySQL "YYYY-MM-DD" or as an Access
    ''' literal "#MM/DD/YYYY#". Month 3 and day 5 give "03/05" in the Access form. Any time part is
    ''' appended as it appears in the date's default string form.
    ''' </summary>
    Friend Function DBDateToDBaseNorm(S As String, Optional ToMySQL As Boolean = False) As String
        On Error GoTo L0
        'DBase Datei Datum in deutsche Anzeige oder mm/dd/yyyy umsetzen
        Dim D As Date = S
        Dim spc As Short
        Dim timeAr As String = ""
        Dim Buffer As String = ""

        ' InStr turns D into its regional string. That string has a time part, with a leading
        ' space, only when the time is not midnight.
        spc = InStr(D, " ")
        If spc > 0 Then
            timeAr = Mid(D, spc)
        End If

        If ToMySQL Then 'MySQL DateTime: YYYY-MM-DD HH:MM:SS
            Buffer = D.Year & "-" & Format(D.Month, "0#") & "-" & Format(D.Day, "0#") & timeAr
        Else
            Buffer = "#" & Format(D.Month, "0#") & "/" & Format(D.Day, "0#") & "/" & D.Year & timeAr & "#"
        End If

        Return Buffer
' Return comes first, so this label is reached only through an error, usually when S is not a
' date.
L0:
        WrongDateMessage(S)
        Return ""
    End Function

    ''' <summary>
    ''' Reorders "mm/dd/yy[yy] [time]" text into German order by the slash positions, without
    ''' parsing. For example "#03/05/24 10:00#" becomes "05.03.24 10:00". Text with fewer than two
    ''' slashes makes Left or Mid get a negative length, which raises and leads to L0.
    ''' </summary>
    Friend Function DBAccessDateToDatum(S As String) As String
        On Error GoTo L0
        'DBase Datum in deutsches Datum for Excel umsetzen
        Dim Slash1 As Short
        Dim Slash2 As Short

        'mm/dd/yy hh:mm:ss kann von DateTimePickers als Text anderer Länge kommen
        S = S.Replace("#", "")
        Slash1 = InStr(S, "/")
        Slash2 = InStr(Slash1 + 1, S, "/")
        DBAccessDateToDatum = Mid(S, Slash1 + 1, Slash2 - Slash1 - 1) & "." & Left(S, Slash1 - 1) & "." & Mid(S, Slash2 + 1)

        Exit Function
L0:
        WrongDateMessage(S)
        Return ""
    End Function

    ''' <summary>
    ''' Shared by both date converters.
    ''' </summary>
    Private Sub WrongDateMessage(S As String)
        MessageBox.Show("Das Datum " & S & " ist unzulässig." & vbCrLf & vbCrLf & _
            "Bitte überprüfen Sie das eingestellte Datumformat" & vbCrLf & _
            "in der Windows Systemsteuerung.",
            "Datumangabe", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub


    ''' <summary>
    ''' Adds foreign key RelTable &amp; AppTable on AppTable.Col, referencing RelTable.RelCol.
    ''' Updates cascade; deletes cascade only when DeleteRule is set.
    ''' </summary>
    Friend Sub AddRelationToTable(ByRef Cat As ADOX.Catalog, ByVal RelTable As String, _
        ByVal AppTable As String, ByVal Col As String, ByVal RelCol As String, ByVal DeleteRule As Boolean)
        'Relation RelTable:RelCol (Mitlieder:GNr) sind die Private KEy 
        Dim Rel As ADOX.Key

        ' The relation on the KEYFIELDNAMES(KF_ZHL) column is skipped when that field is absent
        ' (GloKeyF(KF_ZHL) < 0).
        If KEYFIELDNAMES IsNot Nothing Then If Col = KEYFIELDNAMES(KF_ZHL) And GloKeyF(KF_ZHL) < 0 Then Exit Sub

        Rel = New ADOX.Key
        Rel.Name = RelTable & AppTable
        Rel.Type = ADOX.KeyTypeEnum.adKeyForeign
        Rel.RelatedTable = RelTable
        Rel.UpdateRule = ADOX.RuleEnum.adRICascade
        If DeleteRule Then
            Rel.DeleteRule = ADOX.RuleEnum.adRICascade
        Else
            Rel.DeleteRule = ADOX.RuleEnum.adRINone
        End If
        ' Col has to be appended before its RelatedColumn can be set through Columns(Col).
        Rel.Columns.Append(Col, ADOX.DataTypeEnum.adInteger, 0) 'Relation wird durch Private ID-Key in Bezugstabelle gebildet
        Rel.Columns(Col).RelatedColumn = RelCol 'RC-Schlüsselfeld im XTable
        Try
            Cat.Tables(AppTable).Keys.Append(Rel, ADOX.KeyTypeEnum.adKeyPrimary)
        Catch e As Exception
            ' Failures on the KEYFIELDNAMES(KF_ZHL) and GNr columns are never reported.
            If (KEYFIELDNAMES Is Nothing OrElse Col <> KEYFIELDNAMES(KF_ZHL)) And Col <> "GNr" Then
                Dim RelText As String = "Relation " & RelTable & ":" & RelCol & " <> " & AppTable & ":" & Col
                ' Appending a key that already exists raises this code, so a repeated call for the
                ' same relation shows nothing; -2147217903 gets a label and other codes are shown
                ' as they are.
                If e.HResult <> -2147467259 Then 'Dieser Schlüssel existiert bereits.
                    Dim ErrCode As String = ""
                    If e.HResult = -2147217903 Then ErrCode = "Integritätsverletzung"
                    MessageBox.Show(RelText & vbCrLf & vbCrLf & "Relation nicht möglich!" & vbCrLf & "Error-Code: " & e.HResult & "  " & ErrCode & vbCrLf & e.Message, _
                            "Relation anlegen", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            End If
        End Try
    End Sub


    ''' <summary>
    ''' Clears references to member ID. In Mitglieder the KF_ZHL column is set to null, if that
    ''' field is mapped. In Kassenbuch, field 5 gets the member label appended in brackets and field
    ''' 6 is set to null. In Einzugsdaten, field 2 is replaced by the label and field 1 is set to
    ''' null. These field positions are fixed, and each table is written with one UpdateBatch and
    ''' then reported.
    ''' </summary>
    Friend Sub DBRelationDeleteMitglied(ID As Integer)
        Dim rs As New ADODB.Recordset
        Dim KBNeedsRefresh As Boolean = False

        If GloKeyF(KF_ZHL) > 0 Then
            DBOpenADODBRecordSet(False, Module1.GloADOConn, rs, "SELECT * FROM Mitglieder WHERE " & KEYFIELDNAMES(KF_ZHL) & "=" & ID)
            If rs.RecordCount > 0 Then
                ' Loop Until tests after the body; RecordCount > 0 and the MoveFirst in
                ' DBOpenADODBRecordSet guarantee a current row on entry.
                Do
                    rs.Fields(GloKeyF(KF_ZHL)).Value = DBNull.Value
                    rs.MoveNext()
                Loop Until rs.EOF
                rs.UpdateBatch()
                DBRelationDeleteMitgliedMessage("Mitglieder", rs.RecordCount, ID)
            End If
            rs.Close()
        End If

        DBOpenADODBRecordSet(False, Module1.GloADOConn, rs, "SELECT * FROM Kassenbuch WHERE MNr=" & ID)
        If rs.RecordCount > 0 Then
            Do
                ' The label has to be built from field 6 before field 6 is set to null. Text
                ' "Beitrag" becomes "Beitrag [label]", cut to DefinedSize.
                rs.Fields(5).Value = Left(rs.Fields(5).Value & " [" & MitgliedPlusID(rs.Fields(6).Value, False) & "]", rs.Fields(5).DefinedSize)
                rs.Fields(6).Value = DBNull.Value
                rs.MoveNext()
            Loop Until rs.EOF
            rs.UpdateBatch()
            DBRelationDeleteMitgliedMessage("Kassenbuch", rs.RecordCount, ID)
            KBNeedsRefresh = True
        End If
        rs.Close()

        DBOpenADODBRecordSet(False, Module1.GloADOConn, rs, "SELECT * FROM Einzugsdaten WHERE MNr=" & ID)
        If rs.RecordCount > 0 Then
            Do
                rs.Fields(2).Value = Left("[" & MitgliedPlusID(rs.Fields(1).Value, False) & "]", rs.Fields(2).DefinedSize)
                rs.Fields(1).Value = DBNull.Value
                rs.MoveNext()
            Loop Until rs.EOF
            rs.UpdateBatch()
            DBRelationDeleteMitgliedMessage("Einzugsdaten", rs.RecordCount, ID)
        End If
        rs.Close()

        ' Only the cash book grid refresh runs with errors ignored.
        On Error Resume Next
        If KBNeedsRefresh Then myfrmKB_DataGrid.KBRequery()
    End Sub

    ''' <summary>
    ''' Does the same for a group: sets the KF_GNU column to null in every member of group ID, and
    ''' reports with the shared member message.
    ''' </summary>
    Friend Sub DBRelationDeleteGruppe(ID As Integer)
        Dim rs As New ADODB.Recordset

        DBOpenADODBRecordSet(False, Module1.GloADOConn, rs, "SELECT * FROM Mitglieder WHERE " & _
                KEYFIELDNAMES(KF_GNU) & "=" & ID)
        If rs.RecordCount > 0 Then
            Do
                rs.Fields(GloKeyF(KF_GNU)).Value = DBNull.Value
                rs.MoveNext()
            Loop Until rs.EOF
            rs.UpdateBatch()
            DBRelationDeleteMitgliedMessage("Mitglieder", rs.RecordCount, ID)
        End If
        rs.Close()

    End Sub

    ''' <summary>
    ''' Resets the counter, so the next report is again a plain notice.
    ''' </summary>
    Friend Sub DBRelationDeleteMitgliedShowMessage()
        DBRelationDeleteMitgliedMessage("Show", 0, 0)
    End Sub

    ''' <summary>
    ''' Counts messages shown since the last reset; -1 means the user declined and suppresses all
    ''' further messages.
    ''' </summary>
    Dim az As Short
    Private Sub DBRelationDeleteMitgliedMessage(ByVal TName As String, ByVal RCount As Short, ID As Integer)
        Dim Msg As String

        If TName = "Show" Then
            az = 0 : Exit Sub
        End If
        If az < 0 Then Exit Sub

        Msg = "Verweis auf Mitgliedsnummer=" & ID & " gelöscht." & vbCrLf & vbCrLf
        If RCount = 1 Then
            Msg = Msg & "Es wurde eine Zeile geändert."
        Else
            Msg = Msg & "Es wurden " & RCount & " Zeilen geändert."
        End If

        ' When az goes from 0 to 1 only an OK notice is shown. From the second message on the user
        ' gets Yes/No, and No sets az to -1.
        az += 1
        If az > 0 Then
            If az > 1 Then
                Msg = Msg + vbCrLf & vbCrLf & "Weitere Fehlermeldungen anzeigen?"
                If MessageBox.Show(Msg, TName & " anpassen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                    az = -1
                End If
            Else
                MessageBox.Show(Msg, TName & " anpassen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds and runs a MySQL foreign key statement, named the same way as in AddRelationToTable.
    ''' ("A","B","c","d",False) gives ALTER TABLE `B` ADD CONSTRAINT `AB` FOREIGN KEY (`c`)
    ''' REFERENCES `A` (`d`) ON UPDATE CASCADE;. Any exception from DBExecuteCommand is shown
    ''' together with the statement.
    ''' </summary>
    Friend Sub MySQLAddRelationToTable(ByVal RelTable As String, ByVal AppTable As String, ByVal AppCol As String, ByVal RelCol As String, ByVal DeleteRule As Boolean)
        'Relation RelTable:RelCol (Mitlieder:GNr) sind die Private KEy 
        Dim sql As String = "ALTER TABLE `" & AppTable & "` ADD CONSTRAINT `" & RelTable & AppTable & _
                "` FOREIGN KEY (`" & AppCol & "`) REFERENCES `" & RelTable & "` (`" & RelCol & "`)"
        sql = sql & " ON UPDATE CASCADE"
        If DeleteRule Then
            sql = sql & " ON DELETE CASCADE"
        End If
        sql = sql & ";"

        Try
            DBExecuteCommand(sql, True, False)
        Catch ex As Exception
            MessageBox.Show(sql + vbCrLf + vbCrLf + ex.Message, "Relationsfehler", MessageBoxButtons.OK)
        End Try
    End Sub

End Module
