' Text helpers, option storage and combo box fillers used across the program. The helpers pull a
' signed number out of mixed text, adapt decimal separators to the current culture, replace or
' remove line breaks and blanks, pad or shorten text and paths, and double single quotes for SQL
' literals. Options are name/value rows in the Optionen table: OptionGet and OptionPut read and
' write them through GloADOConn and do nothing while GloDBLocalOrServer is empty. The print and
' window wrappers build option names from a form reference, so each Get/Put pair must derive the
' same name. The combo fillers load names from member, group, section, position, account or query
' recordsets.
Imports System.Globalization
Imports System.Reflection
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports System.Security.Principal
Imports System.Security.AccessControl
Imports MySql.Data.MySqlClient
Imports QRCoder


Partial Module Module1

    Private ay As String

    ''' <summary>
    ''' Takes the first run of digits in the text and negates it if a minus came before it. Any
    ''' other character before the digits clears the minus, and any non-digit after them ends the
    ''' scan. Example: "ab-12x3" gives -12, while "-a5" gives 5 because the "a" clears the sign.
    ''' Empty text, text without digits, or a number too large for Integer (the assignment from Val
    ''' fails and is caught) all give 0.
    ''' </summary>
    Public Function InValue(ByVal Strng As String) As Long ' converts alpha-numeric string to integer
        Dim I As Short
        Dim C As String
        Dim Neg As Boolean
        Dim StopNow As Boolean
        Dim Valu As Integer

        Dim InVal As String = ""
        For I = 1 To Len(Strng)
            C = Mid(Strng, I, 1)
            If Asc(C) >= 48 And Asc(C) <= 57 Then
                If StopNow Then
                    InVal = InVal & C
                Else
                    InVal = C
                    StopNow = True
                End If
            ElseIf Asc(C) = 45 And Not StopNow Then
                Neg = True
            Else
                If StopNow Then
                    Exit For
                End If
                Neg = False
            End If
        Next I
        Try
            Valu = Val(InVal)
        Catch ex As Exception
            StopNow = False
        End Try
        If StopNow Then
            If Neg = True Then
                InValue = 0 - Valu
            Else
                InValue = Valu
            End If
        Else
            InValue = 0
        End If
    End Function

    ''' <summary>
    ''' Makes a number string parse under the current culture: with a comma separator "10.5" becomes
    ''' "10,5", otherwise "10,5" becomes "10.5". Every separator in the string is replaced, so
    ''' thousands separators get changed as well.
    ''' </summary>
    Friend Function DecSepCheck(ByVal DecStr As String) As String
        If New CultureInfo(CultureInfo.CurrentCulture.Name).NumberFormat.NumberDecimalSeparator = "," Then
            DecSepCheck = Replace(DecStr, ".", ",")
        Else
            DecSepCheck = Replace(DecStr, ",", ".")
        End If
    End Function

    ''' <summary>
    ''' Each CR and each LF becomes one space, so a CRLF pair turns into two spaces and the length
    ''' stays the same. Text without line breaks comes back unchanged.
    ''' </summary>
    Friend Function StripCrLf(ByVal SC As String) As String  ' strip CR/LF from string
        Dim I As Short
        Dim C As String

        StripCrLf = ""
        If InStr(SC, vbCr) = 0 And InStr(SC, vbLf) = 0 Then
            StripCrLf = SC
            Exit Function
        End If
        For I = 1 To Len(SC)
            C = Mid(SC, I, 1)
            If C = vbCr Or C = vbLf Then
                StripCrLf = StripCrLf & " "
            Else
                StripCrLf = StripCrLf & C
            End If
        Next I
    End Function

    ''' <summary>
    ''' After trimming, every space character is removed, including those inside the text; tabs and
    ''' other whitespace are kept.
    ''' </summary>
    Friend Function StripBlank(ByVal SC As String) As String    ' strip embedded blanks from string
        Dim I As Short
        Dim C As String

        StripBlank = ""
        SC = Trim(SC)
        If InStr(SC, " ") = 0 Then
            StripBlank = SC
            Exit Function
        End If
        For I = 1 To Len(SC)
            C = Mid(SC, I, 1)
            If C <> " " Then
                StripBlank = StripBlank & C
            End If
        Next I
    End Function

    ''' <summary>
    ''' Pads the formatted number on the left to the length of the format string, so columns line up
    ''' at the right. Example: Format(3.5, "#,##0.00") gives "3.50", which is padded to eight
    ''' characters as "    3.50". Results longer than the format are returned without padding.
    ''' </summary>
    Friend Function Dec_Right(ByVal Num As Double, ByVal Form As String) As String  ' format number with decimals right alligned like excel
        Dim F As String = Format(Num, Form)
        If Len(F) > Len(Form) Then Dec_Right = F Else Dec_Right = RSet(F, Len(Form))
    End Function

    ''' <summary>
    ''' Shortens a path to about MaxLen characters (at least 6) while keeping the file name.
    ''' Example: "C:\Daten\Verein\Bilder\foto.jpg" with MaxLen 20 has its last backslash at 23, a
    ''' tail of 9, and the last backslash within the first 8 characters is at 3, giving
    ''' "C:\...\foto.jpg".
    ''' </summary>
    Friend Function PathShort(ByVal PathLong As String, ByVal MaxLen As Short) As String
        Dim Pos As Short
        Dim I As Short
        Dim PosStrch As Short
        Dim PLen As Short

        If MaxLen < 6 Then MaxLen = 6
        If Len(PathLong) > MaxLen Then
            ' The scan starts one character before the end, so a trailing backslash is not taken
            ' as the split point. Without any backslash Pos stays 0 and the tail is longer than
            ' MaxLen-3, so the first branch is used.
            For I = Len(PathLong) - 1 To 1 Step -1
                If "\" = Mid(PathLong, I, 1) Then
                    Pos = I
                    Exit For
                End If
            Next
            PLen = Len(PathLong) - Pos + 1
            If PLen > MaxLen - 3 Then
                ' The file name alone is too long, so only its rightmost MaxLen-3 characters
                ' follow the dots.
                PathShort = "..." & Right(PathLong, MaxLen - 3)
            Else
                ' Looks for the last folder boundary inside the room that is left once the tail
                ' and the three dots are counted.
                For I = 1 To MaxLen - PLen - 3
                    If Mid(PathLong, I, 1) = "\" Then PosStrch = I
                Next
                PathShort = Left(PathLong, PosStrch) & "..." & Mid(PathLong, Pos)
            End If
        Else
            PathShort = PathLong
        End If
    End Function

    ''' <summary>
    ''' Returns exactly L characters: line breaks become spaces, longer text is cut and shorter text
    ''' is padded with blanks on the right.
    ''' </summary>
    Friend Function StringFixLen(ByVal S As String, ByVal L As Short) As String
        Dim SS As String

        S = StripCrLf(S)
        If Len(S) > L Then
            SS = Left(S, L)
        Else
            SS = S & Space(L - Len(S))
        End If
        StringFixLen = SS
    End Function

    ''' <summary>
    ''' Doubles every single quote so the text can sit inside a quoted SQL literal; "O'Neil" becomes
    ''' "O''Neil".
    ''' </summary>
    Friend Function DoubleQuote(ByVal S As String) As String
        Dim I As Short
        Dim M As String
        I = 1
        M = S
        If Len(S) > 0 Then
            Do
                I = InStr(I, M, "'")
                If I > 0 Then
                    ' After inserting, the search goes on two characters further, past the new
                    ' pair, so the same quote is not doubled again; a quote at the very end stops
                    ' the loop.
                    M = Left(M, I - 1) & "'" & Mid(M, I)
                    If I + 2 <= Len(M) Then
                        I = I + 2
                    Else
                        I = 0
                    End If
                End If
            Loop Until I = 0
        End If
        DoubleQuote = M
    End Function

    ''' <summary>
    ''' Replaces the current selection with NText (or inserts it at the caret) and puts the caret
    ''' right after the inserted text. Mid is 1-based, hence the +1 after the selection end.
    ''' </summary>
    Friend Sub TextInsertAtCursor(ByVal TBox As TextBox, ByVal NText As String)
        Dim Li As String
        With TBox
            Li = Left(.Text, .SelectionStart) & NText
            .Text = Li & Mid(.Text, .SelectionStart + .SelectionLength + 1)
            .SelectionLength = 0
            .SelectionStart = Li.Length
            .Select()
        End With
    End Sub

    ''' <summary>
    ''' Returns the stored value for OptName, or "" when no database is set. The whole Optionen
    ''' table is read and searched row by row; column 0 holds the name and column 1 the value.
    ''' </summary>
    Friend Function OptionGet(ByVal OptName As String) As String
        Dim OptVal As String = ""
        Dim Found As Boolean
        Dim rs As New ADODB.Recordset

        If GloDBLocalOrServer = "" Then
            OptionGet = ""
            Exit Function
        End If

        DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT * FROM Optionen", False)
        If Not rs.BOF Then
            rs.MoveFirst()
            Do
                If rs.Fields(0).Value = OptName Then
                    Found = True
                    ' Prefixing "" turns a DBNull value into an empty string.
                    OptVal = "" & rs.Fields(1).Value
                    Exit Do
                End If
                rs.MoveNext()
            Loop Until rs.EOF
        End If
        ' The folder options fall back to a "{DB-Pfad}" placeholder and always end with a
        ' backslash, so callers can append file names directly.
        If OptName = "Ordner_Bilder" Then
            If OptVal = "" Then OptVal = "{DB-Pfad}Bilder\"
            If Right(OptVal, 1) <> "\" Then OptVal = OptVal & "\"
        End If
        If OptName = "Ordner_Belege" Then
            If OptVal = "" Then OptVal = "{DB-Pfad}Belege\"
            If Right(OptVal, 1) <> "\" Then OptVal = OptVal & "\"
        End If
        If OptName = "Ordner_Dokumente" Then
            If OptVal = "" Then OptVal = "{DB-Pfad}Dokumente\"
            If Right(OptVal, 1) <> "\" Then OptVal = OptVal & "\"
        End If
        ' These defaults also apply when a row exists but is empty, because only the value is
        ' tested.
        If Right(OptName, 5) = "FontN" And OptVal = "" Then OptVal = "Arial"
        If Right(OptName, 5) = "FontS" And OptVal = "" Then OptVal = 10
        ' Unknown names starting with ">" offer the user a chance to enter the value through
        ' GetInput; this call still returns the empty value it read.
        If Left(OptName, 1) = ">" And Not Found Then
            If MessageBox.Show("Der Paramter " & OptName & " ist unbekannt." & vbNewLine & "Wollen Sie den Wert eintragen?",
                                "Fehler in Funktion 'WERT'", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                GetInput("WERT", OptName, "", "")
            End If
        End If
        If OptName = "Landescode" And OptVal = "" Then OptVal = "DE"
        If OptName = "NA_ColWidth" And OptVal = "" Then OptVal = "0"
        If OptName = "Datenbankart" And OptVal = "" Then OptVal = "MK"
        ' Font sizes are stored with either separator and returned in the form the current culture
        ' parses.
        If InStr(OptName, "FontS") > 0 Then OptVal = DecSepCheck(OptVal)
        If OptName = "DB_Maske_ColorSwap" And OptVal = "" Then OptVal = "False"
        If OptName = "EMail_Port" And OptVal = "" Then OptVal = "25"
        rs.Close()
        OptionGet = OptVal
    End Function

    ''' <summary>
    ''' Writes or deletes an option. Nothing happens when the database is read-only or not set, and
    ''' values longer than the column are refused with a warning instead of being cut.
    ''' </summary>
    Friend Sub OptionPut(ByVal OptName As String, ByVal OptVal As String)
        Dim Found As Boolean
        Dim rs As New ADODB.Recordset

        If GloDBFileRO Then Exit Sub
        If GloDBLocalOrServer = "" Then Exit Sub

        DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT * FROM Optionen", False)
        If rs.Fields(1).DefinedSize < Len(OptVal) Then
            MessageBox.Show(OptVal & vbNewLine & vbNewLine & "Die maximale Länge beträgt " & rs.Fields(1).DefinedSize & " Zeichen.",
                            "Speichern fehlgeschlagen!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            rs.Close()
            Exit Sub
        End If
        Do While Not rs.EOF
            If rs.Fields(0).Value = OptName Then
                Found = True
                Exit Do
            End If
            rs.MoveNext()
        Loop
        ' An empty value deletes the row, so a later OptionGet returns its default again.
        If OptVal = "" Then
            If Found Then rs.Delete(ADODB.AffectEnum.adAffectCurrent)
            rs.Close()
        Else
            If Not Found Then rs.AddNew()
            rs.Fields(0).Value = OptName
            If OptVal = "" Then
                rs.Fields(1).Value = DBNull.Value
            Else
                rs.Fields(1).Value = Left(OptVal, rs.Fields(1).DefinedSize)
            End If
            Try
                rs.Update()
                rs.Close()
            Catch ex As Exception
                rs.CancelUpdate()
                rs.Close()
                ' A failed write of "ACLRights" shows the Windows security message and marks the
                ' database read-only, so every later OptionPut returns at once.
                If OptName = "ACLRights" Then
                    WindowsSecurityMessage(GloDBLocalOrServer)   ' Windows Vista or higher calling ACL
                    GloDBFileRO = True
                Else
                    MessageBox.Show(OptName & vbNewLine & vbNewLine & ex.Message,
                                    "Speichern fehlgeschlagen!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Loads orientation and margins saved under FormRef. PrintDocument margins are in hundredths
    ''' of an inch, so the fallbacks are 0.8 inch, with 0.4 inch on the right.
    ''' </summary>
    Friend Sub OptionGetDoc(ByRef Doc As PrintDocument, ByVal FormRef As String)

        With Doc.DefaultPageSettings
            ' Only the exact text "TRUE" gives landscape; a missing row means portrait.
            .Landscape = OptionGet(FormRef & "_Landscape") = "TRUE"
            .Margins.Left = Val(OptionGet(FormRef & "_PaperLeft"))
            .Margins.Right = Val(OptionGet(FormRef & "_PaperRight"))
            .Margins.Top = Val(OptionGet(FormRef & "_PaperTop"))
            .Margins.Bottom = Val(OptionGet(FormRef & "_PaperBottom"))
            ' A stored margin of 0 cannot be kept, because 0 is also what a missing option reads
            ' as.
            If .Margins.Left = 0 Then .Margins.Left = 80
            If .Margins.Right = 0 Then .Margins.Right = 40
            If .Margins.Top = 0 Then .Margins.Top = 80
            If .Margins.Bottom = 0 Then .Margins.Bottom = 80
        End With
    End Sub

    Friend Sub OptionPutDoc(ByRef Doc As PrintDocument, ByVal FormRef As String)

        With Doc.DefaultPageSettings
            Dim LS As String = ""
            ' Portrait stores "", which deletes the row through OptionPut.
            If .Landscape Then LS = "TRUE"
            OptionPut(FormRef & "_Landscape", LS)
            OptionPut(FormRef & "_PaperLeft", .Margins.Left)
            OptionPut(FormRef & "_PaperRight", .Margins.Right)
            OptionPut(FormRef & "_PaperTop", .Margins.Top)
            OptionPut(FormRef & "_PaperBottom", .Margins.Bottom)
        End With
    End Sub

    ''' <summary>
    ''' Restores a form's position and size. The option name is the form name without a leading
    ''' "frm", or FormPara, followed by the primary screen height, so each screen resolution keeps
    ''' its own layout; frmMain on a 1080-pixel screen uses "Main1080_Left" and so on.
    ''' </summary>
    Friend Sub OptionGetLocation(ByRef Frm As Form, Optional ByVal FormPara As String = "")
        Dim Width As Short
        Dim OptWert As String
        Dim FName As String

        If FormPara = "" Then
            FName = Frm.Name
            If Left(FName, 3) = "frm" Then FName = Mid(FName, 4)
        Else
            FName = FormPara
        End If
        FName = FName & Trim(Str(Screen.PrimaryScreen.Bounds.Height))

        OptWert = OptionGet(FName & "_Left")
        ' Top is only restored when a Left value exists.
        If OptWert <> "" Then
            Frm.Left = Val(OptWert)
            Frm.Top = OptionGet(FName & "_Top")
        End If


        ' Size is only restored for sizable forms, and each dimension is at least 200 pixels.
        If Frm.FormBorderStyle = FormBorderStyle.Sizable Then
            OptWert = OptionGet(FName & "_Width")
            If OptWert <> "" Then
                Width = Val(OptWert)
                If Width < 200 Then Width = 200
                Frm.Width = Width
                Width = CShort(OptionGet(FName & "_Height"))
                If Width < 200 Then Width = 200
                Frm.Height = Width
            End If
        End If

        With Screen.AllScreens
            Dim DispSize As New Rectangle
            DispSize = Screen.PrimaryScreen.Bounds
            ' An upper bound of 0 means a single screen; a form left beyond its width is then
            ' shifted back by one screen width. Width is reused here for the bound.
            Width = .GetUpperBound(0)
            If Width = 0 Then
                If Frm.Left > DispSize.Width Then Frm.Left -= DispSize.Width
            End If
            ' Height and width are limited to the primary screen size whatever the monitor count.
            If Frm.Height > DispSize.Height Then Frm.Height = DispSize.Height
            If Frm.Width > DispSize.Width Then Frm.Width = DispSize.Width
        End With

    End Sub

    ''' <summary>
    ''' Saves position and size under the same name OptionGetLocation builds. Maximized or minimized
    ''' forms are skipped so their bounds do not replace the normal layout.
    ''' </summary>
    Friend Sub OptionPutLocation(ByRef Frm As Form, Optional ByVal FormPara As String = "")

        Dim FName As String

        If Frm.WindowState <> FormWindowState.Normal Then Exit Sub

        If FormPara = "" Then
            FName = Frm.Name
            If Left(FName, 3) = "frm" Then FName = Mid(FName, 4)
        Else
            FName = FormPara
        End If
        FName = FName & Trim(Str(Screen.PrimaryScreen.Bounds.Height))

        OptionPut(FName & "_Left", Frm.Left)
        OptionPut(FName & "_Top", Frm.Top)
        If Frm.FormBorderStyle = FormBorderStyle.Sizable Then
            OptionPut(FName & "_Width", Frm.Width)
            OptionPut(FName & "_Height", Frm.Height)
        End If
    End Sub


    ''' <summary>
    ''' Parses a tag of twelve ";"-separated parts: the object kind, then eleven "Xxxxx=value" parts
    ''' whose six-character prefix is cut off by Mid(…, 7). Fewer than twelve parts make the
    ''' indexing fail.
    ''' </summary>
    Friend Sub LabPicTagsToVar(ByVal T As String, ByRef Objekt As String, ByRef FName As String, ByRef FAlig As Integer,
                               ByRef FSize As Single, ByRef FBold As Boolean, ByRef FItal As Boolean, ByRef FLine As Boolean,
                               ByRef FSOut As Boolean, ByRef FColr As Integer, ByRef PWidt As Single, ByRef PColr As Integer,
                               ByRef Conte As String)
        Dim S() As String

        S = Split(T, ";")
        Objekt = S(0)
        FName = Mid(S(1), 7)
        FAlig = CInt(Mid(S(2), 7))
        ' Pen widths and font sizes go through DecSepCheck, so tags saved under either decimal
        ' separator can be read.
        FSize = CSng(DecSepCheck(Mid(S(3), 7)))
        FBold = (Mid(S(4), 7) = "True")
        FItal = (Mid(S(5), 7) = "True")
        FLine = (Mid(S(6), 7) = "True")
        FSOut = (Mid(S(7), 7) = "True")
        FColr = CInt(Mid(S(8), 7))
        PWidt = CSng(DecSepCheck(Mid(S(9), 7)))
        PColr = CInt(Mid(S(10), 7))
        Conte = Mid(S(11), 7)
        ' Text content may itself contain ";", so for text objects everything after the first
        ' "Conte=" is taken instead of the split part.
        If Objekt = "Text" And UBound(S) > 11 Then
            Conte = Mid(T, InStr(T, "Conte=") + 6)
        End If
    End Sub

    ''' <summary>
    ''' Items are "Nachname Vorname MNr" for members or "Gruppe GNr" for groups, so the number is
    ''' the last word. Unless all is set, rows are limited by the DBRefDate(1) condition. The first
    ''' item is selected if there is one.
    ''' </summary>
    Friend Sub ComboFillMitglGrupp(ByRef CoBox As ComboBox, ByVal all As Boolean, Optional ByVal Gruppen As Boolean = False)
        Dim rs As New ADODB.Recordset
        Dim WhereClause As String
        Dim Sele As String
        Dim KF1 As String
        Dim KF2 As String

        WhereClause = ""
        If Not all Then
            WhereClause = " WHERE " & DBRefDate(1)
        End If
        ' KEYFIELDNAMES(KF_NAC) and (2) must be filled before this is called.
        KF1 = KEYFIELDNAMES(KF_NAC)
        KF2 = KEYFIELDNAMES(KF_VOR)
        If Not Gruppen Then
            Sele = "SELECT MNr, " & KF1 & ", " & KF2 & " FROM Mitglieder" & WhereClause & " ORDER BY " & KF1 & "," & KF2
        Else
            Sele = "SELECT GNr, Gruppe FROM Gruppen" & WhereClause & " ORDER BY Gruppe"
        End If
        DBOpenADODBRecordSet(True, GloADOConn, rs, Sele, False)
        CoBox.Items.Clear()
        If Not Gruppen Then
            Do While Not rs.EOF
                CoBox.Items.Add(rs.Fields(1).Value & " " & rs.Fields(2).Value & " " & rs.Fields(0).Value)
                rs.MoveNext()
            Loop
        Else
            Do While Not rs.EOF
                CoBox.Items.Add(rs.Fields(1).Value & " " & rs.Fields(0).Value)
                rs.MoveNext()
            Loop
        End If
        If CoBox.Items.Count > 0 Then CoBox.SelectedIndex = 0
        rs.Close()
    End Sub

    ''' <summary>
    ''' Lists section names in descending order and selects the first. The loop adds before testing
    ''' EOF, so the table must hold at least one row.
    ''' </summary>
    Friend Sub ComboFillAbschnitte(ByRef coBox As ComboBox)
        Dim rs As New ADODB.Recordset

        DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT * FROM Abschnitt ORDER BY NameI DESC", False)
        coBox.Items.Clear()
        Do
            coBox.Items.Add(rs.Fields("NameI").Value)
            rs.MoveNext()
        Loop Until rs.EOF
        coBox.SelectedIndex = 0
        rs.Close()
    End Sub

    Friend Sub ComboFillPosiKonten(ByRef CoBox As ComboBox, ByVal Art As String, ByVal Wahl As String, ByVal Alle As Boolean)
        ' Art "HP": Haushaltspositionen, "KO": Konten. Without Alle the plan of the current section
        ' is listed in its order, with Alle every row of the table by name. Sum, comment and page
        ' rows ("#", ".", "/") take no bookings and are left out. Wahl is the name to select;
        ' without a match the first item is chosen.
        Dim rs As New ADODB.Recordset
        Dim Sele As String

        If Art = "HP" Then
            Sele = If(Alle, "SELECT NameI FROM [Position] ORDER BY NameI", GetQueryHP(1))
        Else
            Sele = If(Alle, "SELECT NameI FROM Konto ORDER BY NameI", GetQueryKO(1))
        End If
        DBOpenADODBRecordSet(True, GloADOConn, rs, Sele, False)
        CoBox.Items.Clear()
        Do While Not rs.EOF
            ' DBNull names are skipped as well as the special rows.
            If rs.Fields(0).Value IsNot DBNull.Value AndAlso Not HPlanSonderzeile(rs.Fields(0).Value, True) Then
                CoBox.Items.Add(rs.Fields(0).Value)
            End If
            rs.MoveNext()
        Loop
        rs.Close()
        ' FindStringExact gives -1 when Wahl is not listed, which the next line replaces with the
        ' first item.
        CoBox.SelectedIndex = CoBox.FindStringExact(Wahl)
        If CoBox.SelectedIndex < 0 And CoBox.Items.Count > 0 Then CoBox.SelectedIndex = 0
    End Sub


    ''' <summary>
    ''' Shows a hint when no list query exists; otherwise it loads the query's column names and
    ''' leaves a prompt in the text field.
    ''' </summary>
    Friend Sub ComboFillListenSQLFields(ByRef CoBox As ComboBox, ByVal FName As String)
        If GloListenSQL = "" Then
            CoBox.Text = "keine Abfrage vorhanden"
        Else
            If GloListenSQL <> ay Then
                Call ComboFillFieldNames(CoBox, GloListenSQL, False, FName)
                CoBox.Text = "Bitte Datenfeld wählen ..."
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs SQL only to read its column list and puts the column names into the box. Afterwards the
    ''' first entry is selected, and then FName if it is among the names.
    ''' </summary>
    Friend Sub ComboFillFieldNames(ByRef CoBox As ComboBox, ByVal SQL As String, ByVal Curr As Boolean, ByVal FName As String)
        Dim I As Short
        Dim rs As New ADODB.Recordset

        DBOpenADODBRecordSet(True, GloADOConn, rs, SQL, False)
        CoBox.Items.Clear()
        For I = 0 To rs.Fields.Count - 1
            ' With Curr set, only currency columns are listed: on the server these are DECIMAL,
            ' which ADO reports as adNumeric (131), as frmKB_Maske also counts them.
            If Curr Then
                If rs.Fields(I).Type = ADODB.DataTypeEnum.adCurrency Or rs.Fields(I).Type = ADODB.DataTypeEnum.adNumeric Then CoBox.Items.Add(rs.Fields(I).Name)
            Else
                CoBox.Items.Add(rs.Fields(I).Name)
            End If
        Next I
        CoBox.SelectedIndex = 0
        For I = 0 To CoBox.Items.Count - 1
            If CoBox.Items(I) = FName Then
                CoBox.SelectedItem = FName
            End If
        Next I
        rs.Close()
    End Sub

End Module
