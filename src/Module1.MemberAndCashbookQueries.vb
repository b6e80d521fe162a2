' Builds and takes apart the SQL strings for members, groups, notes, cashbook and budget plan, and
' emits text-layout fragments for a member listing. Queries are written in bracket-quoted form
' with a REFDATE placeholder. When GloServerSelected is set, QueryConvert rewrites them to
' backtick quoting and server functions before they run on the MySQL connection; otherwise they
' run on GloADOConn through DBOpenADODBRecordSet. GetMGSelectedQuery picks a member or group query
' by reference code (0 all, 1 current, 2 former, 3 future, 4 last stored, 5 favourite) built from
' DBRefDate filters. GetQueryPart splits such a query back into its clauses for GetNZSelectedQuery
' and the analysis texts. State is shared through module globals such as GloMiQuery,
' GloKBQueryOpen and GloKBAbschnitt, which must hold valid values before the cashbook and budget
' helpers run.
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports ADODB
Imports QRCoder
Imports MySql.Data.MySqlClient

Partial Module Module1

    ' Globale Variablen

    Private Function MitgliederDaten() As String
        ' The data section uses current members, sorted by KEYFIELDNAMES(KF_NAC) and KEYFIELDNAMES(KF_VOR).
        Return "[Daten]" & vbNewLine & GetMGSelectedQuery(1, True) & vbNewLine & "[PSetup]"
    End Function

    ''' <summary>
    ''' Returns four layout lines, each a semicolon-separated list of key=value settings (position,
    ''' size, font, colour) ending in Conte= with a field name. They place KF_NAC and KF_VOR side by
    ''' side at y=4, with KF_GEB at y=28 and KF_EIN at y=52. Every line starts with vbNewLine, so
    ''' the result can be appended directly after another fragment.
    ''' </summary>
    Private Function MitgliederNameGebEin() As String
        Return vbNewLine & "FFix;OPosX=12;OPosY=4;OWidt=153;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=True;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_NAC) &
                vbNewLine & "FVar;OPosX=96;OPosY=4;OWidt=146;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_VOR) &
                vbNewLine & "FFix;OPosX=12;OPosY=28;OWidt=135;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_GEB) &
                vbNewLine & "FFix;OPosX=12;OPosY=52;OWidt=136;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_EIN)
    End Function

    ''' <summary>
    ''' Builds the second column (x=252) of the same record layout. KF_STR is on row y=4, KF_PLZ and
    ''' KF_ORT share row y=28, and KF_ZUS goes on row y=52 only when the column exists.
    ''' </summary>
    Private Function MitgliederStraOrtZus() As String
        Dim StrOrtZus As String

        StrOrtZus = vbNewLine & "FFix;OPosX=252;OPosY=4;OWidt=196;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_STR)
        StrOrtZus = StrOrtZus & vbNewLine & "FFix;OPosX=252;OPosY=28;OWidt=87;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_PLZ)
        StrOrtZus = StrOrtZus & vbNewLine & "FVar;OPosX=264;OPosY=28;OWidt=184;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_ORT)
        ' A result of 0 or less from DBFieldNumFromName counts as the column being absent, so the
        ' fourth row is left out instead of naming a missing field.
        If DBFieldNumFromName("Zusatzadresse") > 0 Then  'Seit V3.8.1 entfernt -> bei Server aktuell noch nicht API-mäßig möglich
            StrOrtZus = StrOrtZus & vbNewLine & "FFix;OPosX=252;OPosY=52;OWidt=196;OHeig=21;FName=Arial;FAlig=0;FSize=9,75;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & KEYFIELDNAMES(KF_ZUS)
        End If
        Return StrOrtZus
    End Function

    ''' <summary>
    ''' Builds the page section "[Blatt]": a title made from ÜText plus ", Stand: {Datum }", a
    ''' framed box, a BiQT element, and a footer at y=1056 with page and row counters. Brace tokens
    ''' such as {Seite}, {Seiten} and {Zeilen} are passed through literally in the output text.
    ''' </summary>
    Private Function MitgliederBlatt(ByVal ÜText As String) As String
        Return vbNewLine & "[Blatt]" &
                vbNewLine & "Text;OPosX=130;OPosY=25;OWidt=440;OHeig=31;FName=Arial;FAlig=0;FSize=16;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=" & ÜText & ", Stand: {Datum }" &
                vbNewLine & "RaRe;OPosX=12;OPosY=12;OWidt=72;OHeig=60;FName=Arial;FAlig=1;FSize=9,75;FBold=True;FItal=True;FLine=False;FSOut=False;FColr=-16777216;PWidt=3;PColr=-65536;Conte=Text oder Bild" &
                vbNewLine & "BiQT;OPosX=580;OPosY=6;OWidt=70;OHeig=70;FName=Arial;FAlig=1;FSize=9,75;FBold=True;FItal=True;FLine=False;FSOut=False;FColr=-16777216;PWidt=2;PColr=-16777216;Conte=CyviVan" &
                vbNewLine & "Text;OPosX=570;OPosY=1056;OWidt=161;OHeig=25;FName=Arial;FAlig=1;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Seite:{Seite}/{Seiten}" &
                vbNewLine & "Text;OPosX=12;OPosY=1056;OWidt=262;OHeig=25;FName=Arial;FAlig=1;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False;FColr=-16777216;PWidt=0;PColr=0;Conte=Anzahl der Mitglieder:{Zeilen}"
    End Function

    ''' <summary>
    ''' Runs the query and returns its row count. It returns -1 when execution throws, and -2 for an
    ''' ADODB query starting with UPDATE, which is never executed. The server path counts rows by
    ''' reading every record; the ADODB path uses RecordCount.
    ''' </summary>
    Friend Function TestQuery(ByVal Query As String) As Integer
        'Testet die Datenbank-Query(Recordset) auf Ausführbarkeit
        'Die Anzahl der Datensätze wird zurückgesetzt, bei Fehler = -1
        Dim MyReader As MySqlDataReader = Nothing

        If GloServerSelected Then
            ' The conversion happens here, so callers pass the bracket-quoted form on both paths.
            Query = QueryConvert(Query, True)
            Dim MyCommand As New MySqlCommand(Query, GloMySQLConn)
            Try
                MyReader = MyCommand.ExecuteReader
                Do While MyReader.Read
                    ' TestQuery starts at 0 as the implicit return value, so an empty result
                    ' returns 0.
                    TestQuery = TestQuery + 1
                Loop
                MyReader.Close()
            Catch ex As Exception
                ' The reader is closed on the error path as well, because a MySqlConnection allows
                ' only one open reader at a time and GloMySQLConn is shared.
                If MyReader IsNot Nothing AndAlso Not MyReader.IsClosed Then MyReader.Close()
                TestQuery = -1
            End Try

        Else
            Dim rs As New ADODB.Recordset

            ' A case-insensitive check on the first six characters only.
            If Microsoft.VisualBasic.UCase(Microsoft.VisualBasic.Left(Query, 6)) = "UPDATE" Then
                TestQuery = -2
                Exit Function
            End If
            Try
                DBOpenADODBRecordSet(True, GloADOConn, rs, Query, True)
                TestQuery = rs.RecordCount
                rs.Close()
            Catch ex As Exception
                TestQuery = -1
            End Try
        End If
    End Function

    ''' <summary>
    ''' Turns user input into a member query. A positive InValue result selects by MNr; anything
    ''' else is treated as name prefixes. The query is opened once to check for rows. With none, a
    ''' message box is shown and "" is returned, so callers test for an empty string to know nothing
    ''' matched. The MNr branch gets no ORDER BY.
    ''' </summary>
    Friend Function MakeNameQuery(ByVal Name As String) As String
        'erkennt den Namen, ruft Datensatz auf
        'Rückgabe Query
        Dim rs As New ADODB.Recordset
        Dim part() As String
        Dim Part2 As String
        Dim Q As String
        Dim Sort As String

        Q = "SELECT * FROM Mitglieder WHERE "
        Sort = " ORDER BY " & KEYFIELDNAMES(KF_NAC) & "," & KEYFIELDNAMES(KF_VOR) & ";"
        If InValue(Name) > 0 Then
            ' Str puts a leading blank before positive numbers, so 123 yields "MNr = 123".
            Q = Q & "MNr =" & Str(InValue(Name))
        Else
            ' Splits on spaces. The first word is a prefix for KEYFIELDNAMES(KF_NAC) and the second for
            ' KEYFIELDNAMES(KF_VOR); further words are ignored. Single quotes are doubled for the SQL
            ' literal.
            part = Microsoft.VisualBasic.Split(Name)
            ' Example: "Mül Ha" gives (KF_NAC LIKE 'Mül%') AND (KF_VOR LIKE 'Ha%').
            Part2 = "(" & KEYFIELDNAMES(KF_NAC) & " LIKE '" & Replace(part(0), "'", "''") & "%')"
            If UBound(part) > 0 Then
                Part2 = Part2 & " AND (" & KEYFIELDNAMES(KF_VOR) & " LIKE '" & Replace(part(1), "'", "''") & "%')"
            End If
            Q = Q & Part2 & Sort
        End If
        DBOpenADODBRecordSet(True, GloADOConn, rs, Q, False)
        ' Only a count of exactly zero clears Q.
        If CShort(rs.RecordCount) = 0 Then
            MsgBox("Keinen Datensatz gefunden.", vbExclamation, "Datensatz suchen")
            Q = ""
        End If
        rs.Close()

        MakeNameQuery = Q

    End Function
    ''' <summary>
    ''' Codes 4 and 5 fall back to 0 when the stored query is empty. Codes 0 to 3 build SELECT *
    ''' FROM TableName with an optional DBRefDate filter and optional ORDER BY. Codes 4 and 5 return
    ''' the stored global as it is, so SetOrder has no effect on them. Any other code yields an
    ''' empty string. The result is flattened, trimmed and stripped of a trailing semicolon, so
    ''' callers can append clauses.
    ''' </summary>
    Friend Function GetMGSelectedQuery(ByVal Referenz As Short, ByVal SetOrder As Boolean, Optional ByVal TableName As String = "Mitglieder") As String
        'überprüft Referenz und wählt die richtige Query dafür aus
        'Referenz: 0=alle, 1=aktuelle, 2=ehemalige, 3=künfiige, 4=letzte Query, 5=Favoritenquery
        'SetOrder: setzt die Sortierfolge entsprechend option_type (name, id) (bei Adressen) oder Folgefeld
        Dim Query, DefaultQuery, FvQuery As String

        Query = ""
        DefaultQuery = GloMiQuery
        FvQuery = GloMiFvQuery
        ' Only the exact name "Gruppen" switches to the group globals; every other table uses the
        ' member globals.
        If TableName = "Gruppen" Then
            DefaultQuery = GloGuQuery
            FvQuery = GloGuFvQuery
        End If

        If Referenz = 4 And DefaultQuery = "" Then
            Referenz = 0
        End If
        If Referenz = 5 And FvQuery = "" Then
            Referenz = 0
        End If

        ' Example: Referenz 1 with SetOrder on Mitglieder gives "SELECT * FROM Mitglieder WHERE
        ' ((…<=REFDATE) AND (…)) ORDER BY [nac],[vor]", with the KEYFIELDNAMES values in place of
        ' the bracketed names.
        If Referenz < 4 Then
            Query = "SELECT * FROM " & TableName
            If Referenz = 1 Then
                Query = Query & " WHERE " & DBRefDate(1)
            End If
            If Referenz = 2 Then
                Query = Query & " WHERE " & DBRefDate(2)
            End If
            If Referenz = 3 Then
                Query = Query & " WHERE " & DBRefDate(3)
            End If
            If SetOrder = True Then
                Query = Query & " ORDER BY "
                ' Groups sort by KEYFIELDNAMES(KF_GNA) only when GloKeyFBz(KF_GNA) is positive.
                If TableName = "Gruppen" And GloKeyFBz(KF_GNA) > 0 Then
                    Query = Query & "[" & KEYFIELDNAMES(KF_GNA) & "]"
                Else
                    Query = Query & "[" & KEYFIELDNAMES(KF_NAC) & "],[" & KEYFIELDNAMES(KF_VOR) & "]"
                End If
            End If
        End If
        If Referenz = 4 Then
            Query = DefaultQuery
        End If
        If Referenz = 5 Then
            Query = FvQuery
        End If
        ' The DBRefDate parts were already converted. A second pass leaves them unchanged, since
        ' they no longer hold brackets, NOW or upper-case REFDATE.
        If GloServerSelected = True Then
            Query = QueryConvert(Query, True)
        End If
        Query = Trim(StripCrLf(Query))
        If Right(Query, 1) = ";" Then
            Query = Left(Query, Microsoft.VisualBasic.Len(Query) - 1)
        End If
        GetMGSelectedQuery = Query
    End Function
    ''' <summary>
    ''' Joins notes to their owner table. The column list is the ID, then the member columns chosen
    ''' by option (member notes only), then the Notizen columns from GetTableFields. The group
    ''' variant also takes its column names from the Notizen table, so GruppeNotizen must have
    ''' matching columns. The WHERE clause is borrowed from the member query for the same Referenz,
    ''' so codes 4 and 5 reuse the stored query's filter.
    ''' </summary>
    Friend Function GetNZSelectedQuery(ByVal Referenz As Short, ByVal Datei As Boolean, Optional ByVal TableName As String = "Notizen")
        'übergibt die Query für das Select-Query der Notizen - Referenz wird übergeordnet bestimmt
        'Datei: True bedeutet Notizen aus Dateidirectory, false Notizen aus Tabelle
        Dim Q, Q2 As String
        Dim i As Short
        Dim NMFields(,) As String
        Dim NZFields(,) As String
        Dim IsGroup As Boolean

        IsGroup = False
        If TableName = "GruppeNotizen" Then
            IsGroup = True
        End If
        Q = "SELECT Notizen.ID"
        If IsGroup Then Q = "SELECT GruppeNotizen.ID"
        NMFields = GetNotizenMitglFields(Datei)
        NZFields = GetTableFields("Notizen")
        ' Group notes have no Mitglieder join, so member columns are added only for member notes.
        If Not IsNothing(NMFields) And Not IsGroup Then
            For i = 0 To UBound(NMFields, 1)
                Q = Q & ", Mitglieder.[" & NMFields(i, 0) & "]"
            Next i
        End If
        For i = 0 To UBound(NZFields, 1)
            If Not IsGroup Then
                Q = Q & ", Notizen.[" & NZFields(i, 0) & "]"
            Else
                Q = Q & ", GruppeNotizen.[" & NZFields(i, 0) & "]"
            End If
        Next i

        If Not IsGroup Then
            Q = Q & " FROM Mitglieder INNER JOIN Notizen ON Mitglieder.MNr = Notizen.MNr"
        Else
            Q = Q & " FROM Gruppen INNER JOIN GruppeNotizen ON Gruppen.GNr = GruppeNotizen.MNr"
        End If
        ' GetQueryPart returns "keine" for a missing part; it is mapped back to "" here so no
        ' WHERE is added.
        Q2 = GetQueryPart(GetMGSelectedQuery(Referenz, False), "W")
        If Q2 = "keine" Then Q2 = ""
        If Q2 <> "" Then Q = Q & " WHERE " & Q2
        GetNZSelectedQuery = Q
    End Function

    ''' <summary>
    ''' Returns one row per column, holding the column name and DBFTypeFormat of its ADO type. For
    ''' "Notizen" the first two columns are skipped, so row i holds column i+2. A seven-column table
    ''' gives rows 0 to 4.
    ''' </summary>
    Friend Function GetTableFields(ByVal TableName As String) As String(,)
        Dim rst As New ADODB.Recordset
        Dim TableFields(,) As String
        Dim i, AFieldCount As Short
        Dim startfield As Short        'erstes Schlüsselfeld
        Dim FieldName, FieldType As String

        startfield = 0
        If TableName = "Notizen" Then startfield = 2
        DBOpenADODBRecordSet(True, GloADOConn, rst, "SELECT * FROM [" & TableName & "]", False)
        AFieldCount = rst.Fields.Count
        ReDim TableFields(AFieldCount - 1 - startfield, 1)

        For i = 0 To rst.Fields.Count - 1 - startfield
            FieldName = rst.Fields(i + startfield).Name
            TableFields(i, 0) = FieldName
            FieldType = rst.Fields(i + startfield).Type
            TableFields(i, 1) = DBFTypeFormat(FieldType)
        Next i
        ' Error suppression is set only after the loop, so it covers just the Close call.
        On Error Resume Next
        rst.Close()

        GetTableFields = TableFields
    End Function

    ''' <summary>
    ''' Reads a comma-separated list of Mitglieder column numbers from option DB_Notizen_Datei or
    ''' DB_Notizen_Tabelle and returns their names and formatted types. With fewer than two list
    ''' elements the loop is skipped and a zero-row array is returned.
    ''' </summary>
    Friend Function GetNotizenMitglFields(ByVal Datei As Boolean) As String(,)
        Dim rst As New ADODB.Recordset
        Dim MemberFields(,) As String
        Dim nf, i, CFieldCount, FieldNum As Short
        Dim FieldName, FieldNums() As String
        Dim FieldType As String

        DBOpenADODBRecordSet(True, GloADOConn, rst, "SELECT * FROM Mitglieder", False)
        CFieldCount = rst.Fields.Count
        If Datei = True Then
            FieldNums = Microsoft.VisualBasic.Split(OptionGet("DB_Notizen_Datei"), ",")
        Else
            FieldNums = Microsoft.VisualBasic.Split(OptionGet("DB_Notizen_Tabelle"), ",")
        End If
        ReDim MemberFields(UBound(FieldNums) - 1, 1)

        If UBound(FieldNums) > 0 Then
            For nf = 0 To UBound(FieldNums)
                ' Val reads the leading digits. Numbers outside 0 to CFieldCount-1 are skipped,
                ' leaving both cells of that row as Nothing.
                FieldNum = Val(FieldNums(nf))
                If FieldNum >= 0 And FieldNum < CFieldCount Then
                    FieldName = rst.Fields(FieldNum).Name
                    MemberFields(nf, 0) = FieldName
                    FieldType = rst.Fields(FieldNum).Type
                    MemberFields(nf, 1) = DBFTypeFormat(FieldType)
                End If
            Next nf
        End If

        rst.Close()

        GetNotizenMitglFields = MemberFields

    End Function

    ''' <summary>
    ''' Returns a filter containing the REFDATE placeholder. Current means entry on or before
    ''' REFDATE and exit on or after it or NULL. Former means exit strictly before; future means
    ''' entry strictly after. Any other RefVal gives "". A member with no exit date and entry on or
    ''' before REFDATE matches only the current filter.
    ''' </summary>
    Friend Function DBRefDate(ByVal RefVal As Short)
        'liefert den SQL-String zum Filtern der aktuellen Mitbglieder zum Referenzzeitpunkt
        'Wenn Server verwendet wird, dann wird der von den SQL-Parametern abhängige Wert angegeben.
        'RefVal
        '0 = alle
        '1 = aktuelle
        '2 = ehemalige
        '3 = künfitige

        Dim retString As String = ""
        Select Case RefVal
            Case 1
                retString = "(([" & KEYFIELDNAMES(KF_EIN) & "]<=REFDATE) AND ([" & KEYFIELDNAMES(KF_AUS) & "]>=REFDATE OR [" & KEYFIELDNAMES(KF_AUS) & "] IS NULL))"
            Case 2
                retString = "([" & KEYFIELDNAMES(KF_AUS) & "]<REFDATE)"
            Case 3
                retString = "([" & KEYFIELDNAMES(KF_EIN) & "]>REFDATE)"
        End Select
        ' GetQueryPart searches for this exact string. Its matches only work for queries built
        ' under the same GloServerSelected setting.
        If GloServerSelected Then retString = QueryConvert(retString, True)
        DBRefDate = retString
    End Function
    ''' <summary>
    ''' On the server the placeholder becomes the refdate() call; otherwise it becomes the
    ''' GloRefDateAccess text. Only upper-case REFDATE is replaced.
    ''' </summary>
    Friend Function QueryReplaceRefdate(ByVal Query As String) As String
        'Ersetzt REFDATE im übergebenen String

        If GloServerSelected Then
            If InStr(Query, "REFDATE") > 0 Then
                Query = Query.Replace("REFDATE", "refdate()")
            End If
        Else
            Query = Query.Replace("REFDATE", GloRefDateAccess)
        End If
        QueryReplaceRefdate = Query

    End Function
    Private Function QueryWithAllFields(ByVal Q As String) As String
        'ersetzt alle Felder in der Abfrage durch * für export-query
        Dim i As Short

        ' The query is cut at the first FROM, either all upper or all lower case, and everything
        ' from there on is kept behind "SELECT *".
        i = InStr(Q, "FROM")
        If i = 0 Then i = InStr(Q, "from")
        QueryWithAllFields = "SELECT * " & Mid(Q, i)
    End Function
    ''' <summary>
    ''' The query is normalised, then WHERE and ORDER BY are located in an upper-case copy, so
    ''' keywords match in any case. Slices are taken from the original text. Example: in "SELECT *
    ''' FROM T WHERE x=1 ORDER BY ab", WHERE is at 17 and ORDER BY at 27, so "W" takes Mid(Q, 23, 4)
    ''' = "x=1 ", trimmed to "x=1".
    ''' </summary>
    Friend Function GetQueryPart(ByVal Q As String, ByVal Part As String) As String
        'Query-Teilstring wird isoliert und übergeben
        ' S = SELECT bereich
        ' W = WHERE bereich (incl. REFDATE)
        ' R = REFDATE Wert (1..3)
        ' A = Auswahl WHERE ohne REFERENCE
        ' O = ORDER BY bereich


        Dim qp1, qp3, qp4 As Short
        Dim sqps As String
        Dim ref As Short = 0
        Dim Source As String = ""

        GetQueryPart = ""
        If Q <> "" Then

            Q = Trim(StripCrLf(Q))
            If Microsoft.VisualBasic.Right(Q, 1) = ";" Then
                Q = Microsoft.VisualBasic.Left(Q, Microsoft.VisualBasic.Len(Q) - 1)
            End If

            Source = Microsoft.VisualBasic.UCase(Q) 'auch alle internen Werte werden in upper-Case verglichen
            qp1 = InStr(Source, "WHERE")
            qp3 = InStr(Source, "ORDER BY")
            ' Without ORDER BY, qp3 points one past the end, so the WHERE slice runs to the end of
            ' the query.
            If qp3 = 0 Then qp3 = Microsoft.VisualBasic.Len(Q) + 1

            Select Case Part
                Case "S"
                    ' "S" returns the text before WHERE, minus the separating space; without WHERE
                    ' it returns the text before ORDER BY.
                    If qp1 > 2 Then
                        GetQueryPart = Microsoft.VisualBasic.Left(Q, qp1 - 2)
                    Else
                        If qp3 > 0 Then
                            GetQueryPart = Left(Q, qp3 - 2)
                        Else
                            GetQueryPart = Q
                        End If
                    End If
                Case "W", "R", "A"
                    If qp1 > 2 Then
                        GetQueryPart = Microsoft.VisualBasic.Mid(Q, qp1 + 6, qp3 - qp1 - 6)
                    End If
                Case "O"
                    If qp3 + 9 < Microsoft.VisualBasic.Len(Q) Then
                        GetQueryPart = Microsoft.VisualBasic.Mid(Q, qp3 + 9)
                    End If
            End Select

            ' "R" and "A" look for each DBRefDate filter anywhere in the WHERE text, but cut it
            ' from the front. This relies on the filter leading the clause, as GetMGSelectedQuery
            ' builds it. The match is case-sensitive against the original text. A later filter
            ' overrides an earlier match.
            If Part = "R" Or Part = "A" Then
                sqps = GetQueryPart
                If InStr(GetQueryPart, DBRefDate(1)) > 0 Then
                    ref = 1
                    sqps = Microsoft.VisualBasic.Mid(GetQueryPart, Microsoft.VisualBasic.Len(DBRefDate(1)) + 1)
                End If
                If InStr(GetQueryPart, DBRefDate(2)) > 0 Then
                    ref = 2
                    sqps = Microsoft.VisualBasic.Mid(GetQueryPart, Microsoft.VisualBasic.Len(DBRefDate(2)) + 1)
                End If
                If InStr(GetQueryPart, DBRefDate(3)) > 0 Then
                    ref = 3
                    sqps = Microsoft.VisualBasic.Mid(GetQueryPart, Microsoft.VisualBasic.Len(DBRefDate(3)) + 1)
                End If
                qp4 = InStr(sqps, "AND")
                ' Only an AND within the first two characters after the filter is removed, so an
                ' AND inside the user's own condition is kept.
                If qp4 > 0 And qp4 < 3 Then
                    sqps = Microsoft.VisualBasic.Mid(sqps, qp4 + 3)
                End If
                If Part = "R" Then
                    ' "R" yields 0 to 3 as text, and 0 when no filter matched.
                    GetQueryPart = ref
                Else
                    GetQueryPart = sqps
                End If
            End If
        End If

        GetQueryPart = Trim(GetQueryPart)
        ' "keine" is the sentinel for an empty part, and callers compare against it. A WHERE
        ' holding only the reference filter therefore gives "keine" for "A".
        If GetQueryPart = "" Then GetQueryPart = "keine"
    End Function

    ''' <summary>
    ''' Builds a summary such as "Referenz: Aktuelle  Auswahl: keine  Sortierung: …" from the
    ''' query's parts. The parts are separated by two spaces, or by line breaks when MultiLine is
    ''' set.
    ''' </summary>
    Friend Function GetQueryMG_Analyse(ByVal Q As String, Optional ByVal MultiLine As Boolean = False)
        Dim SortString, AuswahlString As String
        Dim Referenz As Short

        SortString = GetQueryPart(Q, "O")
        Referenz = Val(GetQueryPart(Q, "R"))
        AuswahlString = GetQueryPart(Q, "A")
        If AuswahlString = "" Then AuswahlString = "keine"
        If SortString = "" Then SortString = "keine"
        GetQueryMG_Analyse = "Referenz: " & GetRefLongText(Referenz)
        If MultiLine = True Then
            GetQueryMG_Analyse = GetQueryMG_Analyse & vbCrLf
        Else
            GetQueryMG_Analyse = GetQueryMG_Analyse & "  "
        End If
        GetQueryMG_Analyse = GetQueryMG_Analyse & "Auswahl: " & AuswahlString
        If MultiLine = True Then
            GetQueryMG_Analyse = GetQueryMG_Analyse & vbCrLf
        Else
            GetQueryMG_Analyse = GetQueryMG_Analyse & "  "
        End If
        GetQueryMG_Analyse = GetQueryMG_Analyse & "Sortierung: " & SortString
        If Len(GetQueryMG_Analyse) = 256 Then
            GetQueryMG_Analyse = "Keine Anzeige möglich!"
        End If
    End Function

    ''' <summary>
    ''' Same as the member summary but without a sort part. The "R" text is converted implicitly to
    ''' the Short parameter of GetRefLongText.
    ''' </summary>
    Friend Function GetQueryNZ_Analyse(ByVal Q As String, Optional ByVal MultiLine As Boolean = False)
        Dim AuswahlString As String
        Dim Referenz As String

        Referenz = GetQueryPart(Q, "R")
        AuswahlString = GetQueryPart(Q, "A")
        If AuswahlString = "" Then AuswahlString = "keine"
        GetQueryNZ_Analyse = "Referenz: " & GetRefLongText(Referenz)
        If MultiLine = True Then
            GetQueryNZ_Analyse = GetQueryNZ_Analyse & vbCrLf
        Else
            GetQueryNZ_Analyse = GetQueryNZ_Analyse & "  "
        End If
        GetQueryNZ_Analyse = GetQueryNZ_Analyse & "Auswahl: " & AuswahlString
        If Len(GetQueryNZ_Analyse) = 256 Then
            GetQueryNZ_Analyse = "Keine Anzeige möglich!"
        End If
    End Function
    ''' <summary>
    ''' Codes outside 0 to 3 give an empty string.
    ''' </summary>
    Private Function GetRefLongText(ByVal Ref As Short) As String
        'langtext zum Referenzwert
        Dim RefInfo As String

        RefInfo = ""
        Select Case Ref
            Case 0
                RefInfo = "Alle"
            Case 1
                RefInfo = "Aktuelle"
            Case 2
                RefInfo = "Ehemalige"
            Case 3
                RefInfo = "Künftige"
        End Select
        GetRefLongText = RefInfo
    End Function

    ''' <summary>
    ''' Joins Kassenbuch to Abschnitt, Konto and Position, showing their NameI values. With
    ''' PlusSteuer, tax is taken out of the gross amount: Betrag 119 at Steuersatz 19 gives
    ''' 119*19/119 = 19 tax and Netto 100. Code 6 returns a prefix ending in "Kassenbuch.[ID]=" for
    ''' the caller to append an ID. Codes without a case keep GloKBQueryOpen.
    ''' </summary>
    Friend Function GetKBSelectedQuery(ByRef Referenz As Short, Optional ByVal PlusSteuer As Boolean = True) As String
        'übergibt Selected-Query für Kassenbuch
        'Referenz: siehe Sub GetKBSelected
        Dim PPQuery As String
        Dim SString, Wherestring, OrderStr As String
        Dim Abschnitt As Integer

        PPQuery = GloKBQueryOpen
        Wherestring = " WHERE "
        OrderStr = " ORDER BY "
        SString = "SELECT Kassenbuch.[ID], Abschnitt.[NameI] AS [Abschnitt], Kassenbuch.[Folge], Kassenbuch.[Datum], " & "[Position]" & ".[NameI] AS [Position], Kassenbuch.[Verwendungszweck], Kassenbuch.[MNr], Kassenbuch.[GNr], "
        If PlusSteuer Then
            SString = SString & "Steuersatz, Betrag * (Steuersatz / (100 + Steuersatz)) As Steuer, Betrag - "
            If GloServerSelected Then
                ' On the server, Netto refers to the Steuer alias of the same row through a scalar
                ' subselect. The ADODB path names the alias directly.
                SString = SString & "(SELECT Steuer)"
            Else
                SString = SString & "Steuer"
            End If
            SString = SString & " AS Netto, "
        End If
        SString = SString & "Kassenbuch.[Betrag], Konto.[NameI] As [Konto], Kassenbuch.[Auszugsnummer] FROM " _
        & "[Position]" & " RIGHT JOIN (" & "[Konto]" & " RIGHT JOIN (" & "[Abschnitt]" _
        & " RIGHT JOIN Kassenbuch On Abschnitt.[ID] = Kassenbuch.[Abschnitt]) On Konto.[ID] = Kassenbuch.[Konto]) On " & "[Position]" & ".[ID] = Kassenbuch.[Position]"
        Select Case Referenz
            Case 0
                PPQuery = SString & OrderStr & "[Abschnitt], [Folge]"
            Case 1
                PPQuery = SString & Wherestring & "[Abschnitt]=" & GloKBAbschnitt & OrderStr & "[Folge];"
            Case 2, 3    'Select previous or next Section
                ' Referenz is passed ByRef into a String parameter, so the caller's value comes
                ' back as -2 or -3 at either end of the list. In that case the current section is
                ' queried again.
                Abschnitt = GetKBMoveAbschnitt(Referenz)
                If Abschnitt >= 0 Then PPQuery = SString & Wherestring & "[Abschnitt]=" & Abschnitt & OrderStr & "[Folge];"
            Case 4
                PPQuery = GloKBQuery
            Case 5
                PPQuery = GloKBFvQuery
            Case 6
                PPQuery = SString & Wherestring & "Kassenbuch.[ID]="
        End Select

        If GloServerSelected Then
            PPQuery = QueryConvert(PPQuery, True)
        End If

        GetKBSelectedQuery = PPQuery

    End Function

    ''' <summary>
    ''' Reads the section ID after "[Abschnitt]=" in the WHERE of GloKBQueryOpen. That ID must be
    ''' the last thing in the clause, because everything after it is converted to Integer. Without
    ''' the bracketed form, GloKBAbschnitt is returned unchanged. Moving is done by name: the
    ''' sections are reopened sorted by NameI, so previous and next follow alphabetical order rather
    ''' than IDs.
    ''' </summary>
    Private Function GetKBMoveAbschnitt(ByRef Referenz As String) As Integer
        'Bestimmung des Abschnittes +1/-1 des aktuellen Query-Abschnitts
        '-2 bzw. -3 für Referenz wird zurückgegeben, wenn über das Ende des Bereichs hinausgegangen wird.

        Dim Abschnitt As Integer
        Dim Abschnittsname As String = ""
        Dim EndeBereich As Short
        Dim Where As String = ""

        GetKBMoveAbschnitt = GloKBAbschnitt
        If Referenz = 2 Or Referenz = 3 Then
            Where = GetQueryPart(GloKBQueryOpen, "W")
            EndeBereich = InStr(Where, "[Abschnitt]=")
            If EndeBereich > 0 Then
                Abschnitt = Mid(Where, EndeBereich + 12)
                Dim rst1 = New ADODB.Recordset
                DBOpenADODBRecordSet(False, GloADOConn, rst1, "Select * FROM Abschnitt", False)
                GetKBMoveAbschnitt = Abschnitt
                Abschnittsname = ID_to_Name(rst1, Abschnitt)
                rst1.Close()
                DBOpenADODBRecordSet(False, GloADOConn, rst1, "Select * FROM Abschnitt ORDER BY [NameI]", False)
                rst1.Find("NameI = '" & Abschnittsname & "'") 'Achtung: Suchfeldname wird in ' eingerahmt!!!
                If Referenz = 2 And Not rst1.BOF Then rst1.MovePrevious()
                If Referenz = 3 And Not rst1.EOF Then rst1.MoveNext()
                ' Stepping past either end leaves the recordset at BOF or EOF. Referenz is then
                ' marked negative, and the current section ID set earlier stays the result.
                If rst1.BOF Then Referenz = -2
                If rst1.EOF Then Referenz = -3
                If Referenz > 0 Then
                    ' The first column is taken as the section ID.
                    GetKBMoveAbschnitt = rst1.Fields(0).Value
                End If
                rst1.Close()
            End If
        End If
    End Function

    ''' <summary>
    ''' Toward the server, brackets become backticks first. That order lets the two LIKE patterns be
    ''' found afterwards: "LIKE '[ ,1-9]%'" turns into "LIKE '` ,1-9`%'" and then into "REGEXP '[
    ''' ,1-9]*'". NOW and REFDATE are replaced wherever they appear, case-sensitively.
    ''' </summary>
    Friend Function QueryConvert(ByVal Query As String, ByVal Acc2Server As Boolean) As String
        'Konvertiert in der angegebenen Richtung (SErver(true) <-> Access(false))
        Const LeftDelimAccess = "["
        Const RightDelimAccess = "]"
        Const LeftDelimServer = "`"
        Const RightDelimServer = "`"

        Dim i As Integer
        Dim tc As String

        Dim isleft As Boolean = True

        QueryConvert = ""
        If Acc2Server Then
            QueryConvert = Query.Replace(LeftDelimAccess, LeftDelimServer)
            QueryConvert = QueryConvert.Replace(RightDelimAccess, RightDelimServer)
            QueryConvert = QueryConvert.Replace("NOW", "CURDATE()")
            QueryConvert = QueryConvert.Replace("REFDATE", "refdate()")
            QueryConvert = QueryConvert.Replace("LIKE '` ,1-9`%'", "REGEXP '[ ,1-9]*'")
            QueryConvert = QueryConvert.Replace("LIKE '`! ,1-9`%'", "NOT REGEXP '[ ,1-9]*'")
        Else
            ' Backticks are mapped alternately to [ and ], so they must come in pairs: "`Name`"
            ' becomes "[Name]".
            For i = 1 To Len(Query)
                tc = Mid(Query, i, 1)
                If tc = LeftDelimServer Then
                    If isleft Then
                        QueryConvert = QueryConvert & LeftDelimAccess
                    Else
                        QueryConvert = QueryConvert & RightDelimAccess
                    End If
                    isleft = Not isleft
                Else
                    QueryConvert = QueryConvert & tc
                End If
            Next i
            QueryConvert = QueryConvert.Replace("curdate()", "NOW")
            QueryConvert = QueryConvert.Replace("[Refdate]()", "REFDATE")
        End If
    End Function

    ''' <summary>
    ''' Every variant is limited to section GloKBAbschnitt. Art 1 lists position names and Art 2
    ''' adds the ID and HPlan0 to HPlan2, both in Folge order. Any other Art gives an empty string.
    ''' </summary>
    Friend Function GetQueryHP(ByVal Art As Short) As String
        'liefert die passende Selected-Query für das Haushaltsplanmodul
        'Art: 0=Originalquery
        '1 = Select für erste Combobox
        '2 = Tablenase für Create Select Query

        Dim PPQuery As String

        PPQuery = ""
        Select Case Art
            Case 0
                PPQuery = "SELECT * FROM Haushaltsplan WHERE [Abschnitt]=" & GloKBAbschnitt
            Case 1
                PPQuery = "SELECT [Position].NameI AS [Position] FROM [Position] RIGHT JOIN Haushaltsplan ON [Position].[ID] = Haushaltsplan.[Position] WHERE Haushaltsplan.[Abschnitt]=" & GloKBAbschnitt & " ORDER BY Haushaltsplan.[Folge];"
            Case 2
                PPQuery = "SELECT [Position].[ID], [Position].[NameI] AS [Position], Haushaltsplan.[HPlan0], Haushaltsplan.[HPlan1], Haushaltsplan.[HPlan2] FROM [Position] RIGHT JOIN Haushaltsplan ON [Position].[ID] = Haushaltsplan.[Position] WHERE Haushaltsplan.[Abschnitt]=" & GloKBAbschnitt & " ORDER BY Haushaltsplan.[Folge];"
        End Select

        If GloServerSelected Then
            PPQuery = QueryConvert(PPQuery, True)
        End If

        GetQueryHP = PPQuery
    End Function

End Module
