' Maintains the relations, key columns, lookups, e-mail templates and change log of the member
' (Mitglieder) and group (Gruppen) tables. Relations come from the rows of DBStructure_Relations
' and go to a MySQL routine when GloServerSelected is set, or to an ADOX catalog otherwise.
' Changing a primary key value first gathers every column whose name starts with the key name,
' caching that list between calls, and then rewrites the matching rows. E-mail templates are read
' from the EMails table and their {…} placeholders are filled in from one member record.
' KeyFieldsSet fills GloKeyF with column positions that MitgliedPlusID indexes by, so it must run
' first.
Option Compare Binary
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports ADOX
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Net.Mail

Partial Module Module1

    ''' <summary>
    ''' Passes the same five columns of every DBStructure_Relations row to either the server routine
    ''' or the catalog routine. adoxcat is only used when GloServerSelected is false, so server
    ''' callers may omit it.
    ''' </summary>
    Friend Sub RelationsADD(Optional ByRef adoxcat As ADOX.Catalog = Nothing)
        '      Feld, Tabelle Referenzfeld, Referenztabelle bei löschen kaskadieren
        For i As Short = 0 To UBound(DBStructure_Relations)
            If GloServerSelected Then
                MySQLAddRelationToTable(DBStructure_Relations(i, 0),
                                        DBStructure_Relations(i, 1),
                                        DBStructure_Relations(i, 2),
                                        DBStructure_Relations(i, 3),
                                        DBStructure_Relations(i, 4))
            Else
                AddRelationToTable(adoxcat,
                                   DBStructure_Relations(i, 0),
                                   DBStructure_Relations(i, 1),
                                   DBStructure_Relations(i, 2),
                                   DBStructure_Relations(i, 3),
                                   DBStructure_Relations(i, 4))
            End If
        Next i
    End Sub
    ''' <summary>
    ''' On a server, each listed relation is dropped by name. On a file database, every foreign key
    ''' of every plain table is removed, including keys not listed in DBStructure_Relations.
    ''' </summary>
    Friend Sub RelationsDEL()
        Dim tNam, fNam As String, pCat As Catalog, Deleted As Boolean
        fNam = "" : tNam = ""

        ' The catalog is bound to the shared connection before the branch, even though only the
        ' file path reads its tables.
        pCat = New Catalog
        pCat.ActiveConnection = GloADOConn

        If pCat Is Nothing Or GloServerSelected Then
            For i As Short = 0 To UBound(DBStructure_Relations)
                fNam = DBStructure_Relations(i, 0)
                tNam = DBStructure_Relations(i, 1)
                ' The constraint name is the field name followed by the table name; the table is
                ' named in its own case, as a server with case-sensitive names needs it.
                DBExecuteCommand("ALTER TABLE `" & tNam & "` DROP FOREIGN KEY `" & fNam & tNam & "`;", False, False)
            Next i
        Else
            Deleted = False
            For Each pTab2 As ADOX.Table In pCat.Tables
                With pTab2
                    If .Type = "TABLE" Then
                        ' A pass deletes from .Keys while enumerating it, so the scan repeats
                        ' until a full pass finds no foreign key. This picks up any key the
                        ' shrinking collection skipped.
                        Do : Deleted = False
                            For Each kKey As Key In .Keys
                                If kKey.Type = KeyTypeEnum.adKeyForeign Then
                                    .Keys.Delete(kKey.Name)
                                    Deleted = True
                                End If
                            Next kKey
                        Loop Until Deleted = False
                    End If
                End With
            Next pTab2
        End If
        pCat = Nothing
    End Sub
    ''' <summary>
    ''' Moves every reference from ValOld to ValNew in each Mitglieder or Gruppen column whose first
    ''' three characters equal PKeyName. Equal values return at once. The static PKeyF keeps the
    ''' column list between calls: row 1 holds the table, row 2 the column, and slot 0 stays unused.
    ''' </summary>
    Friend Sub DBRelationUpdatePKeyValue(PKeyName As String, ValOld As Integer, ValNew As Integer, Optional ShowMsg As Boolean = False)
        If ValOld = ValNew Then Exit Sub

        Dim adoRSet As New ADODB.Recordset, SQL As String, PKeyS As String, fResul As String
        Static akt_PKeyName As String, PKeyF(2, 0) As String
        Dim i As Short

        '   Alle abhängigen Tabellen herausfinden
        SQL = "" : fResul = ""
        ' The column list is only rebuilt when a different key name arrives. A column added later
        ' under the same key name is not seen until another name has been used.
        If PKeyName <> akt_PKeyName Then
            ReDim PKeyF(2, 0)

            ' Both tables are scanned, so a key such as MNr also finds its own column in
            ' Mitglieder and any column starting with MNr in Gruppen.
            DBCollectKeyFields("Mitglieder", PKeyName, PKeyF)
            DBCollectKeyFields("Gruppen", PKeyName, PKeyF)

            akt_PKeyName = PKeyName
        End If

        PKeyS = ""
        ' For each collected column, the table's own key (MNr for Mitglieder, GNr for any other
        ' table) is selected together with the column. Rows are filtered on the old value.
        For i = 1 To UBound(PKeyF, 2)
            If PKeyF(1, i) = "Mitglieder" Then   '   alter Name PK siehe DBData_Create  !!!
                PKeyS = "MNr"
            Else
                PKeyS = "GNr"
            End If
            SQL = "SELECT " & PKeyS

            ' Prevents listing a column twice. For Mitglieder/MNr with ValOld 5, the SQL is
            ' "SELECT MNr FROM Mitglieder WHERE MNr=5".
            If PKeyF(2, i) <> PKeyS Then
                SQL = SQL & ", " & PKeyF(2, i)
            End If
            SQL = SQL & " FROM " & PKeyF(1, i) &
                  " WHERE " & PKeyF(2, i) & "=" & ValOld

            DBOpenADODBRecordSet(False, GloADOConn, adoRSet, SQL, False)
            If adoRSet.RecordCount > 0 Then
                ' Adds one line per affected column with its row count, for example "Gruppen  MNr
                ' : 3".
                If ShowMsg Then
                    fResul = fResul & vbNewLine & PKeyF(1, i) & "  " & PKeyF(2, i) & " : " & CStr(adoRSet.RecordCount)
                End If
                ' Every fetched row gets the new value. UpdateBatch with adAffectAll then writes
                ' all pending changes of the recordset in one step.
                Do Until adoRSet.EOF
                    adoRSet.Fields(PKeyF(2, i)).Value = ValNew
                    adoRSet.MoveNext()
                Loop
                adoRSet.UpdateBatch(AffectEnum.adAffectAll)
            End If
            adoRSet.Close()
        Next i

        If fResul <> "" Then
            MessageBox.Show("Betroffene Datenfelder" & fResul, "Primärschlüssel ändern")
        End If
    End Sub
    ''' <summary>
    ''' Appends matches after the current upper bound of PKF, so consecutive calls accumulate. Only
    ''' the last dimension can grow under ReDim Preserve, which is why entries run along the second
    ''' index. Only the field names of the opened table are read.
    ''' </summary>
    Private Sub DBCollectKeyFields(PKT As String, PKN As String, ByRef PKF(,) As String)
        Dim adoRSet As New ADODB.Recordset, j As Short
        '       Alle abhängigen Tabellen herausfinden
        j = UBound(PKF, 2)
        DBOpenADODBRecordSet(False, GloADOConn, adoRSet, "SELECT * FROM " & PKT, False)
        For i As Integer = 0 To adoRSet.Fields.Count - 1
            If Left(adoRSet.Fields(i).Name, 3) = PKN Then
                j = j + 1
                ReDim Preserve PKF(2, j)
                PKF(1, j) = PKT
                PKF(2, j) = adoRSet.Fields(i).Name
            End If
        Next i
        adoRSet.Close()
    End Sub
    ''' <summary>
    ''' Disables each enabled row of Funktionen (field 1) whose formula (field 2) starts with "Ort
    ''' :=" or "Bankname :=", because these fields are computed without a formula. Nothing happens
    ''' on a read-only database file. The message appears once per disabled row, and only when
    ''' Message is set.
    ''' </summary>
    Friend Sub CheckFunctionOrtBank(ByVal Message As Boolean)
        If GloDBFileRO Then Exit Sub
        Dim Text As String = "Dieses Feld wird ohne Feldberechnung automatisch berechnet." &
                             vbNewLine & "Die Feldberechnung wird deaktiviert."
        Dim adoRSet As New ADODB.Recordset
        DBOpenADODBRecordSet(False, GloADOConn, adoRSet, "SELECT * FROM Funktionen", False)
        Do Until adoRSet.EOF
            If (Left(adoRSet.Fields(2).Value, 6) = "Ort :=" Or
                Left(adoRSet.Fields(2).Value, 11) = "Bankname :=") _
                AndAlso adoRSet.Fields(1).Value Then
                If Message Then
                    MessageBox.Show(Text, adoRSet.Fields(2).Value, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                adoRSet.Fields(1).Value = False
            End If
            adoRSet.MoveNext()
        Loop
        adoRSet.Close()
    End Sub
    ''' <summary>
    ''' Returns the highest existing MNr, or GNr when Gruppen is set, plus one. An empty table
    ''' yields NULL and therefore 1. With a maximum of 41 the result is 42, and gaps below the
    ''' maximum are never reused.
    ''' </summary>
    Friend Function GetNextGMNr(adoConn As ADODB.Connection, Optional Gruppen As Boolean = False) As Integer
        'Ermittelst nächste und freie MNr
        Dim adoRSet As New ADODB.Recordset, strSQL As String
        strSQL = "Select MAX(MNr) FROM Mitglieder"
        If Gruppen Then
            strSQL = "Select MAX(GNr) FROM Gruppen"
        End If

        adoRSet.Open(Source:=strSQL, ActiveConnection:=adoConn, CursorType:=CursorTypeEnum.adOpenForwardOnly, LockType:=LockTypeEnum.adLockReadOnly)

        If adoRSet.Fields(0).Value Is System.DBNull.Value Then
            GetNextGMNr = 1
        Else
            GetNextGMNr = adoRSet.Fields(0).Value + 1
        End If
        adoRSet.Close()
    End Function 'GETNEXTMNR
    ''' <summary>
    ''' Looks up a name in a lookup recordset whose field 0 is the ID and field 1 the name. The name
    ''' is cut to field 1's defined size so it matches what would be stored. A missing name is
    ''' inserted only when UDate is set. Any runtime error returns 0.
    ''' </summary>
    Friend Function Name_to_ID(RecSet As ADODB.Recordset, Name As String, UDate As Boolean) As Integer
        On Error GoTo L0
        If Name Is Nothing Then Name = "*NEU*"
        Name = Left(Name, RecSet.Fields(1).DefinedSize)
        ' On an empty recordset Find is skipped. EOF is then true, so the name counts as not
        ' found.
        If Not (RecSet.BOF And RecSet.EOF) Then
            RecSet.MoveFirst()
            RecSet.Find("NameI = '" & Name & "'")
        End If
        If RecSet.EOF Then
            If UDate Then
                ' After inserting and requerying, the function calls itself once with UDate False
                ' to read the ID the database assigned, so that call cannot insert again.
                RecSet.AddNew()

                RecSet.Fields(1).Value = Name
                RecSet.Update()
                RecSet.Requery()

                Name_to_ID = Name_to_ID(RecSet, Name, False)
            Else
                Name_to_ID = 0
            End If
        Else
            Name_to_ID = RecSet.Fields(0).Value
        End If
        Exit Function
L0:     Name_to_ID = 0
    End Function 'NAME_TO_ID
    ''' <summary>
    ''' Returns the NameI of the row whose ID matches. A missing row, a NULL name or any error (such
    ''' as MoveFirst on an empty recordset) gives "".
    ''' </summary>
    Friend Function ID_to_Name(RecSet As ADODB.Recordset, ID As Integer) As String
        On Error GoTo L0
        RecSet.MoveFirst()
        RecSet.Find("ID = '" & ID & "'")
        If RecSet.EOF Then
            ID_to_Name = ""
        Else
            If RecSet.Fields("NameI").Value Is System.DBNull.Value Then
                ID_to_Name = ""
            Else
                ID_to_Name = RecSet.Fields("NameI").Value
            End If
        End If
        Exit Function
L0:
        ID_to_Name = ""
    End Function
    ''' <summary>
    ''' Resolves the current cash-book section number GloKBAbschnitt to its name through the
    ''' Abschnitt lookup table.
    ''' </summary>
    Friend Function GloKBAbschnittName() As String
        Dim adoRSet As New Recordset
        DBOpenADODBRecordSet(True, GloADOConn, adoRSet, "SELECT * FROM Abschnitt", False)
        GloKBAbschnittName = ID_to_Name(adoRSet, GloKBAbschnitt)
        adoRSet.Close()
    End Function
    ''' <summary>
    ''' Numbers cash-book entries separately within each section. The first entry of a section gets
    ''' 1, and a section whose highest Folge is 9 gets 10.
    ''' </summary>
    Friend Function GetNextFolgeNr() As Integer
        Dim adoRSet As New ADODB.Recordset
        '    Latest FolgeNr
        DBOpenADODBRecordSet(True, GloADOConn, adoRSet,
                             "SELECT MAX([Folge]) FROM Kassenbuch " &
                             "WHERE ([Abschnitt]=" & GloKBAbschnitt & ")", False)

        If adoRSet.Fields(0).Value Is System.DBNull.Value Then
            GetNextFolgeNr = 1
        Else
            GetNextFolgeNr = adoRSet.Fields(0).Value + 1
        End If

        adoRSet.Close()
    End Function
    ''' <summary>
    ''' Builds "surname first-name number", or "number surname first-name" when revers is set, using
    ''' field 0 as the number. The name columns come from GloKeyF positions, so KeyFieldsSet must
    ''' have run. An unknown ID returns "".
    ''' </summary>
    Friend Function MitgliedPlusID(ID As Integer, Optional revers As Boolean = False) As String
        Dim adoRSet As New ADODB.Recordset
        DBOpenADODBRecordSet(True, GloADOConn, adoRSet,
                             "Select * from Mitglieder WHERE MNr = " & ID, False)
        If adoRSet.EOF Then
            MitgliedPlusID = ""
        Else
            MitgliedPlusID = adoRSet.Fields(GloKeyF(KF_NAC)).Value & " " &
                             adoRSet.Fields(GloKeyF(KF_VOR)).Value
            If revers Then
                MitgliedPlusID = adoRSet.Fields(0).Value & " " & MitgliedPlusID
            Else
                MitgliedPlusID &= " " & adoRSet.Fields(0).Value
            End If
        End If
        adoRSet.Close()
    End Function
    ''' <summary>
    ''' Same pattern for groups: "Gruppe number", or "number Gruppe" when revers is set. An unknown
    ''' GNr returns "".
    ''' </summary>
    Friend Function GruppePlusID(ID As Integer, Optional revers As Boolean = False) As String
        Dim adoRSet As New ADODB.Recordset
        DBOpenADODBRecordSet(True, GloADOConn, adoRSet,
                             "SELECT * FROM Gruppen WHERE GNr = " & ID, False)
        If adoRSet.EOF Then
            GruppePlusID = ""
        Else
            If revers Then
                GruppePlusID = adoRSet.Fields(0).Value & " " &
                               adoRSet.Fields("Gruppe").Value
            Else
                GruppePlusID = adoRSet.Fields("Gruppe").Value & " " &
                               adoRSet.Fields(0).Value
            End If
        End If
        adoRSet.Close()
    End Function
    ''' <summary>
    ''' Reads the six mail settings from the options. SSL is true only for the exact text "True".
    ''' From is cleared when the user or server is empty, or when the port has no numeric value,
    ''' e.g. "abc" gives Val 0. An empty From therefore marks the settings as incomplete.
    ''' </summary>
    Friend Sub EMail_Parameter(ByRef From As String, ByRef Server As String, ByRef Port As String, ByRef User As String, ByRef Passwd As String, ByRef SSL As Boolean)
        Dim ssl_o As String
        From = OptionGet("EMail_From")
        Server = OptionGet("EMail_Server")
        Port = OptionGet("EMail_Port")
        User = OptionGet("EMail_User")
        Passwd = OptionGet("EMail_Passwd")
        ssl_o = OptionGet("EMail_SSL")
        SSL = (ssl_o = "True")
        If User = "" Or Server = "" Or Val(Port) = 0 Then From = ""
    End Sub
    ''' <summary>
    ''' Fills subject, attachments and body from a named template, falling back to the configured
    ''' default template. With no template name, a fixed subject and hint body are returned. When a
    ''' member recordset is passed, the address is resolved and placeholders in attachments and body
    ''' are expanded for that member.
    ''' </summary>
    Friend Sub EMail_Read(MName As String, ByRef HTMLFormat As Boolean,
                                           ByRef EMailAdresse As String,
                                           ByRef Betreff As String,
                                           ByRef Anlagen As String,
                                           ByRef Inhalt As String,
                                          adoRSetMitgl As ADODB.Recordset, OutlookFormat As Boolean)
        Dim adoRSet As New ADODB.Recordset, MailField As String

        If MName = "" Then MName = OptionGet("EMail_Vorlage")
        If MName = "" Then
            Betreff = "Mail ohne Vorlage"
            Inhalt = "Bitte wählen Sie eine E-Mail Vorlage aus!"
            Exit Sub
        End If

        DBOpenADODBRecordSet(False, GloADOConn, adoRSet, "SELECT * FROM [EMails]", False)

        ' With no templates at all, every ByRef argument is returned unchanged.
        If adoRSet.RecordCount = 0 Then adoRSet.Close() : Exit Sub

        adoRSet.MoveFirst()

        ' If no template has this name, the caller's own Anlagen and Inhalt stay in place and are
        ' still expanded below.
        adoRSet.Find("[Name] = '" & MName & "'")
        If Not adoRSet.EOF Then
            Betreff = "" & adoRSet.Fields("Betreff").Value
            If Betreff = "" Then Betreff = Application.ProductName & " " & Application.ProductVersion
            Anlagen = "" & adoRSet.Fields("Anlagen").Value
            Inhalt = "" & adoRSet.Fields("Inhalt").Value
            ' A body whose first character is "<" is treated as HTML.
            HTMLFormat = Left(Inhalt, 1) = "<"
        End If
        If GloDoTests Then
            If GloTestFile Then
                GloTestFileWriter.WriteLine(StrDup(26, "*") & " E-Mail " & StrDup(26, "*"))
                ' The address is written before it is resolved further down, so the log shows the
                ' value the caller passed in.
                GloTestFileWriter.WriteLine("Mailto: " & EMailAdresse)
                GloTestFileWriter.WriteLine("Sbject: " & Betreff)
                GloTestFileWriter.WriteLine("Attach: " & Anlagen)
                GloTestFileWriter.WriteLine("Body_O: " & Inhalt)
                GloTestFileWriter.WriteLine("ISHTML: " & HTMLFormat)
                GloTestFileWriter.WriteLine(StrDup(60, "*"))
            End If
        End If

        If Not adoRSetMitgl Is Nothing Then
            MailField = OptionGet("EMail_Field")
            '   eMailAdresse
            If MailField = "" Then
                EMailAdresse = "?"
            Else
                If adoRSetMitgl.Fields(MailField).Value Is System.DBNull.Value Then
                    EMailAdresse = "?"
                Else
                    EMailAdresse = adoRSetMitgl.Fields(MailField).Value
                    If EMailAdresse = "" Then EMailAdresse = "?"
                End If
            End If

            '   Anlagen und Inhalt = ( Mailfelder { ... } auflösen in conatCY( {..} ))
            Anlagen = EMailFunktion(Anlagen, adoRSetMitgl, OutlookFormat)
            Inhalt = EMailFunktion(Inhalt, adoRSetMitgl, OutlookFormat)
        End If

        adoRSet.Close()

        If GloDoTests Then
            If GloTestFile Then
                GloTestFileWriter.WriteLine(StrDup(60, "="))
                GloTestFileWriter.WriteLine("Body_F:" & vbNewLine & Inhalt)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Expands each {…} in MailPart with the result of clsFunktionen.FunktionResult for the
    ''' enclosed text, after removing line breaks from it. For example, "A{x}B" becomes "A" &amp;
    ''' result &amp; "B". Because the search restarts at the beginning each time, braces inside a
    ''' result are expanded again. A "{" with no closing "}" ends the loop and leaves the rest
    ''' unchanged.
    ''' </summary>
    Private Function EMailFunktion(MailPart As String, adoRSet As ADODB.Recordset, OutlookFormat As Boolean) As String
        Dim FunkAnfang As Short, FunkEnde As Short, Funktion As String, F As New clsFunktionen

        EMailFunktion = MailPart
        ' PathNameLong is applied to the whole text before any placeholder is replaced.
        EMailFunktion = PathNameLong(EMailFunktion)

        FunkAnfang = InStr(EMailFunktion, "{", CompareMethod.Binary)
        Do While FunkAnfang
            FunkEnde = InStr(FunkAnfang, EMailFunktion, "}", CompareMethod.Binary)
            If FunkEnde > 0 Then
                Funktion = StripCrLf(Mid(EMailFunktion, FunkAnfang + 1, FunkEnde - FunkAnfang - 1))
                Funktion = F.FunktionResult(adoRSet, Funktion, False)
                EMailFunktion = Left(EMailFunktion, FunkAnfang - 1) &
                                Funktion & Mid(EMailFunktion, FunkEnde + 1)
                ' For Outlook, line breaks are encoded as %0D%0A. The final Replace after the loop
                ' also covers text that had no placeholders.
                If OutlookFormat Then
                    EMailFunktion = EMailFunktion.Replace(vbNewLine, "%0D%0A")
                End If
            Else
                Exit Do
            End If
            FunkAnfang = InStr(EMailFunktion, "{", CompareMethod.Binary)
        Loop
        If OutlookFormat Then EMailFunktion = EMailFunktion.Replace(vbNewLine, "%0D%0A")
    End Function
    ''' <summary>
    ''' Records for each entry of KEYFIELDNAMES its column position in Mitglieder, and in Gruppen
    ''' when group functions are shown. Every slot is first set to -1, which marks a field the table
    ''' lacks.
    ''' </summary>
    Friend Sub KeyFieldsSet()
        Dim adoRSet As New ADODB.Recordset

        ' Schlüsselfelder festsetzen (GloKeyFNrs) nur einmal am Beginn des Programms
        Dim i, j As Short
        DBOpenADODBRecordSet(True, GloADOConn, adoRSet, "SELECT * FROM Mitglieder", False)
        ' From here on, errors are ignored and execution continues with the next statement until
        ' the end of the routine.
        On Error Resume Next
        For j = 0 To KEYFIELD_UBOUND
            GloKeyF(j) = -1
        Next j
        For i = 0 To adoRSet.Fields.Count - 1
            For j = 0 To KEYFIELD_UBOUND
                If adoRSet.Fields(i).Name = KEYFIELDNAMES(j) Then
                    GloKeyF(j) = i
                End If
            Next j
        Next i
        adoRSet.Close()

        '   Gruppen
        If Not myfrmMain_Start.GruppenMenu.Visible Then GoTo fkey_no_groups

        DBOpenADODBRecordSet(True, GloADOConn, adoRSet, "SELECT * FROM Gruppen", False)
        For j = 0 To KEYFIELD_UBOUND
            GloKeyFBz(j) = -1
        Next j
        For i = 0 To adoRSet.Fields.Count - 1
            For j = 0 To KEYFIELD_UBOUND
                If adoRSet.Fields(i).Name = KEYFIELDNAMES(j) Then
                    GloKeyFBz(j) = i
                End If
            Next j
        Next i
        adoRSet.Close()

fkey_no_groups:
    End Sub
    ''' <summary>
    ''' Shows which key fields are missing. With KFNum1 = 2 and KFNum2 left at -1, the message is
    ''' singular, "Es fehlt das Datenfeld: 'name2'". With KFNum2 = 5 it becomes plural and names
    ''' both fields.
    ''' </summary>
    Friend Sub KeyFieldsMsgNo(KFNum1 As Short, Optional KFNum2 As Short = -1)
        Dim KF As Short, msg As String
        If KFNum1 < 0 Then
            KF = KFNum1
        Else
            KF = KFNum2
        End If
        msg = "Es fehl"
        If KF < 0 Then
            msg = msg & "t das"
        Else
            msg = msg & "en die"
        End If
        msg = msg & " Datenfeld"
        If KF >= 0 Then msg = msg & "er"
        msg = msg & ": '" & KEYFIELDNAMES(KFNum1) & "'"
        If KF >= 0 Then msg = msg & " und '" & KEYFIELDNAMES(KFNum2) & "'"
        msg = msg & vbNewLine & vbNewLine
        msg = msg & "Mit der Funktion 'Stammdaten' -> 'Datenfelder'" & vbNewLine _
            & "lassen sich Datenfelder anlegen."
        MessageBox.Show(msg, "Funktion nicht verfügbar!", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
    ''' <summary>
    ''' Appends one row to Logbuch, or to GruppeLogbuch when TableName is Gruppen. Fields are set by
    ''' position: 1 kind, 2 timestamp, 3 number, 4 name, 5 field name, 6 old value, 7 new value.
    ''' Text is cut to each column's defined size. A change entry (Art "K") whose value did not
    ''' change is not written.
    ''' </summary>
    Friend Sub LogbuchWrite(ByVal TableName As String, ByVal Art As String, ByVal MNr As Integer,
                            ByVal Mitglied As String, ByVal FldName As String,
                            ByVal ValOld As String, ByVal ValNew As String)
        Dim adoRSetL As New ADODB.Recordset, Logbuch As String
        ' Funktion schreibt Logbuch-Eintrag in die DB
        If Art = "K" And ValNew = ValOld Then
            Exit Sub
        End If
        Logbuch = "Logbuch"
        If TableName = "Gruppen" Then Logbuch = "GruppeLogbuch"
        DBOpenADODBRecordSet(False, GloADOConn, adoRSetL,
                             "SELECT * FROM " & Logbuch, False)

        adoRSetL.AddNew()
        adoRSetL.Fields(1).Value = Art
        adoRSetL.Fields(2).Value = Date.Now
        adoRSetL.Fields(3).Value = MNr
        adoRSetL.Fields(4).Value = Left(Mitglied, adoRSetL.Fields(4).DefinedSize)
        adoRSetL.Fields(5).Value = Left(FldName, adoRSetL.Fields(5).DefinedSize)
        ' For change entries the changed column's type is read. Currency values are reformatted
        ' with the "c" format of the current culture, so "12.5" is logged as a currency string.
        If Art = "K" Then
            Dim adoRSetX As New Recordset
            DBOpenADODBRecordSet(True, GloADOConn, adoRSetX, "SELECT [" & FldName & "] FROM " & TableName, False)
            If adoRSetX.Fields(0).Type = ADODB.DataTypeEnum.adCurrency Then
                If ValOld <> "" Then
                    ValOld = Format(CDec(ValOld), "c")
                End If
                If ValNew <> "" Then
                    ValNew = Format(CDec(ValNew), "c")
                End If
            End If
            adoRSetX.Close()
        End If
        adoRSetL.Fields(6).Value = Left(ValOld, adoRSetL.Fields(6).DefinedSize)
        adoRSetL.Fields(7).Value = Left(ValNew, adoRSetL.Fields(7).DefinedSize)

        adoRSetL.Update()
        adoRSetL.Close()
    End Sub
    ''' <summary>
    ''' Runs SollIstFillSingle for Mitglieder and, unless MitGruppen is false, also for Gruppen.
    ''' </summary>
    Friend Sub SollIstFillBoth(Optional ByRef MitGruppen As Boolean = True)
        SollIstFillSingle("Mitglieder")
        If MitGruppen Then SollIstFillSingle("Gruppen")
    End Sub

End Module
