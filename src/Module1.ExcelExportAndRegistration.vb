Imports System.Globalization
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing

Partial Module Module1
    ' Aufgabe : Datenbankfunktionen 
    ' Übergabe: Daten
    ' Rückgabe: Abhängig von der Ausführung

    Friend Sub ExportQueryToExcelSheet(ByVal Query As String, ByRef WS As Microsoft.Office.Interop.Excel.Worksheet, ByVal HeadLine As String)
        ' Aufgabe : Füllt ein Arbeitsblatt mit dem Ergebnis eines Recordsets 
        ' Übergabe: Recordset 
        ' Rückgabe: Datenarbeitsblatt

        Dim I As Short
        Dim Y As Short
        Dim RowCount As Short
        Dim ColCount As Short
        Dim B As String, LookUp As String
        Dim RsKontoplan As New ADODB.Recordset
        Dim RowGap As Short
        Dim EmptyRowCounter As Short
        Dim KB_Steuer_Checked As String
        Dim n As Short

        LookUp = ""
        ' With the KB_Steuer option set, n is 3, and the cash-book amount and sum columns from n +
        ' 7 on move three columns to the right. The extra sum columns n + 7 and n + 8 are only
        ' written then.
        KB_Steuer_Checked = OptionGet("KB_Steuer")

        n = 0
        If KB_Steuer_Checked <> "" Then n = 3

        RowGap = 0
        ' Uses the same search for four empty cells in column A as the grid export, so a later
        ' export lands below the earlier ones. On an empty sheet RowGap ends at 3: the headline
        ' goes in row 2 and the field names in row 3.
        Do While EmptyRowCounter < 4
            RowGap = RowGap + 1
            If CStr(WS.Cells(RowGap, 1).value) = "" Then
                EmptyRowCounter = EmptyRowCounter + 1
            Else
                EmptyRowCounter = 0
            End If
        Loop
        RowGap = RowGap - 1
        DBOpenADODBRecordSet(True, GloADOConn, RsKontoplan, Query, False) 'recordset zum export

        ColCount = RsKontoplan.Fields.Count
        ' RowCount sets how many records the loop below reads and where the sum row goes.
        RowCount = RsKontoplan.RecordCount

        LookUp = GloKBAbschnittName()

        ' Member, group and cash-book exports get a readable analysis of the query in the
        ' headline, and account exports get the section name. Other headlines leave the cell
        ' empty, but it is still merged and formatted.
        If HeadLine = "Mitglieder" Or HeadLine = "Gruppen" Then
            WS.Cells(RowGap - 1, 1) = HeadLine & " " & GetQueryMG_Analyse(Query, False)
        End If
        If HeadLine = "Kassenbuch" Then
            WS.Cells(RowGap - 1, 1) = HeadLine & " " & GetQueryKB_Analyse(Query)
        End If
        If HeadLine = "Konten" Then
            WS.Cells(RowGap - 1, 1) = HeadLine & " von " & LookUp
        End If
        With WS.Range(WS.Cells(RowGap - 1, 1), WS.Cells(RowGap - 1, ColCount))
            .Merge()
            .Font.Size = 14
            .HorizontalAlignment = -4108
        End With
        For I = 0 To RsKontoplan.Fields.Count - 1
            WS.Cells(RowGap, I + 1) = RsKontoplan.Fields(I).Name
        Next
        ' Budget exports overwrite the headers of columns 7 to 9 with the plan of the current
        ' section and of the next two sections from NextAbschnitt.
        If HeadLine = "Haushaltsplan" Then
            WS.Cells(RowGap, 7) = "Plan " & LookUp
            WS.Cells(RowGap, 8) = "Plan " & NextAbschnitt(1, LookUp)
            WS.Cells(RowGap, 9) = "Plan " & NextAbschnitt(2, LookUp)
        End If
        With WS.Range(WS.Cells(RowGap, 1), WS.Cells(RowGap, ColCount + 1))
            .HorizontalAlignment = HorizontalAlignment.Center
            .Font.Bold = True
        End With

        For Y = 1 To RowCount
            For I = 0 To RsKontoplan.Fields.Count - 1
                If RsKontoplan.Fields(I).Value Is System.DBNull.Value Then
                    B = "" ' Leeren String zuweisen, wenn der Feldwert DBNull ist
                Else
                    ' Values are cut to 80 characters, and NULL becomes an empty cell.
                    B = Microsoft.VisualBasic.Left(RsKontoplan.Fields(I).Value, 80)
                End If
                ' The cell turns red when InValue of the text is below zero.
                If InValue(B) < 0 Then WS.Cells(Y + RowGap, I + 1).Font.ColorIndex = 3
                If RsKontoplan.Fields(I).Type = ADODB.DataTypeEnum.adBoolean And B <> "" Then
                    If RsKontoplan.Fields(I).Value Then
                        B = "ja"
                    Else
                        B = "nein"
                    End If
                End If
                ' Currency, single and Steuer fields are written as decimals so Excel can add them
                ' up. Everything else goes in as text.
                If (RsKontoplan.Fields(I).Type = ADODB.DataTypeEnum.adCurrency Or RsKontoplan.Fields(I).Type = ADODB.DataTypeEnum.adSingle) And B <> "" Then
                        WS.Cells(Y + RowGap, I + 1) = CDec(B)
                Else
                        WS.Cells(Y + RowGap, I + 1) = B
                End If
                If B <> "" And RsKontoplan.Fields(I).Name = "Steuer" Then
                    WS.Cells(Y + RowGap, I + 1) = CDec(B)
                End If
            Next
            RsKontoplan.MoveNext()
        Next Y

        If HeadLine = "Haushaltsplan" Then
            Dim Buffer As String
            Dim FirstGapRow As Short
            Dim GapCount As Short, EmptyCount As Short
            Dim ColStart As Short
            Dim RowOffset As Short
            Dim Rng As Microsoft.Office.Interop.Excel.Range

            ColStart = 5
            ' In a budget export, a row whose column 3 starts with "#" becomes a subtotal row. If
            ' InValue yields 3, the loop walks upward until three ordinary rows are passed. Each
            ' row starting with "#", "." or "/" along the way widens the range by one, so with one
            ' such row in between, EmptyCount is 4.
            For Y = 1 To RowCount
                Buffer = WS.Cells(Y + RowGap, 3).value
                'wenn erste Stelle = # oder = . oder = / dann
                If Microsoft.VisualBasic.Left(Buffer, 1) = "#" Then
                    FirstGapRow = InValue(Buffer)
                    EmptyCount = FirstGapRow
                    RowOffset = 1
                    Do
                        If Y + RowGap - RowOffset > 0 Then
                            LookUp = Microsoft.VisualBasic.Left(WS.Cells(Y + RowGap - RowOffset, 3).value, 1)
                            If LookUp = "#" Or LookUp = "." Or LookUp = "/" Then
                                EmptyCount = EmptyCount + 1
                                FirstGapRow = FirstGapRow + 1
                            End If
                        End If
                        RowOffset = RowOffset + 1
                        FirstGapRow = FirstGapRow - 1
                    Loop Until FirstGapRow <= 0
                    ' The range is clipped so it never starts above row 1.
                    If Y + RowGap - EmptyCount < 1 Then EmptyCount = Y + RowGap - 1
                    ' The subtotal formulas fill columns 4 to ColCount of the marker row.
                    For GapCount = ColStart - 1 To ColCount
                        WS.Cells(Y + RowGap, GapCount).Formula = "=SUBTOTAL(9,R[-" & Trim(EmptyCount) & "]C:R[-1]C)"
                    Next GapCount
                End If

                Rng = WS.Range(WS.Cells(Y + RowGap, 1), WS.Cells(Y + RowGap, ColCount))
                'Farben einstellen...
                If Microsoft.VisualBasic.Left(WS.Cells(Y + RowGap, 3).Value, 1) = "#" Then Rng.Interior.Color = 6750207
                ' Rows are tinted by the first character of column 3, with one colour each for
                ' "#", "." and "/".
                If Microsoft.VisualBasic.Left(WS.Cells(Y + RowGap, 3).Value, 1) = "." Then Rng.Interior.Color = 10079487
                If Microsoft.VisualBasic.Left(WS.Cells(Y + RowGap, 3).Value, 1) = "/" Then Rng.Interior.Color = 6750105
                Rng = Nothing
            Next Y
        End If
        If HeadLine = "Kassenbuch E-A" Then
            ' Shifts columns n + 9 and n + 10 one column right while keeping n + 9. Negatives are
            ' then blanked in n + 9 and positives in n + 10, so income and expense stand in
            ' separate columns.
            WS.Range(WS.Cells(RowGap, n + 9), WS.Cells(RowGap + RowCount, n + 10)).Copy
            WS.Range(WS.Cells(RowGap, n + 10), WS.Cells(RowGap + RowCount, n + 11)).PasteSpecial(Microsoft.Office.Interop.Excel.XlPasteType.xlPasteAll, Microsoft.Office.Interop.Excel.XlPasteSpecialOperation.xlPasteSpecialOperationNone)
            WS.Range(WS.Cells(1, 1), WS.Cells(1, 1)).Select()

            For Y = RowGap + 1 To RowCount + RowGap
                If Val(WS.Cells(Y, n + 9).value) < 0 Then WS.Cells(Y, n + 9).value = ""
                If Val(WS.Cells(Y, n + 10).value) > 0 Then WS.Cells(Y, n + 10).value = ""
            Next Y
        End If

        If Microsoft.VisualBasic.Left(HeadLine, 10) = "Kassenbuch" Then
            ' Cash-book exports get a sum row under the data, with "SUMME:" in column 6 and
            ' SUBTOTAL formulas over the RowCount rows above. RowCount then grows by one so the
            ' formatting below includes this row.
            LookUp = "=SUBTOTAL(9,R[-" & Trim(RowCount) & "]C:R[-1]C)"
            WS.Cells(RowCount + RowGap + 1, 6) = "SUMME:"
            If n > 0 Then
                WS.Cells(RowCount + RowGap + 1, n + 7).Formula = LookUp
                WS.Cells(RowCount + RowGap + 1, n + 8).Formula = LookUp
            End If
            WS.Cells(RowCount + RowGap + 1, n + 9).Formula = LookUp
            If HeadLine = "Kassenbuch E-A" Then
                WS.Cells(RowCount + RowGap + 1, n + 10).Formula = LookUp
                WS.Cells(RowCount + RowGap + 1, n + 10).Font.ColorIndex = 3
            End If
            RowCount = RowCount + 1
        End If

        ' The row at RowCount + RowGap is coloured. For cash books this is the sum row, and for
        ' budget and account plans it is the last record row. Budget exports also colour the
        ' header row.
        If HeadLine = "Haushaltsplan" Or HeadLine = "Kontenplan" Or Microsoft.VisualBasic.Left(HeadLine, 10) = "Kassenbuch" Then
            WS.Range(WS.Cells(RowCount + RowGap, 1), WS.Cells(RowCount + RowGap, ColCount)).Interior.Color = 16764057
        End If
        If HeadLine = "Kassenbuch E-A" Then
            WS.Cells(RowCount + RowGap, n + 9).Interior.Color = 16764057
        End If
        If HeadLine = "Haushaltsplan" Then
            WS.Range(WS.Cells(RowGap, 1), WS.Cells(RowGap, ColCount)).Interior.Color = 16764057
        End If

        WS.Range(WS.Cells(RowGap, 1), WS.Cells(RowCount + RowGap, ColCount)).Font.Size = 12

        For I = 1 To ColCount
            ' Number formats follow each field's type and cover the same rows as the data,
            ' including any sum row.
            If RsKontoplan.Fields(I - 1).Type = ADODB.DataTypeEnum.adDecimal Or RsKontoplan.Fields(I - 1).Type = ADODB.DataTypeEnum.adSingle Then WS.Range(WS.Cells(RowGap + 1, I), WS.Cells(RowGap + RowCount, I)).NumberFormat = "###,###,##0.0"
            If RsKontoplan.Fields(I - 1).Type = ADODB.DataTypeEnum.adCurrency Then WS.Range(WS.Cells(RowGap + 1, I), WS.Cells(RowGap + RowCount, I)).NumberFormat = "###,###,##0.00 $"
            If RsKontoplan.Fields(I - 1).Type = ADODB.DataTypeEnum.adBoolean Then WS.Range(WS.Cells(RowGap + 1, I), WS.Cells(RowGap + RowCount, I)).HorizontalAlignment = -4108
            If RsKontoplan.Fields(I - 1).Name = "Steuer" Then WS.Range(WS.Cells(RowGap + 1, I), WS.Cells(RowGap + RowCount, I)).NumberFormat = "###,###,##0.00 $"
        Next
        If HeadLine = "Kassenbuch E-A" Then WS.Range(WS.Cells(RowGap + 1, n + 10), WS.Cells(RowGap + RowCount, n + 10)).NumberFormat = "###,###,##0.00 $"
        RsKontoplan.Close()
        WS.Columns.AutoFit()
        WS.Visible = Microsoft.Office.Interop.Excel.XlSheetVisibility.xlSheetVisible 'Worksheet anzeigen
        ' The sheet name takes the first 14 characters of the headline.
        WS.Name = Microsoft.VisualBasic.Left(HeadLine, 14)
    End Sub

    ''' <summary>
    ''' Shows the page-setup dialog for Doc. In a metric region outside Mono, the margins are
    ''' multiplied by 2.54 before the dialog opens and divided back if the user cancels, so 100
    ''' becomes 254 and then 100 again.
    ''' </summary>
    Friend Sub PrintPageSetupDialog(ByRef Doc As PrintDocument)
        ' Aufgabe : Anzeigen und Festlegen von Seiteneinrichtungsinformationen für die Druckausgabe 

        Dim Ri As RegionInfo = RegionInfo.CurrentRegion
        Dim PSD As New PageSetupDialog
        Dim M As Margins

        PSD.AllowOrientation = True
        PSD.AllowPaper = True
        PSD.Document = Doc

        M = Doc.DefaultPageSettings.Margins
        ' Mono's dialog converts between hundredths of an inch and millimetres itself.
        If Ri.IsMetric And Type.GetType("Mono.Runtime") Is Nothing Then
            M.Bottom = M.Bottom * 2.54
            M.Top = M.Top * 2.54
            M.Left = M.Left * 2.54
            M.Right = M.Right * 2.54
        End If
        If PSD.ShowDialog() = DialogResult.OK Then
            ' It shows whole millimetres: a margin returned in the same millimetre keeps its value.
            With Doc.DefaultPageSettings.Margins
                If Math.Round(.Bottom * 0.254) = Math.Round(M.Bottom * 0.254) Then .Bottom = M.Bottom
                If Math.Round(.Top * 0.254) = Math.Round(M.Top * 0.254) Then .Top = M.Top
                If Math.Round(.Left * 0.254) = Math.Round(M.Left * 0.254) Then .Left = M.Left
                If Math.Round(.Right * 0.254) = Math.Round(M.Right * 0.254) Then .Right = M.Right
            End With
        Else
            If Ri.IsMetric And Type.GetType("Mono.Runtime") Is Nothing Then
                M.Bottom = M.Bottom / 2.54
                M.Top = M.Top / 2.54
                M.Left = M.Left / 2.54
                M.Right = M.Right / 2.54
            End If
        End If
        M = Nothing

    End Sub

    ''' <summary>
    ''' FName serves as the title of the read-only warning.
    ''' </summary>
    Friend Sub WindowsSecurityMessage(ByVal FName As String)
        ' Aufgabe : Zeigt eine Warnmeldung an, wenn die Datenbank im Nur-Lesen-Modus geöffnet wurde.
        ' Übergabe: -
        ' Rückgabe: -
        Windows.Forms.MessageBox.Show("Kein Schreibzugriff möglich!" & vbNewLine & "Die Datenbank wird im Modus'NUR LESEN' geöffnet.", FName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Sub

    ''' <summary>
    ''' Encrypt and Decrypt build cls3Des with the same fixed key, so Decrypt only recovers text
    ''' that Encrypt produced with that key.
    ''' </summary>
    Friend Function Encrypt(ByVal S As String)
        Dim Encrypter As New cls3Des("#DBT$hgH_\Uy")

        ' Aufgabe : Verschlüsselung eines Strings mit Triple-DES-Verschlüsselungsmethode 
        ' Übergabe: -
        ' Rückgabe: Verschlüsselter String
        Encrypt = Encrypter.EncryptData(S)

    End Function

    Friend Function Decrypt(ByVal S As String) As Object
        Dim Decrypter As New cls3Des("#DBT$hgH_\Uy")

        Decrypt = ""
        'Security-Exception, falls mit unterschiedlichen Keys ver- und dann entschlüsselt werden soll.
        Try
            ' Aufgabe : Entschlüsselung eines TripleDES-verschlüsselten Textes 
            ' Übergabe: TripleDES-Stream
            ' Rückgabe: -
            Decrypt = Decrypter.DecryptData(S)
        Catch ex As System.Security.Cryptography.CryptographicException
            ' A CryptographicException, such as for text encrypted with another key, yields an
            ' empty string instead of an error.
            Decrypt = ""
        End Try
    End Function

    ''' <summary>
    ''' Fills GloInfo with five decrypted lines and checks them with a sum of character codes, each
    ''' weighted by its position. For "AB" the sum would be 65 × 1 + 66 × 2 = 197. The text is kept
    ''' and True returned only when the sum matches the expected value; otherwise GloInfo is
    ''' cleared.
    ''' </summary>
    Friend Function TaltaNoText() As Boolean
        Dim I As Short
        Dim S As Integer

        ' Aufgabe : Aufbau dynamischer Text
        ' Übergabe: -
        ' Rückgabe: True, wenn String zusammengesetzt werden kann

        GloInfo = Decrypt("milabex.de ist Ihre InternetGoldgrube") & vbNewLine
        GloInfo &= Decrypt("Gratis Vorlagen für Microsoft Office") & vbNewLine
        GloInfo &= Decrypt("Software für Hobby und Selbstständige") & vbNewLine & vbNewLine
        GloInfo &= Decrypt("Vorsicht milabex.de ist bekannt und beliebt") & vbNewLine & vbNewLine
        GloInfo &= Decrypt("http://www.milabex.de")

        ' Because each character counts with its position, a changed, missing or moved character
        ' alters the sum.
        For I = 1 To Len(GloInfo)
            S += AscW(Mid(GloInfo, I, 1)) * I
        Next
        If S = 334937 Then
            TaltaNoText = True
        Else
            GloInfo = ""
            TaltaNoText = False
        End If

    End Function

    ''' <summary>
    ''' Reads four text parts and a check value from the application's registry section
    ''' "Registrierung". It returns the parts joined by spaces, or an empty string when the check
    ''' value fits neither checksum.
    ''' </summary>
    Friend Function GetRegistrierung() As String
        Dim RegisterString As String
        Dim RegArr(5) As String
        Dim I As Short
        Dim CSum1 As Integer, CSum2 As Integer
        Dim OK As Boolean = False

        ' Aufgabe : Text aus dem System-Registry lesen
        ' Übergabe: -
        ' Rückgabe: Registriertext oder Leerstring

        RegisterString = Space(100)

        RegArr(1) = GetSetting(Application.ProductName, "Registrierung", "1", "")
        RegArr(2) = GetSetting(Application.ProductName, "Registrierung", "2", "")
        RegArr(3) = GetSetting(Application.ProductName, "Registrierung", "3", "")
        RegArr(4) = GetSetting(Application.ProductName, "Registrierung", "4", "")
        RegArr(5) = GetSetting(Application.ProductName, "Registrierung", "5", "")

        For I = 1 To 4
            RegArr(I) = Trim(RegArr(I))
        Next I
        ' Each part fills a fixed 25-character slot of the 100-character buffer. Shorter parts
        ' leave spaces and longer ones are cut at 25, so the checksums always cover exactly 100
        ' characters.
        Mid(RegisterString, 1, 25) = RegArr(1)
        Mid(RegisterString, 26, 25) = RegArr(2)
        Mid(RegisterString, 51, 25) = RegArr(3)
        Mid(RegisterString, 76, 25) = RegArr(4)

        ' The two checksums weight each character code differently. A match with CSum1 marks a
        ' normal registration, and a match with CSum2 sets GloServerRegistered. If neither
        ' matches, GloServerRegistered keeps its previous value.
        For I = 1 To 100
            CSum1 += Asc(Mid(RegisterString, I, 1)) * (31 + I)
            CSum2 += Asc(Mid(RegisterString, I, 1)) * (33 + I)
        Next
        If Trim(RegArr(5)) = Trim(Str(CSum1)) Then
            OK = True
            GloServerRegistered = False
        End If
        If Trim(RegArr(5)) = Trim(Str(CSum2)) Then
            OK = True
            GloServerRegistered = True
        End If


        If OK Then
            RegisterString = RegArr(1) & " " & RegArr(2) & " " & RegArr(3) & " " & RegArr(4)
            GetRegistrierung = RegisterString
        Else
            GetRegistrierung = ""
        End If

    End Function

End Module
