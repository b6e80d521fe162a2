Imports System.Net.Mail
Imports System.Data.SqlClient
Imports ADODB


Imports MySql.Data
Imports MySql.Data.MySqlClient

Partial Module Module1

    ''' <summary>
    ''' Builds account-plan queries for the current cash-book section GloKBAbschnitt, which is
    ''' inserted as a bare number. Art 0 returns the raw plan rows, 1 only the account names, and 2
    ''' the names with bank code and account number. Any other Art leaves the query empty.
    ''' </summary>
    Friend Function GetQueryKO(ByVal Art As Short) As String
        Dim MyQuery As String = ""
        Select Case Art
            Case 0
                MyQuery = "SELECT * FROM Kontenplan WHERE [Abschnitt]=" & GloKBAbschnitt
            Case 1
                ' The RIGHT JOIN keeps every plan row even when no Konto row matches its Konto ID,
                ' so such rows come back with NULL columns. Folge fixes the display order.
                MyQuery = "SELECT Konto.[NameI] AS [Konto] " &
                    "FROM Konto RIGHT JOIN Kontenplan ON Konto.[ID] = Kontenplan.[Konto] " &
                    "WHERE Kontenplan.[Abschnitt]=" & GloKBAbschnitt & " ORDER BY Kontenplan.[Folge];"
            Case 2
                MyQuery = "SELECT Konto.[ID], Konto.[NameI] AS [Konto], Konto.[Bankleitzahl], Konto.[Kontonummer] "
                MyQuery = MyQuery & "FROM Konto RIGHT JOIN Kontenplan ON Konto.[ID] = Kontenplan.[Konto] "
                MyQuery = MyQuery & "WHERE Kontenplan.Abschnitt=" & GloKBAbschnitt & " ORDER BY Kontenplan.Folge;"
        End Select

        If GloServerSelected Then MyQuery = QueryConvert(MyQuery, True)

        Return MyQuery
    End Function

    ''' <summary>
    ''' Builds a member selection for direct-debit runs: members who joined on or before REFDATE and
    ''' had not left before it, narrowed by payment type QArt and sorted by surname and first name.
    ''' REFDATE stays as literal text in the returned query.
    ''' </summary>
    Friend Function GetQuerySEPA(ByVal QArt As Short, ByVal ZArt As String, ByVal FName As String,
                                 Optional ByVal TableName As String = "Mitglieder") As String

        Dim MitgliedszahlungArt As String = ""
        Dim FNameBetrag As String
        Dim FNameAnzahl As String
        Dim FNameExpr As String

        ' An FName ending in KEYBTG & "/" & KEYKTO names a pair of fields. The last seven
        ' characters are cut off, then the prefix plus KEYBTG becomes the amount field and the
        ' prefix plus KEYKTO the count field.
        If Microsoft.VisualBasic.Right(FName, 7) = KEYBTG & "/" & KEYKTO Then
            FName = Microsoft.VisualBasic.Left(FName, Len(FName) - 7)
            FNameBetrag = "[" & FName & KEYBTG & "]"
            FNameAnzahl = "[" & FName & KEYKTO & "]"
        Else
            FNameBetrag = ""
            FNameAnzahl = "[" & FName & "]"
            ' Without an amount field the amount test of case 2 cannot be built, so case 2 runs as
            ' case 4, which tests the count field alone.
            If QArt = 2 Then QArt = 4
        End If

        Dim MyQuery As String = "SELECT * FROM " & TableName & " WHERE ([" & KEYFIELDNAMES(KF_EIN) & "] <= REFDATE " _
                              & " AND ([" & KEYFIELDNAMES(KF_AUS) & "] >= REFDATE " _
                              & " OR [" & KEYFIELDNAMES(KF_AUS) & "] IS NULL))"

        '-- Art der Zahlung
        Dim ZahlenKriterium As String
        ' ZArt sets the pattern for the first character of the payment field. "#" allows space,
        ' comma or 1 to 9. A numeric ZArt such as "03" becomes "3": Val gives 3, and Trim removes
        ' the leading space Str adds. Any other text is used unchanged. Each pattern then gets a
        ' trailing % wildcard, for example '3%'.
        If ZArt = "#" Then
            ZahlenKriterium = "[ ,1-9]"
        ElseIf Val(ZArt) > 0 Then
            ZahlenKriterium = Trim(Str(Val(ZArt)))
        Else
            ZahlenKriterium = ZArt
        End If
        ZahlenKriterium = "'" & ZahlenKriterium & "%'"

        FNameExpr = "[IBAN] IS NOT NULL AND [BIC] IS NOT NULL"
        If GloKeyF(KF_ZHL) > 0 Then
            FNameExpr = "(" & FNameExpr & " OR [" & KEYFIELDNAMES(KF_ZHL) & "] IS NOT NULL)"
        End If

        Select Case QArt
            Case 0
                ' Case 0 takes members whose payment field starts with space, comma or 1 to 9.
                ' Case 1 takes the rest, including NULL.
                MitgliedszahlungArt = "([" & KEYFIELDNAMES(KF_ZAH) & "] LIKE '[ ,1-9]%')"
            Case 1
                MitgliedszahlungArt = "(([" & KEYFIELDNAMES(KF_ZAH) & "] IS NULL) " &
                    "OR ([" & KEYFIELDNAMES(KF_ZAH) & "] LIKE '[! ,1-9]%'))"
            Case 2      'SEPA-Bankeinzug New Dec13: ohne Onetimid-Change
                ' Cases 2 to 4 all require a negative count field. Case 2 also needs a positive
                ' amount and the ZArt pattern. Case 3 needs an empty or non-matching payment
                ' field. Case 4 uses the ZArt pattern alone.
                MitgliedszahlungArt = "(" & FNameBetrag & " > 0 AND " & FNameAnzahl _
                    & " < 0 AND [" & KEYFIELDNAMES(KF_ZAH) & "] LIKE " & ZahlenKriterium & ")"
            Case 3      'Bankeinzug keinesepa-Mitglied New Dec13
                MitgliedszahlungArt = "(" & FNameAnzahl & " < 0 AND (([" & KEYFIELDNAMES(KF_ZAH) _
                                      & "] IS NULL) OR ([" & KEYFIELDNAMES(KF_ZAH) & "] LIKE '[! ,1-9]%')))"
            Case 4      'SEPA-Bankeinzug New Dec13
                MitgliedszahlungArt = "(" & FNameAnzahl & " < 0 AND [" & KEYFIELDNAMES(KF_ZAH) _
                                & "] LIKE  " & ZahlenKriterium & ")"

            Case 5
                ' Without the KF_ZHL key field case 5 adds no filter, so all current members are
                ' returned; unknown QArt values behave the same.
                If GloKeyF(KF_ZHL) > 0 Then MitgliedszahlungArt = "NOT " & KEYFIELDNAMES(KF_ZHL) & " IS NULL"
        End Select

        If MitgliedszahlungArt <> "" Then MyQuery = MyQuery & " AND " & MitgliedszahlungArt

        MyQuery = MyQuery & " ORDER BY [" & KEYFIELDNAMES(KF_NAC) & "],[" & KEYFIELDNAMES(KF_VOR) & "];"
        Return MyQuery
    End Function

    ''' <summary>
    ''' Builds the meter-billing query for the stored billing date GloAbrechnungsdatum, joined to
    ''' members by ZMNr. If no billing has been chosen, it tells the user and returns an empty
    ''' string.
    ''' </summary>
    Friend Function GetQueryZähler(ByVal PlusMglFields As String) As String
        Dim Q As String = "SELECT "
        Dim FieldlisteMgl As String = "MNr, " & KEYFIELDNAMES(KF_NAC) & ", " & KEYFIELDNAMES(KF_VOR)
        Dim QMgl As String = ""

        ' The KF_ANR field is listed only when DBFieldNumFromName finds it, so databases without
        ' that field still get a valid column list.
        If DBFieldNumFromName(KEYFIELDNAMES(KF_ANR)) > 0 Then QMgl = ", " & KEYFIELDNAMES(KF_ANR)
        QMgl = QMgl & ", " & KEYFIELDNAMES(KF_STR) & ", " & KEYFIELDNAMES(KF_PLZ) & ", " & KEYFIELDNAMES(KF_ORT)
        If GloAbrechnungsdatum = "" Then
            MessageBox.Show("Bitte wählen Sie eine gespeicherte Abrechnung aus.",
                "Zählerabrechnung drucken", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return ""
        End If

        ' "+" adds the address fields and "++" takes every member column. Anything else lists only
        ' the number and the names. The meter columns always follow.
        Select Case PlusMglFields
            Case "+"
                Q = Q & FieldlisteMgl & QMgl
            Case "++"
                Q = Q & "Mitglieder.*"
            Case Else
                Q = Q & FieldlisteMgl
        End Select

        ' The LEFT JOIN keeps readings whose ZMNr has no member. Single quotes in the date are
        ' doubled so the literal stays closed.
        Q = Q & ", Zählerabrechnung.* " _
                & "FROM Zählerabrechnung LEFT JOIN Mitglieder ON Zählerabrechnung.ZMNr = Mitglieder.MNr " _
                & "WHERE Zählerabrechnung.Datum = '" & Replace(GloAbrechnungsdatum, "'", "''") _
                & "' ORDER BY " & KEYFIELDNAMES(KF_NAC) & "," & KEYFIELDNAMES(KF_VOR) & ", Zählertyp, StandNeu;"

        Return Q
    End Function

    ''' <summary>
    ''' Turns a query into readable text for headlines. It removes brackets, line breaks and a
    ''' trailing semicolon, replaces IDs with names, and returns the WHERE and ORDER BY parts as
    ''' "Auswahl" and "Sortierung".
    ''' </summary>
    Friend Function GetQueryKB_Analyse(ByVal Q As String) As String
        Dim AnalyseText As String = ""
        Dim p1, p2, IDx, Len_IDx As Short
        Dim sel, ord As String
        Dim rs As New ADODB.Recordset

        Q = Trim(StripCrLf(Q))
        Q = Q.Replace("[", "")
        Q = Q.Replace("]", "")
        If Microsoft.VisualBasic.Right(Q, 1) = ";" Then Q = Microsoft.VisualBasic.Left(Q, Len(Q) - 1)

        ' Only the first "Abschnitt=" is resolved. Val reads up to six characters after it, and
        ' only the digits of that number are replaced. For "Abschnitt=12 ORDER", IDx is 12 and
        ' Len_IDx is 2, so the name from ID_to_Name takes the place of "12". Position and Konto
        ' are handled the same way below.
        p1 = InStr(Q, "Abschnitt=")
        If p1 > 0 Then
            IDx = Val(Mid(Q, p1 + 10, 6))
            Len_IDx = Len(Trim(Str(IDx)))
            DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT * FROM Abschnitt", False)
            Q = Microsoft.VisualBasic.Left(Q, p1 + 9) & ID_to_Name(rs, IDx) & Mid(Q, p1 + 10 + Len_IDx)
            rs.Close()
        End If

        p1 = InStr(Q, "Position=")
        If p1 > 0 Then
            IDx = Val(Mid(Q, p1 + 9, 6))
            Len_IDx = Len(Trim(Str(IDx)))
            DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT * FROM [Position]", False)
            Q = Microsoft.VisualBasic.Left(Q, p1 + 8) & ID_to_Name(rs, IDx) & Mid(Q, p1 + 9 + Len_IDx)
            rs.Close()
        End If

        p1 = InStr(Q, "Konto=")
        If p1 > 0 Then
            IDx = Val(Mid(Q, p1 + 6, 6))
            Len_IDx = Len(Trim(Str(IDx)))
            DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT * FROM Konto", False)
            Q = Microsoft.VisualBasic.Left(Q, p1 + 5) & ID_to_Name(rs, IDx) & Mid(Q, p1 + 6 + Len_IDx)
            rs.Close()
        End If

        ' sel runs from after "WHERE " up to ORDER, or to the end when there is no ORDER. ord
        ' starts after the nine characters "ORDER BY ". Either one becomes "keine" when missing,
        ' the word QuerySyntheseDB tests for.
        p1 = InStr(Q, "WHERE")
        p2 = InStr(Q, "ORDER")
        If p2 = 0 Then p2 = Len(Q) + 1

        If p1 = 0 Then
            sel = "keine"
        Else
            sel = Mid(Q, p1 + 6, p2 - p1 - 6)
        End If

        If p2 + 9 < Len(Q) Then
            ord = Mid(Q, p2 + 9)
        Else
            ord = "keine"
        End If

        AnalyseText = AnalyseText & StripCrLf("Auswahl: " & sel & "   Sortierung: " & ord)
        If Len(Q) = 256 Then AnalyseText = "Keine Anzeige möglich!"
        Return AnalyseText
    End Function

    ''' <summary>
    ''' Reassembles a query from a SELECT part, a reference-date condition from DBRefDate chosen by
    ''' PartRefdate 1 to 3, a filter and a sort order. A PartWhere of "keine" adds no filter, and a
    ''' PartOrder of "" or "keine" adds no ORDER BY.
    ''' </summary>
    Friend Function QuerySyntheseDB(ByVal PartSelect As String, ByVal PartRefdate As Short,
                           ByVal PartWhere As String, ByVal PartOrder As String) As String
        Dim Q As String = PartSelect
        If PartRefdate > 0 Then
            Q = Q & " WHERE "    'Select * From Mitglieder Where
            Select Case PartRefdate
                Case 1
                    Q = Q & DBRefDate(1)
                Case 2
                    Q = Q & DBRefDate(2)
                Case 3
                    Q = Q & DBRefDate(3)
            End Select
        End If

        If PartWhere <> "keine" Then
            ' The filter is joined with WHERE when no date condition came first, and with AND
            ' otherwise.
            If PartRefdate = 0 Then
                Q = Q & " WHERE "    'Select * From Mitglieder Where
            Else
                Q = Q & " AND "
            End If
            Q = Q & PartWhere
        End If

        If PartOrder <> "" And PartOrder <> "keine" Then
            Q = Q & " ORDER BY " & PartOrder
        End If

        Return Q
    End Function

    ''' <summary>
    ''' Builds an SQL expression that rounds a field down to a multiple of Diff for grouping. For a
    ''' numeric or text field and Diff 10 it yields "([FName]\10)*10", so 37 becomes 30. For a date
    ''' field it rounds the year, so 1987 becomes 1980. Other field types return just "[FName]".
    ''' Diff must not be zero.
    ''' </summary>
    Friend Function AddDiffToField(ByVal FName As String, ByVal Diff As Short) As String
        Dim FNameExpr As String = "[" & FName & "]"
        Dim DivOp As String = "\"
        ' Integer division is written "\" by default and " DIV " on a server connection.
        If GloServerSelected Then DivOp = " DIV "
        DivOp = DivOp & Diff & ")*" & Diff
        Dim FType As String = GetFieldType(FName)

        Select Case FType
            Case "D"
                FNameExpr = "(YEAR(" & FName & ")" & DivOp
            Case "N", "C"
                FNameExpr = "([" & FName & "]" & DivOp
        End Select

        If GloServerSelected Then FNameExpr = QueryConvert(FNameExpr, True)

        Return FNameExpr
    End Function

End Module
