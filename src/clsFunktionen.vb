' Evaluates user-written field calculations of the form "Target := expression", stored in column 2
' of table Funktionen, and writes each result into a field of a Mitglieder record.
' RunFktnsOnRecords walks all members and calls RunFktnsOnRecord, which loads the definitions
' ordered by Folge and passes each one to FunktionOnRecord. FunktionOnRecord finds the target
' field, gets the value from FunktionResult and writes it either through an SQL UPDATE or through
' the recordset. FunktionResult is an operator-precedence parser: GetToken scans the text with a
' static position that GetToken(-1) must reset first, StackOperations works on the shared operand
' and operator stacks, and a digit table picks each step. ErrorMessage reads the scanner position
' left by the last parse, so it must run before the next one, and GloTraceFunction turns on a step
' log in GloTraceContent.
Option Explicit On

Imports ADODB
Imports System.Math

Public Class clsFunktionen
    '** Verwaltet die Macro-Ausführung.

#Region "Membervariablen"

    ''' <summary>
    ''' Operand stack of FunktionResult, rebuilt on each call. Slot 0 is never filled, the first
    ''' operand lands in slot 1, and when parsing ends slot 1 holds the result. Values are kept as
    ''' strings, so numbers, dates and text are told apart again at each operation.
    ''' </summary>
    Private DStack() As String
    ''' <summary>
    ''' Operator stack holding the codes GetToken returns: 1 to 12 for the delimiters and 13 to 23
    ''' for the named functions. Slot 0 stays 0 and slot 1 holds the bottom marker 24, pushed at the
    ''' start of each parse. GetToken also looks one slot below the top to see whether an operand is
    ''' the argument of WERT.
    ''' </summary>
    Private RStack() As Short
    ''' <summary>
    ''' Definitions from Funktionen, opened by OpenRSetFktn and closed by CloseRSetFktn. The
    ''' property getters and RunFktnsOnRecord share this one object, so each of them closes it
    ''' before returning. Column 2 holds the definition text.
    ''' </summary>
    Private adoRSetFktn As New Recordset 'ADO-Recordset
    '** wird bei Funktion Feldberechnung benötigt zum Zugriff auf das Feld
    '** zu dem die Funktion im Entwurf gehört.
    Private ZielValue As String
    '** Öffentliche Konstanten

    'Maximum der Funktions-Indizes +1
    Const UMAXIND As Short = 24

#End Region

#Region "Eigenschaften"

    '** Prüft, ob ein übergebener Feldname in einer Funktion verwendet wird
    Default Friend ReadOnly Property CheckFieldForFktn(ByVal FieldName As String) As Boolean
        Get
            '** Result
            Dim X_bln As Boolean

            'Funktionsdefinitionen öffnen
            OpenRSetFktn(True)

            '** Datenverwaltung definiert?
            If adoRSetFktn.RecordCount > 0 Then
                '** Funktions-Code abtesten
                Do
                    '** Ist der Feldname enthalten?
                    If InStr("" & adoRSetFktn.Fields(2).Value, FieldName, CompareMethod.Text) > 0 Then
                        ' The test is a case-insensitive substring search over the whole
                        ' definition text, target and expression alike, so a field "Ort" also
                        ' counts as used by a definition that only mentions "Ortsteil".
                        X_bln = True
                        Exit Do
                    End If
                    ' The Do...Loop Until tests EOF only after the first pass, which is why it is
                    ' wrapped in the RecordCount check; an empty table leaves the result False.
                    adoRSetFktn.MoveNext()
                Loop Until adoRSetFktn.EOF
            End If

            'Funktionsdefinitionen schließen
            CloseRSetFktn()

            '** Result
            CheckFieldForFktn = X_bln
        End Get
    End Property

    'Die Funktion wird ermittelt, die sich auf ein Feld FieldName bezieht
    Friend ReadOnly Property FunctionOfField(ByVal FieldName As String) As String
        Get
            '** Result
            Dim X_str As String = "", Bound_int As Short

            ' Target name of the definition under test, taken from the text left of ":=".
            Dim vr As String

            ' Set once a definition's target equals FieldName; X_str then still holds that
            ' definition's text.
            Dim gf As Boolean = False

            'Funktionsdefinitionen öffnen
            OpenRSetFktn(True)

            '** Datenverwaltung definiert?
            If adoRSetFktn.RecordCount > 0 Then

                '** Funktions-Code abtesten
                Do
                    '** Ist der Feldname enthalten?
                    X_str = "" & adoRSetFktn.Fields(2).Value
                    ' Definitions without ":=" have no target and are skipped.
                    Bound_int = InStr(X_str, ":=", CompareMethod.Text)
                    If Bound_int > 0 Then
                        '** ist das Feld mit eckigen Klammern versehen?
                        vr = Trim(Left(X_str, Bound_int - 1))
                        If Left(vr, 1) = "[" Then
                            ' Drops the first and last character, so "[Ort]" becomes "Ort". The
                            ' comparison below is a plain string equality, not a substring test as
                            ' in CheckFieldForFktn.
                            vr = Mid(vr, 2, Len(vr) - 2)
                        End If
                        '** Vergleich
                        If FieldName = vr Then
                            gf = True
                            ' Stops at the first match in Folge order, so when several definitions
                            ' target the same field, the earliest one is returned.
                            Exit Do
                        End If
                    End If
                    adoRSetFktn.MoveNext()
                Loop Until adoRSetFktn.EOF
            End If

            'Funktionsdefinitionen schließen
            CloseRSetFktn()

            '** Result
            If gf Then
                ' Returns the whole definition, including the target and ":=", in the form
                ' FunktionOnRecord and FunktionResult take.
                FunctionOfField = X_str
            Else
                FunctionOfField = ""
            End If
            Exit Property

        End Get
    End Property

#End Region


#Region "Funktionen und Methoden"

    ''' <summary>
    ''' Opens adoRSetFktn with the definitions whose Auto flag matches the argument, sorted by Folge
    ''' so that they run in a fixed sequence. Both property getters ask for the Auto=True set only.
    ''' </summary>
    Private Sub OpenRSetFktn(ByVal Auto As Boolean)
        '** Funktionen für Import/Export/Serienbrief-Felder aufnehmen lt. Start-Parameter Auto

        'Definitionsstring
        Dim Def As String

        '** Funktionen aufnehmen
        Def = "SELECT * FROM Funktionen WHERE Auto="
        ' The flag is written as -1 or 0, the numbers a database boolean holds for true and false.
        If Auto Then
            Def = Def & "-1"
        Else
            Def = Def & "0"
        End If
        Def = Def & " ORDER BY Folge"

        '** Funktionen laden
        DBOpenADODBRecordSet(True, GloADOConn, adoRSetFktn, Def, False)

    End Sub

    ''' <summary>
    ''' Counterpart of OpenRSetFktn; every method here that opens the shared recordset calls this
    ''' before it returns.
    ''' </summary>
    Private Sub CloseRSetFktn()

        'Recordset schließen
        adoRSetFktn.Close()

    End Sub

    ''' <summary>
    ''' Applies every stored definition of the given Auto kind, in Folge order, to the current row
    ''' of MitRSet without moving that row. FunktionOnRecord is called with EditField True, so a
    ''' missing ":=", an unknown target or a parse error passes silently here; only a failed field
    ''' write raises a dialog.
    ''' </summary>
    Friend Sub RunFktnsOnRecord(ByRef MitRSet As Recordset, ByVal Auto As Boolean)
        '** Funktionen für Import/Export-Felder aufnehmen

        OpenRSetFktn(Auto)

        '** Funktionen auftrennen und ausführen
        If adoRSetFktn.RecordCount > 0 Then
            Do Until adoRSetFktn.EOF
                ' Definitions with a NULL code column are skipped; an empty one is rejected by
                ' FunktionOnRecord.
                If Not adoRSetFktn.Fields(2).Value Is System.DBNull.Value Then
                    FunktionOnRecord(MitRSet, adoRSetFktn.Fields(2).Value, True)
                End If
                adoRSetFktn.MoveNext()
            Loop
        End If

        ' Closed after the loop so the next call can reopen the shared recordset.
        CloseRSetFktn()

    End Sub

    ''' <summary>
    ''' Runs all Auto=True definitions on every row of Mitglieder. The member count is taken first,
    ''' and the definitions are loaded here only to check that there are any. RunFktnsOnRecord then
    ''' reloads them for each member.
    ''' </summary>
    Friend Sub RunFktnsOnRecords()
        '** Funktionen für alle Mitglieder ausführen

        Dim MWIND_int As Short
        Dim C_int As Short
        Dim RSetFkt As New ADODB.Recordset 'Recordset-Variable
        Dim RSetMit As New ADODB.Recordset 'Recordset-Variable

        '** ermittle Anzahl der Datensätze
        DBOpenADODBRecordSet(False, GloADOConn, RSetMit, "SELECT * FROM Mitglieder", False)
        ' RecordCount gives the loop bound; the rows are stepped with MoveNext after each member
        ' rather than tested for EOF.
        MWIND_int = RSetMit.RecordCount
        ' No members: the recordset is closed and the definitions are never loaded.
        If MWIND_int = 0 Then
            RSetMit.Close()
            Exit Sub
        End If

        '** Funktionen laden
        DBOpenADODBRecordSet(True, GloADOConn, RSetFkt, "SELECT * FROM Funktionen WHERE Auto=True ORDER BY Folge", False)

        '** ist irgendwas erfasst?
        If RSetFkt.RecordCount > 0 Then

            '** Mitglieder ablaufen
            RSetMit.MoveFirst()
            ' With 3 members, for example, RunFktnsOnRecord runs three times, on rows 1, 2 and 3,
            ' each time on the current row of RSetMit.
            For C_int = 1 To MWIND_int
                RunFktnsOnRecord(RSetMit, True)
                RSetMit.MoveNext()
            Next C_int

        End If
        ' RSetFkt is closed on both paths, whether or not it held any definitions.
        RSetFkt.Close()

        '** Mitglieder-RSet schließen
        RSetMit.Close()


    End Sub

    ''' <summary>
    ''' Applies one definition "Target := expression" to the current row of MitRSet. Returns True
    ''' when the result was written or deliberately left unwritten, and refuses to work on a
    ''' read-only database, an empty definition or an empty recordset. XTokenFound carries the
    ''' outcome: 1 missing ":=", 2 target not found, 3 evaluated, 0 written, 5 write cancelled by
    ''' the user; 2 and 5 return False. With EditField False nothing is written, BANK and ORT are
    ''' left unevaluated, and failures are reported through ErrorMessage.
    ''' </summary>
    Friend Function FunktionOnRecord(ByRef MitRSet As Recordset, ByVal Funktion As String, Optional ByVal EditField As Boolean = True) As Boolean

        '** übernimmt Werte in das Satzobjekt MitRSet, die durch die Funktion "Funktion" berechnet worden sind
        ' Funktion = Feldname := pseudobasic-code
        '** der neue Wert für Feldname ist das Ergebnis der Funktion pseudobasic-code

        Dim F_int As Short
        Dim X_str As String
        Dim FName As String
        Dim ZFI As Short
        Dim XTokenFound As Short

        'Wenn Schreibgeschützt - Abbrechen
        If GloDBFileRO Then
            FunktionOnRecord = False
            Exit Function
        End If

        Dim Result_str As String = ""
        ' Picture folder from the options; a result written into the picture field is appended to
        ' it to test that the file exists.
        Dim BilderOrdner As String = PathNameLong(OptionGet("Ordner_Bilder"))

        '** empty-string?
        If Funktion = "" Then
            FunktionOnRecord = False
            Exit Function
        End If

        '** empty recordset?
        If MitRSet.RecordCount = 0 Then
            FunktionOnRecord = False
            Exit Function
        End If

        '** ermittle Zielfeld der Funktion
        GetToken(MitRSet, Funktion, -1, 0)
        ' Without ":=" there is no target: XTokenFound becomes 1, nothing is evaluated, and an
        ' error box appears only with EditField False.
        F_int = InStr(Funktion, ":=")
        If F_int = 0 Then
            XTokenFound = 1
        Else

            '** Zielfeld bestimmen
            FName = Trim(Left(Funktion, F_int - 1))
            '** ist das Feld mit eckigen Klammern versehen?
            If Left(FName, 1) = "[" Then
                ' "[Ort]" becomes "Ort", as in FunctionOfField.
                FName = Mid(FName, 2, Len(FName) - 2)
            End If
            '** Vergleich
            ZFI = MitRSet.Fields.Count - 1
            ' The field-name match is exact. The loop index plus 1 is stored so that 0 still means
            ' not found; a target in column 0, for example, gives 1.
            For F_int = 0 To ZFI
                If FName = MitRSet.Fields(F_int).Name Then
                    ' The target's current value is kept in ZielValue before evaluation, because
                    ' the BANK and ORT functions in StackOperations read it alongside their
                    ' argument.
                    ZielValue = "" & MitRSet.Fields(F_int).Value
                    '** id is to target Field
                    XTokenFound = F_int + 1
                    Exit For
                End If
            Next F_int

            '** if zielfeld not found
            If XTokenFound = 0 Then
                ' Unknown target: nothing is evaluated and the function returns False.
                XTokenFound = 2
            Else

                '** Funktion on Target field run
                XTokenFound = 3
                ' FunktionResult parses the same text again from ":=" on. EditField is passed on
                ' so that BANK and ORT are only evaluated when the value will be written.
                Result_str = FunktionResult(MitRSet, Funktion, EditField)

                '** Funktionsbeschränkung IBAN und BIC ergibt Nichts bei leerer Bankleitzahl
                If FName = "IBAN" Or FName = "BIC" Then
                    ' For IBAN and BIC targets an empty result leaves the stored value untouched
                    ' instead of clearing it.
                    If Result_str = "" Then
                        EditField = False
                    End If
                End If

                ' A Nothing result is not written, unlike "", which clears the field below.
                If Result_str Is Nothing Then
                    EditField = False
                End If

                If EditField Then

                    '** find Target field in Order to edit
                    XTokenFound = 2
                    ' Searches the target again to get its index; XTokenFound is set to 2 first so
                    ' that a miss would return False.
                    For F_int = 0 To MitRSet.Fields.Count - 1
                        If FName = MitRSet.Fields(F_int).Name Then

                            '** editable field found / start assignment
                            XTokenFound = 0

                            ' Runtime errors from here to On Error GoTo 0 do not stop the
                            ' function; Err is checked after the write and offers the user a
                            ' choice.
                            On Error Resume Next
                            '** Bilder-Ordner festhalten
                            '** möglicherweise Bildanzeige über die Funktion aufgerufen??
                            If F_int = GloKeyF(KF_BIL) Then
                                ' Dir returns "" when no file of that name exists in the picture
                                ' folder; the text "nicht gefunden" is then stored instead of the
                                ' path.
                                If Dir(BilderOrdner & Result_str) = "" Then
                                    Result_str = "nicht gefunden"
                                End If
                            End If

                            '** Server select database cursor
                            If GloServerSelected Then

                                ' The comma becomes the SQL decimal point for numeric fields.
                                Select Case MitRSet.Fields(F_int).Type
                                    ' For example "12,50" in a Double field is sent as '12.50'.
                                    Case DataTypeEnum.adSingle, DataTypeEnum.adDouble, DataTypeEnum.adCurrency, DataTypeEnum.adNumeric, DataTypeEnum.adDecimal
                                        Result_str = Replace(Result_str, ",", ".")
                                End Select

                                ' The value is quoted as text with each ' doubled, so O'Neil
                                ' becomes 'O''Neil'.
                                X_str = "UPDATE Mitglieder SET [" & MitRSet.Fields(F_int).Name & "]="

                                If Result_str = "" Then
                                    ' An empty result clears the field with NULL rather than
                                    ' storing an empty string.
                                    X_str = X_str & "NULL"
                                Else
                                    X_str = X_str & "'" & Replace(Result_str, "'", "''") & "'"
                                End If

                                ' Column 0 of the recordset is taken as the MNr key of the row and
                                ' inserted without quotes.
                                X_str = X_str & " WHERE [MNr]=" & MitRSet.Fields(0).Value

                                DBExecuteCommand(X_str, False, False)
                                ' Leaves the loop before the error check and MitRSet.Update. In
                                ' server mode the change reaches the database only through this
                                ' command, and the row in MitRSet keeps its old value.
                                Exit For

                            Else

                                '** nonserver: dbase file type editing
                                If Result_str = "" Then
                                    ' The non-server path writes into the recordset and commits
                                    ' with MitRSet.Update below; "" stores NULL.
                                    MitRSet.Fields(F_int).Value = System.DBNull.Value
                                Else
                                    ' The result "*LCode*" leaves the field unchanged, but Update
                                    ' still runs.
                                    If Result_str <> "*LCode*" Then
                                        Select Case MitRSet.Fields(F_int).Type
                                            ' Only the listed types are written, each after
                                            ' converting the result to the field's type; a field
                                            ' of any other type keeps its value. Text is cut to
                                            ' DefinedSize, so a 60-character result in a field of
                                            ' size 50 keeps its first 50 characters.
                                            Case DataTypeEnum.adSmallInt, DataTypeEnum.adInteger, DataTypeEnum.adUnsignedTinyInt
                                                MitRSet.Fields(F_int).Value = CInt(Result_str)
                                            Case DataTypeEnum.adSingle, DataTypeEnum.adDouble, DataTypeEnum.adCurrency
                                                MitRSet.Fields(F_int).Value = CDec(Result_str)
                                            Case DataTypeEnum.adDate
                                                MitRSet.Fields(F_int).Value = CDate(Result_str)
                                            Case DataTypeEnum.adBoolean
                                                MitRSet.Fields(F_int).Value = CBool(Result_str)
                                            Case DataTypeEnum.adVarWChar, DataTypeEnum.adLongVarWChar
                                                MitRSet.Fields(F_int).Value = Left(Result_str, MitRSet.Fields(F_int).DefinedSize)
                                        End Select

                                        '** Bilder-Pfad korrigieren
                                        If F_int = GloKeyF(KF_BIL) Then
                                            If Dir(BilderOrdner & Result_str) = "" Then
                                                MitRSet.Fields(F_int).Value = "nicht gefunden"
                                            End If
                                        End If
                                        ' Runs after the Select above and overwrites whatever that
                                        ' step stored.
                                        If F_int = GloKeyF(KF_DOS) Then
                                            ' Only the date part is kept for the field at
                                            ' GloKeyF(KF_DOS).
                                            MitRSet.Fields(F_int).Value = DateValue(Result_str)
                                        End If
                                    End If
                                End If
                            End If

                            ' A failed conversion or write leaves Err set. OK keeps going with a
                            ' fallback value, while Cancel marks the outcome 5 so that the
                            ' function returns False.
                            If Err.Number > 0 Then
                                Select Case MessageBox.Show(Err.Description,
                                                        "Feld: " & MitRSet.Fields(F_int).Name,
                                                        MessageBoxButtons.OKCancel,
                                                        MessageBoxIcon.Question)
                                    Case DialogResult.Cancel
                                        XTokenFound = 5
                                    Case Else
                                        ' The fallback cuts an over-long text to DefinedSize; any
                                        ' other failure stores NULL.
                                        If MitRSet.Fields(F_int).Type = DataTypeEnum.adVarWChar And
                                            MitRSet.Fields(F_int).DefinedSize < Len(Result_str) Then
                                            MitRSet.Fields(F_int).Value = Left(Result_str, MitRSet.Fields(F_int).DefinedSize)
                                        Else
                                            MitRSet.Fields(F_int).Value = System.DBNull.Value
                                        End If
                                End Select
                            End If

                            '** execute field assignment end in any case
                            On Error GoTo 0
                            ' Update runs even after an error or a skipped write, committing
                            ' whatever the row holds now.
                            MitRSet.Update()

                            Exit For
                        End If
                    Next F_int
                End If

                ' True covers both a written value (0) and a value evaluated but not written (3);
                ' outcomes 2 and 5 fall through to the error report.
                If XTokenFound <> 2 And XTokenFound <> 5 Then
                    FunktionOnRecord = True
                    Exit Function
                End If
            End If
        End If

        ' Reached for a missing ":=" (1), an unknown target (2) or a cancelled write (5); the
        ' message appears only when EditField is False.
        If EditField = False Then
            ErrorMessage(Funktion, XTokenFound)
        End If

    End Function

    ''' <summary>
    ''' Evaluates the expression right of ":=" for the current row of MitRSet and returns its value
    ''' as a string, or "" for an empty definition or recordset. Operands, "(" and function names
    ''' from GetToken are pushed. An operator, ")" or the end that follows an operand is checked
    ''' against the operator on top of RStack: the digit in TOKENS at that row and the incoming
    ''' code's column means push (0), reduce (1), drop a matched "(" (2), apply a function (3), fail
    ''' (4) or finish (5).
    ''' </summary>
    Friend Function FunktionResult(ByRef MitRSet As Recordset, ByVal Funktion As String, Optional ByVal EditField As Boolean = True) As String

        ' Static, so it keeps its value between calls, but it is set before each use.
        Static TokenFound As Short
        ' Reset before each parse. True when an operand was just read and an operator, ")" or the
        ' end must follow.
        Static ISEndToken As Boolean
        Dim ReadFunk As Short
        Dim XTokenFound As Short = 3
        Dim RToken_int As Short
        Dim I_int As Short
        Dim X_str As String
        Dim Operand_str As String = ""
        ' Rows and columns 1 to 24 are used; index 0 stays empty.
        Dim TOKENS(24) As String

        '** empty string?
        If Funktion = "" Then
            Return ""
        End If

        '** empty recordset?
        If MitRSet.RecordCount = 0 Then
            Return ""
        End If

        '** Zielfeld in der Funktion überlesen
        GetToken(MitRSet, Funktion, -1, 0)

        ' For example, in "X := 2 + 3" the operand "2" is pushed. "+" (code 1) meets the bottom
        ' marker 24, whose row has 0 in column 1, so it is pushed, and then "3" is pushed. The end
        ' marker (code 24) meets "+", whose row has 1 in column 24, so 2 + 3 is reduced to 5. Row
        ' 24 then has 5 in column 24, and "5" is returned from DStack(1).
        TOKENS(1) = "110011111101000000000001"
        TOKENS(2) = "110011111101000000000001"
        TOKENS(3) = "111111111101000000000001"
        TOKENS(4) = "111111111101000000000001"
        TOKENS(5) = "111144441101000000000001"
        TOKENS(6) = "111144441101000000000001"
        TOKENS(7) = "111144441101000000000001"
        TOKENS(8) = "111144441101000000000001"
        TOKENS(9) = "111100001101000000000001"
        TOKENS(10) = "111100001101000000000001"
        TOKENS(11) = "000000000002000000000004"
        TOKENS(12) = "444444444444444444444444"
        TOKENS(13) = "333333333303444444444443"
        TOKENS(14) = "333333333303444444444443"
        TOKENS(15) = "333333333303444444444443"
        TOKENS(16) = "333333333303444444444443"
        TOKENS(17) = "333333333303444444444443"
        TOKENS(18) = "333333333303444444444443"
        TOKENS(19) = "333333333303444444444443"
        TOKENS(20) = "333333333303444444444443"
        TOKENS(21) = "333333333303444444444443"
        TOKENS(22) = "333333333303444444444443"
        TOKENS(23) = "333333333303444444444443"
        ' Row 24 belongs to the bottom marker: column 12, an unmatched ")", gives 4, an error, and
        ' column 24, the end of the text, gives 5, the result.
        TOKENS(24) = "000000000004000000000005"

        '** Operation - Stacks
        ReDim DStack(0)
        ' Fresh stacks for each call, each with an unused slot 0.
        ReDim RStack(0)
        ' Pushes the bottom marker 24 into slot 1.
        StackOperations(0, "", 24, EditField)

        ISEndToken = False
        Do
            If GloTraceFunction Then
                ' -3 asks GetToken for its current position. ReadFunk then holds that position,
                ' and the next GetToken call treats it as an ordinary read request, since only -1,
                ' -2 and -3 are commands.
                ReadFunk = -3
                GetToken(MitRSet, Funktion, ReadFunk, Operand_str)
                GloTraceContent = GloTraceContent & StrDup(60, "-") & vbCrLf
                GloTraceContent = GloTraceContent & Funktion & vbCrLf
                ' Marks the scanner position in the trace with an X; position 5, for example,
                ' gives four spaces and then X.
                GloTraceContent = GloTraceContent & Space(ReadFunk - 1) & "X" & vbCrLf
                X_str = "Operatoren:"
                RToken_int = UBound(RStack)
                For I_int = 1 To RToken_int
                    X_str = X_str & " "
                    Select Case RStack(I_int)
                        Case = 1
                            X_str = X_str & "+"
                        Case = 2
                            X_str = X_str & "-"
                        Case = 3
                            X_str = X_str & "*"
                        Case = 4
                            X_str = X_str & "/"
                        Case = 5
                            X_str = X_str & "="
                        Case = 6
                            X_str = X_str & "#"
                        Case = 7
                            X_str = X_str & "<"
                        Case = 8
                            X_str = X_str & ">"
                        Case = 9
                            X_str = X_str & "\"
                        Case = 10
                            X_str = X_str & "&"
                        Case = 11
                            X_str = X_str & "("
                        Case = 12
                            X_str = X_str & ")"
                        Case = 13
                            X_str = X_str & "MONTH"
                        Case = 14
                            X_str = X_str & "YEAR"
                        Case = 15
                            X_str = X_str & "TEXT"
                        Case = 16
                            X_str = X_str & "BANK"
                        Case = 17
                            X_str = X_str & "IBAN"
                        Case = 18
                            X_str = X_str & "ORT"
                        Case = 19
                            X_str = X_str & "LAND"
                        Case = 20
                            X_str = X_str & "WERT"
                        Case = 21
                            X_str = X_str & "RND"
                        Case = 22
                            X_str = X_str & "EFORM"
                        Case = 23
                            X_str = X_str & "BIC"
                        Case 24
                            X_str = X_str & "AAA"
                    End Select
                Next I_int
                GloTraceContent = GloTraceContent & X_str & vbCrLf
                '** Operand - Stack
                X_str = "Operanden:"
                RToken_int = UBound(DStack)
                For I_int = 1 To RToken_int
                    X_str = X_str & " | " & DStack(I_int)
                Next I_int
                GloTraceContent = GloTraceContent & X_str & vbCrLf
            End If
            ' ReadFunk comes back as 0 for an operand, whose value is then in Operand_str, or as
            ' the code of the delimiter.
            GetToken(MitRSet, Funktion, ReadFunk, Operand_str)
            '** end of funktion?
            If ReadFunk = -2 Then
                Exit Do
            End If
            '** end of sub funktion?
            If ISEndToken Then
                '** operator should follow a sub-token: operate...
                Select Case ReadFunk
                    ' An operator after an operand clears the flag. Codes 11 to 24 keep it and go
                    ' straight to the reduction step, and a second operand in a row (0) stops the
                    ' parse.
                    Case 1 To 10
                        ISEndToken = False
                    Case 0
                        Exit Do
                End Select
            Else
                Select Case ReadFunk
                    '** Operator ohne Operand: Fehler
                    Case 1 To 10, 12, 24
                        ' Expecting an operand, a binary operator, ")" or the end of text stops
                        ' the parse, so "X := + 3" and "X := 2 +" both end at MELDE.
                        Exit Do
                    '** Klammer oder Funktion ablegen
                    Case 11, 13 To 23
                        ' "(" and function names wait on RStack until their matching ")" arrives.
                        StackOperations(0, "", ReadFunk, EditField)
                        Continue Do
                    '** Operand ablegen
                    Case 0
                        ' After an operand the next token must be an operator, ")" or the end.
                        ISEndToken = True
                        StackOperations(4, Operand_str, 0, EditField)
                        Continue Do
                    Case Else
                        Continue Do
                End Select
            End If

            '** make operations
            Do
                ' The top operator decides together with the incoming code; for actions 1 and 3
                ' the loop repeats, so one incoming token can reduce several pending operators.
                I_int = RStack(UBound(RStack))
                ' The row is the top operator's code and the column is the incoming code.
                TokenFound = Val(Mid(TOKENS(I_int), ReadFunk, 1))
                ' Any runtime error in the stack step, such as a division by zero or a failed
                ' conversion, jumps to MELDE.
                On Error GoTo MELDE
                Select Case TokenFound
                    Case 0
                        StackOperations(0, "", ReadFunk, EditField)
                    Case 1
                        StackOperations(1, "", 0, EditField)
                    Case 2
                        StackOperations(2, "", 0, EditField)
                    Case 3
                        StackOperations(3, "", 0, EditField)
                    Case 4
                        GoTo MELDE
                    Case 5
                        GoTo ERGEBNIS
                End Select
                On Error GoTo 0
                ' Reductions (1) and function applications (3) repeat against the new top; a push
                ' (0) or a dropped "(" (2) ends the step, and the next token is read.
                If Not (TokenFound = 1 Or TokenFound = 3) Then
                    Exit Do
                End If
            Loop
        Loop

' This is also reached by falling out of the parse loop, for example after an operator with no
' operand before it or two operands in a row. The function then returns Nothing, which
' FunktionOnRecord does not write and other callers compare equal to "".
MELDE:

        ' With EditField True the failure is silent. With False the user sees a message for cause
        ' 3, or cause 4 when a type-mismatch error is pending.
        If EditField = False Then
            ErrorMessage(Funktion, XTokenFound)
        End If

        Exit Function

ERGEBNIS:

        ' In trace mode the log is shown in frmTextEditor after each result; answering Yes clears
        ' the log and turns tracing off.
        If GloTraceFunction Then
            GloTraceContent = GloTraceContent & "FUNKTIONSERGEBNIS: " & DStack(1) & vbCrLf
            GloTraceContent = GloTraceContent & StrDup(60, "=") & vbCrLf
            Dim Editor As New frmTextEditor
            Editor.Start(False, GloTraceContent, "Stamm Syntaktische Analyse")
            If MessageBox.Show("Aufzeichnung beenden?", "Protokoll der Feldberechnung", MessageBoxButtons.YesNo,
                MessageBoxIcon.Question) = DialogResult.Yes Then
                GloTraceContent = ""
                GloTraceFunction = False
            End If
        End If

        '** Result
        Return (DStack(1))

    End Function

    ''' <summary>
    ''' Builds and shows the error dialog for a definition, using the scanner state GetToken kept
    ''' from the last parse. The text up to the current position is shown as already done, and the
    ''' last piece read is shown as well. FehlerN picks the cause: 1 missing ":=", 2 unknown target,
    ''' 3 syntax, 4 calculation. No recordset is needed, because GetToken is only asked for the
    ''' position (-3) and the last text (-2).
    ''' </summary>
    Private Sub ErrorMessage(ByVal Funktion As String, ByVal FehlerN As Short)

        '** ermittle Fehler-Position in der Funktion
        Dim POSI As Short
        Dim Token As String = ""
        '** Fehlertext initialisieren
        Dim Fehlertext As String = "Feldberechnung:" & vbCrLf

        '** Position abfragen
        POSI = -3
        GetToken(Nothing, Funktion, POSI, Token)

        '** Funktion in Fehlertext hinzufügen
        Fehlertext = Fehlertext & Funktion & vbCrLf & vbCrLf

        '** Was wurde schon ausgeführt?
        If POSI > 0 Then
            Fehlertext = Fehlertext & "Bisher ausgeführt:" & vbCrLf
            ' With position 9 the first 8 characters are shown, for example "X := A +" for "X := A
            ' + B".
            Fehlertext = Fehlertext & Left(Funktion, POSI - 1) & vbCrLf & vbCrLf
        End If


        POSI = -2
        ' -2 returns the text from where the last token started up to the current position.
        GetToken(Nothing, Funktion, POSI, Token)
        Fehlertext = Fehlertext & "gelesen: " & Token & vbCrLf & vbCrLf

        '** is function system error
        If Err.Number = 13 Then
            Fehlertext = Fehlertext & Err.Description & vbCrLf
            ' Error 13 is a type mismatch, as from CDbl on text; its description is added and the
            ' cause becomes 4.
            FehlerN = 4
        End If

        '** Fehlerursache ermitteln
        Select Case FehlerN
            Case = 1
                Fehlertext = Fehlertext & "Gleichheitszeichen fehlt."
            Case = 2
                Fehlertext = Fehlertext &
                    "Ergebnis-Datenfeld nicht gefunden."
            Case = 3
                Fehlertext = Fehlertext & "Fehler in der Syntax."
            Case = 4
                Fehlertext = Fehlertext & "Rechenoperation nicht ausführbar."
        End Select

        '** Hinweisen
        MessageBox.Show(Fehlertext, "Fehler in Feldberechnung", MessageBoxButtons.OK, MessageBoxIcon.Error)

        '** debugging
        If GloTraceFunction Then
            GloTraceContent = GloTraceContent & Fehlertext & vbCrLf
            GloTraceContent = GloTraceContent & StrDup(60, "=") & vbCrLf
            Dim Editor As New frmTextEditor
            Editor.Start(False, GloTraceContent, "")
        End If

    End Sub


    ''' <summary>
    ''' Scanner over the formula, with its position kept in static variables between calls, so only
    ''' one formula can be scanned at a time. Operator_int on entry is a command: -1 resets to the
    ''' "=" of ":=", -2 returns the last read text in Operand, -3 returns the position in
    ''' Operator_int, and any other value reads the next token. A read returns either an operand
    ''' (code 0 with its value) or a delimiter code. After an operand the position is stepped back,
    ''' so the next call reads the delimiter that ended it.
    ''' </summary>
    Private Sub GetToken(ByVal R As Recordset, ByRef Macro As String, ByRef Operator_int As Short, ByRef Operand As String)
        '**  R            - Liefert Recordset für den Verweis auf den Operanden
        '**  Macro        - Formel
        '**  Operator_int - Ergebnisvariable, Funktionscode
        '**  Operand      - Feldwert/Konstante
        '** == Index und Operand können gleichzeitig aufgrund des Verlaufes gemeldet werden
        '** Achtung: Diese Funktion kann mehrmals nacheinander FunktionsCode = 0 zurückgeben

        Static LastI_sht As Short
        ' Position of the last character consumed; LastI_sht is where the current token started.
        Static Bereich_int As Short

        ' Text mode between single quotes. It is a local, so it starts False on each read, and a
        ' quoted constant is read within one call.
        Dim FknWrittenB As Boolean
        Dim F_int As Short
        Dim TOKENS() As String

        '** Endezeichen anhängen
        If Right(Macro, 1) <> "¬" Then Macro = Macro & "¬"

        '** steht Positionszeiger am Beginn?
        If Operator_int = -1 Then
            ' The macro always ends with the marker ¬, appended once; Macro is ByRef, so the
            ' caller's string keeps it, and it gives token code 24. The position is set on the "="
            ' of ":=", for example 4 in "X := 1"; without ":=" it becomes 0.
            Bereich_int = InStr(Macro, ":=") + 1
            If Bereich_int = 1 Then
                Bereich_int = 0
                Exit Sub
            End If
        Else
            '** Statusrückmeldung?
            If Operator_int = -2 Then
                ' If nothing has been read yet, the start is treated as position 1.
                If LastI_sht = 0 Then
                    LastI_sht = 1
                    Bereich_int = Bereich_int - 1
                End If
                '** geht Operation los?
                If Bereich_int - LastI_sht > 0 Then
                    Operand = Mid(Macro, LastI_sht, Bereich_int - LastI_sht)
                Else
                    Operand = ""
                End If
                Exit Sub
            End If

            '** Position abfragen
            If Operator_int = -3 Then
                Operator_int = Bereich_int
                Exit Sub
            End If

            ' The new token begins after the last consumed character.
            LastI_sht = Bereich_int

            '** Funktionscode aus der Macro ermitteln
            Do
                Bereich_int = Bereich_int + 1
                ' The code is the character's place in this string: 1 to 12 for + - * / = # < > \
                ' & ( ), 13 for a quote, 14 for "[" and 24 for the end marker. The repeated "["
                ' only pad the end marker to 24, which leaves 13 to 23 free for function codes.
                Operator_int = InStr("+-*/=#<>\&()'[[[[[[[[[[¬", Mid(Macro, Bereich_int, 1))

                '** Hochkomma schaltet Textmodus um
                If Operator_int = 13 Then
                    Operator_int = 0
                    FknWrittenB = Not FknWrittenB
                End If

                '** operation was not written
                If Operator_int <> 24 And FknWrittenB <> False Then
                    ' Inside quotes every character except the end marker is plain text.
                    Operator_int = 0
                End If

                '** make macro transparent
                If Operator_int = 14 Then
                    ' A bracketed name is skipped up to "]", so delimiters such as "-" can be part
                    ' of a field name like [Tel-Nr].
                    Do
                        Bereich_int = Bereich_int + 1
                        F_int = InStr("¬]", Mid(Macro, Bereich_int, 1))
                    Loop Until F_int > 0
                    Operator_int = 0
                End If
            Loop Until Operator_int > 0

            ' Text between the token start and the delimiter, trimmed; " A " before "+", for
            ' example, gives "A".
            Operand = Trim(Mid(Macro, LastI_sht + 1, Bereich_int - LastI_sht - 1))
            If Left(Operand, 1) = "[" Then Operand = Mid(Operand, 2, Len(Operand) - 2)

            If Operand = "" Then
                ' Empty text means the delimiter itself is the token: its code stays in
                ' Operator_int and Operand becomes "0".
                Operand = 0
            Else
                ' Non-empty text is reported as an operand (code 0). Because the position is
                ' stepped back at the end of this block, the delimiter after it is read again on
                ' the next call.
                Operator_int = 0
                '** String constant
                If Left(Operand, 1) = "'" And Right(Operand, 1) = "'" Then
                    ' Quoted text is a string constant; its quotes are removed and it is not
                    ' looked up as a field.
                    Operand = Mid(Operand, 2, Len(Operand) - 2)
                Else
                    '** Funktion IBAN oder BIC
                    If Operand = "IBAN" Or Operand = "BIC" Then
                        If Mid(Macro, Bereich_int, 1) = "(" Then
                            ' IBAN or BIC ended by "(" is the function; without it the word is
                            ' treated as a field name.
                            Operand = Operand & "Fkt"
                        End If
                    End If
                    Select Case Operand
                        Case "DATE"
                            ' DATE becomes today's date as text.
                            Operand = DateValue(Now)
                        Case "MONTH"
                            ' Function names become codes 13 to 23 with an empty operand, so
                            ' FunktionResult pushes them like "(".
                            Operator_int = 13
                            Operand = ""
                        Case "YEAR"
                            Operator_int = 14
                            Operand = ""
                        Case "TEXT"
                            Operator_int = 15
                            Operand = ""
                        Case "BANK"
                            Operator_int = 16
                            Operand = ""
                        Case "IBANFkt"
                            Operator_int = 17
                            Operand = ""
                        Case "ORT"
                            Operator_int = 18
                            Operand = ""
                        Case "LAND"
                            Operator_int = 19
                            Operand = ""
                        Case "WERT"
                            Operator_int = 20
                            Operand = ""
                        Case "RUND"
                            Operator_int = 21
                            Operand = ""
                        Case "EFORM"
                            Operator_int = 22
                            Operand = ""
                        Case "BICFkt"
                            Operator_int = 23
                            Operand = ""
                        Case Else
                            ' When the operator below the top is WERT (20), as in "WERT(Name)"
                            ' where "(" is on top, the word is kept as a literal option name and
                            ' not looked up as a field.
                            If RStack(UBound(RStack) - 1) = 20 Then
                            '** Wert Lesen
                            Else
                                '** Datenfelder
                                For F_int = 0 To R.Fields.Count - 1
                                    If R.Fields(F_int).Name = Operand Then
                                        ' Field names match exactly. A NULL text field reads as ""
                                        ' and any other NULL as 0, a boolean reads as 1 or 0, and
                                        ' a word matching no field passes on unchanged.
                                        If R.Fields(F_int).Value Is System.DBNull.Value Then
                                            If R.Fields(F_int).Type = DataTypeEnum.adVarWChar Then
                                                Operand = ""
                                            Else
                                                Operand = 0
                                            End If
                                        Else
                                            Operand = R.Fields(F_int).Value
                                        End If
                                        If R.Fields(F_int).Type = DataTypeEnum.adBoolean Then
                                            If CBool(R.Fields(F_int).Value) Then
                                                Operand = 1
                                            Else
                                                Operand = 0
                                            End If
                                        End If
                                        Exit For
                                    End If
                                Next
                            End If
                    End Select

                End If

                '** Postleitzahl: String aufsplitten
                If Operand <> "" Then
                    ' Comma lists starting with Bankleitzahl or Postleitzahl are replaced by the
                    ' value of that key field. Kontonummer or LCode in second place, or LCode in
                    ' third, appends "," and that field's value; LCode only when GloKeyF(KF_LCD)
                    ' is above 0. "Postleitzahl,LCode", for example, gives the postcode, a comma
                    ' and the land code.
                    TOKENS = Split(Operand, ",")
                    If TOKENS(0) = "Bankleitzahl" Then
                        Operand = "" & R.Fields(GloKeyF(KF_BLZ)).Value
                    End If
                    If TOKENS(0) = "Postleitzahl" Then
                        Operand = "" & R.Fields(GloKeyF(KF_PLZ)).Value
                    End If
                    If UBound(TOKENS) > 0 Then
                        If TOKENS(1) = "Kontonummer" Then
                            Operand = Operand & "," & R.Fields(GloKeyF(KF_KON)).Value
                        End If
                        If TOKENS(1) = "LCode" And GloKeyF(KF_LCD) > 0 Then
                            Operand = Operand & "," & R.Fields(GloKeyF(KF_LCD)).Value
                        End If
                    End If
                    If UBound(TOKENS) > 1 Then
                        If TOKENS(2) = "LCode" And GloKeyF(KF_LCD) > 0 Then
                            Operand = Operand & "," & R.Fields(GloKeyF(KF_LCD)).Value
                        End If
                    End If
                End If

                '** Positionszeiger auch am Ende geben
                Bereich_int = Bereich_int - 1
            End If

            '** Sicherheitsumwandlung in Zahl, wenn Feldinhalt nur Zahl
            If Trim(Operand) = Trim(Str(Val(Operand))) Then
                ' Text that reads back unchanged as a number, such as " 12" or "3", is normalised
                ' through Val, while "12,5" or "007" stay as text.
                Operand = Val(Operand)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Performs one action on the shared stacks. Reducing (1) pops the top two operands and the top
    ''' operator and pushes the combined value. Applying a function (3) pops the top operator and
    ''' replaces the top operand in place. Comparisons give "1" or "0", and conversions that fail
    ''' raise errors for FunktionResult to catch.
    ''' </summary>
    Private Sub StackOperations(ByVal Act As Short,
                                ByVal Operand As String,
                                Optional ByVal Operator_int As Short = 0,
                                Optional ByVal EditField As Boolean = True)

        '**  Act - Stackfunktion: 0=Operator ablegen, 1=Operanden verknüpfen, 2=Operator löschen,
        '**        3=Funktion ausführen, 4=Operand ablegen

        Dim UBND_sht, UBND2_sht As Short
        Dim Operand_left, Operand_right As String
        'Zweites Token nachdem Operand festgelegt wird.
        Dim TokenZwei_sht As Short

        '** bei Funktion Protokoll: erster Schritt: Datenstacks eröffnen
        If GloTraceFunction Then
            Select Case Act
                Case = 0
                    GloTraceContent = GloTraceContent & ">>> keine Aktion auf dem Stack" & vbCrLf
                Case = 1
                    GloTraceContent = GloTraceContent &
                ">>> die beiden obersten Operanden mit dem Operator zusammenfassen" & vbCrLf
                Case = 2
                    GloTraceContent = GloTraceContent & ">>> die beiden obersten Operatoren löschen" & vbCrLf
                Case = 3
                    GloTraceContent = GloTraceContent & ">>> Funktion ausführen" & vbCrLf
                Case = 4
                    GloTraceContent = GloTraceContent & ">>> Operand speichern" & vbCrLf
            End Select
        End If
        Select Case Act
            Case = 0
                'enlarge operator stack
                UBND_sht = UBound(RStack) + 1
                ReDim Preserve RStack(UBND_sht)
                RStack(UBND_sht) = Operator_int
            Case 1
                UBND_sht = UBound(DStack)
                '**  one left side operand and function
                Operand_right = DStack(UBND_sht)
                UBND_sht = UBND_sht - 1
                Operand_left = DStack(UBND_sht)
                ReDim Preserve DStack(UBND_sht)
                UBND2_sht = UBound(RStack)
                TokenZwei_sht = RStack(UBND2_sht)
                ' Pops the operator being applied.
                ReDim Preserve RStack(UBND2_sht - 1)
                Select Case TokenZwei_sht
                    Case = 1
                        DStack(UBND_sht) = PlusMinus(True, Operand_left, Operand_right)
                    Case = 2
                        DStack(UBND_sht) = PlusMinus(False, Operand_left, Operand_right)
                    Case = 3
                        'Double-Double*Double
                        If IsNumeric(Operand_left) And IsNumeric(Operand_right) Then
                            DStack(UBND_sht) = CDbl(Operand_left) * CDbl(Operand_right)
                        Else
                            ' Otherwise a left factor of 1 passes the right operand through and
                            ' any other number gives "", so "(A = B) * 'ja'" yields "ja" when A
                            ' equals B. A non-numeric left side makes CDbl fail.
                            If CDbl(Operand_left) = 1 Then
                                DStack(UBND_sht) = Operand_right
                            Else
                                DStack(UBND_sht) = ""
                            End If
                        End If
                    Case = 4
                        'numeric only
                        If CDbl(Operand_right) <> 0 Then
                            DStack(UBND_sht) = CDbl(Operand_left) / CDbl(Operand_right)
                        Else
                            ' Division by zero raises error 11, which sends FunktionResult to
                            ' MELDE.
                            Err.Raise(11)
                        End If
                    Case = 5
                        'Gleich aller, ergebnis = zahl
                        If Operand_left = Operand_right Then
                            ' "=" and "#" compare the strings exactly, so "1" and "01" differ.
                            DStack(UBND_sht) = 1
                        Else
                            DStack(UBND_sht) = 0
                        End If
                    Case = 6
                        'Ungleich aller, ergebnis = zahl
                        If Operand_left <> Operand_right Then
                            DStack(UBND_sht) = 1
                        Else
                            DStack(UBND_sht) = 0
                        End If
                    Case = 7
                        'Kleiner aller, ergebnis = zahl
                        If IsDate(Operand_left) And IsDate(Operand_right) Then
                            If CDate(Operand_left) < CDate(Operand_right) Then
                                DStack(UBND_sht) = 1
                            Else
                                DStack(UBND_sht) = 0
                            End If
                        Else
                            If IsNumeric(Operand_left) And IsNumeric(Operand_right) Then
                                If CDec(Operand_left) < CDec(Operand_right) Then
                                    DStack(UBND_sht) = 1
                                Else
                                    DStack(UBND_sht) = 0
                                End If
                            Else
                                If Operand_left < Operand_right Then
                                    DStack(UBND_sht) = 1
                                Else
                                    DStack(UBND_sht) = 0
                                End If
                            End If
                        End If
                    Case = 8
                        'Großer aller, ergebnis = zahl
                        If IsDate(Operand_left) And IsDate(Operand_right) Then
                            If CDate(Operand_left) > CDate(Operand_right) Then
                                DStack(UBND_sht) = 1
                            Else
                                DStack(UBND_sht) = 0
                            End If
                        Else
                            If IsNumeric(Operand_left) And IsNumeric(Operand_right) Then
                                If CDec(Operand_left) > CDec(Operand_right) Then
                                    DStack(UBND_sht) = 1
                                Else
                                    DStack(UBND_sht) = 0
                                End If
                            Else
                                If Operand_left > Operand_right Then
                                    DStack(UBND_sht) = 1
                                Else
                                    DStack(UBND_sht) = 0
                                End If
                            End If
                        End If
                    Case = 9
                        'Oder der beiden Operanden, ergebnis = zahl
                        DStack(UBND_sht) = CLng(Operand_left) Or CLng(Operand_right)
                    Case = 10
                        'Und der beiden Operanden, ergebnis = zahl
                        DStack(UBND_sht) = CLng(Operand_left) And CLng(Operand_right)
                End Select
            Case = 2
                UBND_sht = UBound(RStack)
                ' Drops the "(" matched by ")"; the operand inside stays on DStack.
                ReDim Preserve RStack(UBND_sht - 1)
            Case = 3
                UBND_sht = UBound(DStack)
                '**  one left side operand and function
                Operand_left = DStack(UBND_sht)
                UBND2_sht = UBound(RStack)
                TokenZwei_sht = RStack(UBND2_sht)
                ReDim Preserve RStack(UBND2_sht - 1)
                Select Case TokenZwei_sht
                    Case = 13
                        ' MONTH and YEAR of 0, the value an empty non-text field reads as, give 0.
                        If CDbl(Operand_left) = 0 Then
                            DStack(UBND_sht) = 0
                        Else
                            DStack(UBND_sht) = Month(CDate(Operand_left))
                        End If
                    Case = 14
                        If CDbl(Operand_left) = 0 Then
                            DStack(UBND_sht) = 0
                        Else
                            DStack(UBND_sht) = Year(CDate(Operand_left))
                        End If
                    Case = 15
                        DStack(UBND_sht) = NumToText(CInt(Operand_left))
                    Case = 16
                        ' With EditField False, BANK and ORT leave their argument as the result.
                        If EditField Then
                            DStack(UBND_sht) = BerechnePostBank("Bank", "SPLIT", ZielValue, Operand_left)
                        End If
                    Case = 17
                        DStack(UBND_sht) = IBAN("SPLIT", Operand_left, "")
                    Case = 18
                        If EditField Then
                            DStack(UBND_sht) = BerechnePostBank("Post", "SPLIT", ZielValue, Operand_left)
                        End If
                    Case = 19
                        DStack(UBND_sht) = BerechneLand(Operand_left)
                    Case = 20
                        DStack(UBND_sht) = Wert(Operand_left)
                    Case = 21
                        ' RUND rounds to two decimals.
                        DStack(UBND_sht) = Round(CDec(Operand_left), 2)
                    Case = 22
                        DStack(UBND_sht) = EmailFormat(Operand_left)
                    Case = 23
                        DStack(UBND_sht) = BerechneBIC(Operand_left, False, "SPLIT")
                End Select
            Case = 4
                UBND_sht = UBound(DStack) + 1
                ReDim Preserve DStack(UBND_sht)
                ' Pushes the operand on top of DStack.
                DStack(UBND_sht) = Operand
        End Select

    End Sub

    ''' <summary>
    ''' WERT reads the option stored under the name prefixed with "&gt;"; "Beitrag", for example,
    ''' looks up "&gt;Beitrag".
    ''' </summary>
    Private Function Wert(ByVal V As String) As String

        Return OptionGet(">" & V)

    End Function

    ''' <summary>
    ''' Implements "+" and "-" by the kind of operands. Numbers are added or subtracted, two dates
    ''' give their difference in days, and a date and a number shift by days. A date and a text like
    ''' "3M" shift by the suffix's unit, while other text is joined by "+" and gives "" for "-".
    ''' </summary>
    Private Function PlusMinus(ByVal Plus As Boolean,
                               ByVal Op1 As String,
                               ByVal Op2 As String) As String

        Dim Func_int As Short
        Dim Interval As DateInterval
        Dim Ergebnis, DPT As String

        Func_int = 0
        Ergebnis = ""
        DPT = ""
        ' Later tests override earlier ones: "01.02.2020" passes IsNumeric, because "." is
        ' allowed, so a date with a number first sets 1 and is then set to 3.
        If IsNumeric(Op1) And IsNumeric(Op2) Then Func_int = 1
        If IsDate(Op1) And IsDate(Op2) Then Func_int = 2
        If IsDate(Op1) And IsDate(Op2) = False And IsNumeric(Op2) Then Func_int = 3
        If IsDate(Op1) And Func_int = 0 Then Func_int = 4
        Select Case Func_int
            Case 0
                ' "Anna" + " B.", for example, gives "Anna B.".
                If Plus Then Ergebnis = Op1 & Op2
            Case 1
                If Plus Then
                    Ergebnis = CDec(Op1) + CDec(Op2)
                Else
                    Ergebnis = CDec(Op1) - CDec(Op2)
                End If
            Case 2
                '** Funktion Tagesanzahl
                Ergebnis = DateDiff(DateInterval.Day, CDate(Op2), CDate(Op1))
            Case 3
                '**  (da 3 IsDate(left) nur zulässgt - braucht das nicht überprüft werden)
                '**  Tag/Monat/Jahr
                Ergebnis = DateAdd(DateInterval.Day, If(Plus, 1, -1) * CDbl(Op2), CDate(Op1))
            Case = 4
                '**  (da 3 IsDate(left) nur zulässgt - braucht das nicht überprüft werden)
                '**  Tag / Monat / Jahr mit d, m, y zusätzlich angefügt
                Dim Ln As Short
                Ln = Len(Op2)
                ' The last character must be D, M or Y in either case: "3M" adds three months. An
                ' Op2 of a single character or another suffix gives "".
                If Ln > 1 Then
                    ' For "2y", for example, the suffix is "Y", the number is 2, and two years are
                    ' added.
                    DPT = UCase(Mid$(Op2, Ln))
                    If DPT = "D" Then Interval = DateInterval.Day
                    If DPT = "M" Then Interval = DateInterval.Month
                    If DPT = "Y" Then Interval = DateInterval.Year
                    Op2 = Left(Op2, Ln - 1)
                    If InStr("DMY", DPT) > 0 Then
                        Ergebnis = DateAdd(Interval, If(Plus, 1, -1) * CDbl(Op2), CDate(Op1))
                    End If
                End If
        End Select

        If GloTraceFunction Then
            GloTraceContent = GloTraceContent & "+++ " & Op1 & " "
            If Plus Then
                GloTraceContent = GloTraceContent & "+"
            Else
                GloTraceContent = GloTraceContent & "-"
            End If
            GloTraceContent = GloTraceContent & " " & Op2 & " = " & Ergebnis & " Funktionstyp: "
            Select Case Func_int
                Case = 0
                    GloTraceContent = GloTraceContent & "Text" & vbCrLf
                Case = 1
                    GloTraceContent = GloTraceContent & "Numerisch" & vbCrLf
                Case = 2
                    GloTraceContent = GloTraceContent & "Datum" & vbCrLf
                Case = 3
                    GloTraceContent = GloTraceContent & "Datum Intervall DAY" & vbCrLf
                Case = 4
                    GloTraceContent = GloTraceContent & "Datum Intervall: " & DPT & vbCrLf
            End Select
        End If

        '** le Result
        Return Ergebnis

    End Function


    ''' <summary>
    ''' Used in this class instead of the VB IsNumeric. A single character must be a digit, and
    ''' longer text may hold only digits and the characters + , - . so "-1,5" and "01.02.2020" pass
    ''' while "3M" and "" fail.
    ''' </summary>
    Private Function IsNumeric(ByVal V As String) As Boolean

        '** erkennt, ob ein Zeichen eine Ziffer ist
        Dim Idx As Short
        Dim Ascii As Short

        IsNumeric = True
        If Len(V) = 0 Then
            IsNumeric = False
        Else
            If Len(V) = 1 Then
                Ascii = Asc(V)
                If Ascii < 48 Or Ascii > 57 Then
                    IsNumeric = False
                End If
            Else
                For Idx = 1 To Len(V)
                    Ascii = Asc(Mid(V, Idx, 1))
                    ' Codes 43 to 57 are + , - . / and the digits; 47 is "/", which is excluded.
                    If Ascii < 43 Or Ascii = 47 Or Ascii > 57 Then
                        IsNumeric = False
                        Exit For
                    End If
                Next
            End If
        End If

    End Function

    ''' <summary>
    ''' Used in this class instead of the VB IsDate. Only the dots at positions 3 and 6 are checked,
    ''' so "01.02.2020" passes and "1.2.2020" fails, and the digits themselves are not checked.
    ''' </summary>
    Private Function IsDate(ByVal V As String) As Boolean

        '** erkennt, ob ein Zeichen ein Datum ist
        IsDate = False
        If Mid(V, 3, 1) = "." And Mid(V, 6, 1) = "." Then IsDate = True

    End Function

    ''' <summary>
    ''' Builds a form for e-mail use: umlauts and ß become two letters, è becomes e and spaces
    ''' become "_", so "Müller Anna" gives "mueller_anna".
    ''' </summary>
    Private Function EmailFormat(ByVal V As String) As String
        'Format für Emailnutzung: Ersetzung von Umlauten durch Ersatzzeichen

        Dim ArraySht As Short
        Dim T, R As String
        Dim RES As String = ""
        For ArraySht = 1 To Len(V)
            T = Mid(V, ArraySht, 1)
            Select Case T
                Case "ä"
                    R = "ae"
                Case "ö"
                    R = "oe"
                Case "ü"
                    R = "ue"
                Case "Ä"
                    R = "Ae"
                Case "Ö"
                    R = "Oe"
                Case "Ü"
                    R = "Ue"
                Case "ß"
                    R = "ss"
                Case "è"
                    R = "e"
                Case " "
                    R = "_"
                Case Else
                    R = T
            End Select
            RES = RES & R
        Next ArraySht
        ' Lowercasing runs last, so "Ä" gives "ae".
        EmailFormat = LCase(RES)

    End Function

#End Region

End Class
