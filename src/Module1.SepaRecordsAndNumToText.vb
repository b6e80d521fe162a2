' Declares record structures for bank statements, DTAUS and SEPA direct-debit data, collection
' lists and evaluation stores, and reads a SEPA direct-debit XML file line by line through one
' module-level StreamReader. SEPA_GetRecord is driven by an action string whose calls must follow
' the file: "FILE" picks the path, "OPEN" opens the reader, "HEADER" reads the group and payment
' header once, any other action reads the next transaction, and "CLOSE" releases the reader.
' SEPA_GetNextElement does the tag extraction, either by advancing the shared reader or by
' searching text captured earlier. Helpers convert dates between ISO and dotted form, spell
' integers as German words, turn integers into letter codes and render QR codes.
Option Explicit On
Option Infer On
Imports System.IO
Imports System.Text

Partial Module Module1
#Region "Deklarationen Eingabe/Ausgabe"
#Region "Kontoauszug-Datei"
    Friend Structure KBRecord 'Kontoblattsicht
        Friend Abschnitt As String
        Friend Folge As Short
        Friend Datum As Date
        Friend Position As String
        Friend Verwendungszweck As String
        Friend Mitglied As String
        Friend Gruppe As String
        Friend Steuersatz As Integer
        Friend Betrag As Decimal
        Friend Konto As String
        Friend Auszug As Integer
    End Structure
#End Region

#End Region
#Region "DTAUS-Schnittstelle Import"
    Friend Structure DTAUSHeader
        Friend File As String
        Friend ABLZ As String
        Friend AVerN As String
        Friend ADate As String
        Friend AKto As String
        Friend AEuro As String
        Friend CZwck As String
        Friend ESuDS As Short
        Friend ESuDM As Decimal
        Friend ESuKto As Long
        Friend ESuBLZ As Long
    End Structure
    Friend Structure DTAUSRecord
        Friend File As String
        Friend CName As String
        Friend CBLZ As String
        Friend CKto As String
        Friend CDM As Decimal
        Friend CiZwck As String
    End Structure
#End Region
#Region "Einzugsdaten und Kassenbuchblattsicht"
    Friend Structure DTAUSEinzugsdaten
        Friend MitglNr As Integer
        Friend NNMitgl As String
        Friend VNMitgl As String
        Friend Konto As String
        Friend BLZ As String
        Friend SOLL As Decimal
        Friend IST As Decimal
        Friend MNrZahler As Integer
        Friend NNZahler As String
        Friend VNZahler As String
        Friend Kontoinhaber As String
        Friend VerwZweck As String
    End Structure
#End Region
#Region "Spendensammelaktion"
    Friend Structure SEPAEinzugsdaten
        Friend MitglNr As Integer
        Friend NNMitgl As String
        Friend VNMitgl As String
        Friend IBAN As String
        Friend BIC As String
        Friend DOS As String
        Friend BTG As Decimal
        Friend KTO As Decimal
        Friend Kontoinhaber As String
        Friend MNrZahler As Integer
        Friend NNZahler As String
        Friend VNZahler As String
        Friend VerwZweck As String
    End Structure
#End Region
#Region "SEPA-Datei für Einzug"
    Friend Structure SEPAHeader
        Friend File As String
        Friend pain As String
        Friend Erstellt As String
        Friend Fällig As String
        Friend Verein As String
        Friend Zweck As String
        Friend Name As String
        Friend IBAN As String
        Friend BIC As String
        Friend GläubigerID As String
        Friend Summe As String
        Friend Anzahl As String
        Friend SeqType As String
    End Structure
    Friend Structure SEPARecord
        Friend Name As String
        Friend ID As String
        Friend Betrag As Decimal
        Friend Zweck As String
        Friend BIC As String
        Friend IBAN As String
        Friend DOS As String
    End Structure
#End Region
#Region "Plan- und Kontospeicher für Datenauswertungen"
    Friend Structure GloPlanSpeicherZeile
        Friend ID As Integer
        Friend Name As String
        Friend Count As Integer
        Friend Sum As Decimal
        Friend Differenz As Decimal
        Friend HPlan0 As Decimal
        Friend HPlan1 As Decimal
        Friend HPlan2 As Decimal
    End Structure
    Friend Structure GloKontoSpeicherZeile
        Friend ID As Integer
        Friend Name As String
        Friend Count As Integer
        Friend Sum As Decimal
        Friend Bankleitzahl As String
        Friend Kontonummer As String
    End Structure

#End Region

    ''' <summary>
    ''' Set by "HEADER" and cleared after the first transaction, so the header purpose is taken only
    ''' from the first record.
    ''' </summary>
    Private SEPAErsterDatensatz As Boolean
    ''' <summary>
    ''' Kept between the "FILE" and "OPEN" calls; it stays empty when the dialog is cancelled, and
    ''' "OPEN" then returns without opening anything.
    ''' </summary>
    Private SEPADateiName As String
    Private SEPALeser As StreamReader
    ''' <summary>
    ''' Each call does one step of the read, chosen by Action; Header and Record are filled in
    ''' place, and an empty Record.Name after a record read tells the caller that no transaction is
    ''' left.
    ''' </summary>
    Friend Sub SEPA_GetRecord(ByVal Action As String, ByRef Header As SEPAHeader, ByRef Record As SEPARecord, Optional ByVal SEPAFile As String = "")
#Region "Variabeln gehören zu Sub SEPA_GetRecord"
        Dim Zeile As String
        Dim Dialog As New OpenFileDialog
        Dim MyBIC As String
        Dim TrennPos As Short
        Dim DES As String
#End Region

        Select Case Action
            Case "FILE"
                If SEPAFile = "" Then
                    Dialog.Title = "SEPA Lastschriftdatei lesen"
                    Dialog.Filter = "Datei (*.xml)|*.xml|Alle Dateien|*.*"
                    SEPADateiName = ""
                    If Dialog.ShowDialog = DialogResult.OK Then
                        SEPADateiName = Dialog.FileName
                    End If
                Else
                    SEPADateiName = SEPAFile
                End If
                Header.File = SEPADateiName
            Case "OPEN"
                If SEPADateiName = "" Then Exit Sub
                SEPALeser = New StreamReader(SEPADateiName, Encoding.UTF8)
            Case "CLOSE"
                SEPALeser.Close()
            Case "HEADER"
                ' Returns the pain version text of the Document line; empty means the reader found
                ' nothing.
                Zeile = CStr(SEPA_GetNextElement(SEPALeser, "Document"))
                If Zeile = "" Then Exit Sub 'end of file
                Header.pain = Zeile
                ' The whole GrpHdr content is captured once, so the next three lookups search that
                ' string and do not advance the reader.
                Zeile = CStr(SEPA_GetNextElement(SEPALeser, "GrpHdr"))
                If Zeile = "" Then Exit Sub 'end of file
                ' Keeps only the first 10 characters, the date part of the timestamp.
                Header.Erstellt = Left(CStr(SEPA_GetNextElement(SEPALeser, "CreDtTm", Zeile)), 10)
                Header.Anzahl = CStr(SEPA_GetNextElement(SEPALeser, "NbOfTxs", Zeile))
                Header.Summe = CStr(SEPA_GetNextElement(SEPALeser, "CtrlSum", Zeile))
                ' The inner call advances the reader to PmtTpInf and captures it, and the outer
                ' call searches SeqTp inside that text; the reader only moves forward, so these
                ' lookups must follow the element order of the file.
                Header.SeqType = CStr(SEPA_GetNextElement(SEPALeser, "SeqTp", CStr(SEPA_GetNextElement(SEPALeser, "PmtTpInf"))))
                Header.Fällig = CStr(SEPA_GetNextElement(SEPALeser, "ReqdColltnDt"))
                Header.Verein = CStr(SEPA_GetNextElement(SEPALeser, "Nm", CStr(SEPA_GetNextElement(SEPALeser, "Cdtr"))))
                Header.IBAN = CStr(SEPA_GetNextElement(SEPALeser, "IBAN", CStr(SEPA_GetNextElement(SEPALeser, "CdtrAcct"))))
                Header.BIC = CStr(SEPA_GetNextElement(SEPALeser, "BIC", CStr(SEPA_GetNextElement(SEPALeser, "CdtrAgt"))))
                Header.GläubigerID = CStr(SEPA_GetNextElement(SEPALeser, "Id", CStr(SEPA_GetNextElement(SEPALeser, "Othr"))))
                SEPAErsterDatensatz = True
            Case Else
                ' Each call consumes one DrctDbtTxInf block and all further lookups for this
                ' record search its captured text.
                Zeile = CStr(SEPA_GetNextElement(SEPALeser, "DrctDbtTxInf"))
                ' Cleared before the end check so the caller can detect the end by the empty name.
                Record.Name = ""
                If Zeile = "" Then Exit Sub
                ' Searching Dbtr inside the transaction text and Nm inside that yields the
                ' debtor's name, not another Nm in the block.
                Record.Name = CStr(SEPA_GetNextElement(SEPALeser, "Nm", CStr(SEPA_GetNextElement(SEPALeser, "Dbtr", Zeile))))
                Record.ID = CStr(SEPA_GetNextElement(SEPALeser, "MndtId", Zeile))
                Record.DOS = SEPA_ISODateToNorm(CStr(SEPA_GetNextElement(SEPALeser, "DtOfSgntr", Zeile)))
                Record.Betrag = CDec(DecSepCheck(CStr(SEPA_GetNextElement(SEPALeser, "InstdAmt", Zeile))))
                Record.Zweck = CStr(SEPA_GetNextElement(SEPALeser, "Ustrd", Zeile))
                ' A "//" splits the purpose into a common part and a per-record part; for
                ' "Spende//Rest" TrennPos is 7, the header purpose becomes "Spende" and the record
                ' purpose "Rest".
                TrennPos = InStr(Record.Zweck, "//")
                If SEPAErsterDatensatz Then 'erster Datensatz
                    ' Reads the same Ustrd text again, so TrennPos computed from Record.Zweck
                    ' applies to it.
                    Header.Zweck = CStr(SEPA_GetNextElement(SEPALeser, "Ustrd", Zeile))
                    If TrennPos > 0 Then
                        Header.Zweck = Left(Header.Zweck, TrennPos - 1)
                    End If
                    SEPAErsterDatensatz = False
                End If
                If TrennPos > 0 Then
                    ' Adding 2 skips both slash characters.
                    Record.Zweck = Mid(Record.Zweck, TrennPos + 2)
                End If
                Record.BIC = CStr(SEPA_GetNextElement(SEPALeser, "BIC", Zeile))
                Record.IBAN = CStr(SEPA_GetNextElement(SEPALeser, "IBAN", Zeile))
                ' A failed IBAN check only warns; the record is still returned.
                If Not IBAN_Check(Record.IBAN) Then
                    MessageBox.Show("Die IBAN ist falsch.", "IBAN", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    ' For German IBANs the BIC is derived from the IBAN and compared with the BIC
                    ' in the file; a mismatch only shows a notice.
                    If Left(Record.IBAN, 2) = "DE" Then
                        MyBIC = BerechneBIC(Record.IBAN, False, "DE")
                        If MyBIC <> Record.BIC Then
                            DES = "Bei Mitglied " & Record.ID & ", " & Record.Name & vbCrLf _
                                  & IBAN_TextFormat(Record.IBAN) & vbCrLf & "ist eingetragen: " & Record.BIC & vbCrLf & vbCrLf
                            ' Characters 5 to 12 of a German IBAN hold the bank code, shown here
                            ' in groups of 3, 3 and 2.
                            DES &= "Aus der BLZ der IBAN: " & Mid(Record.IBAN, 5, 3) & " " & Mid(Record.IBAN, 8, 3) & " " & Mid(Record.IBAN, 11, 2) & vbCrLf _
                                  & "ergibt sich: " & MyBIC & vbCrLf & vbCrLf & "Bitte die BIC prüfen."
                            MessageBox.Show(DES, "Prüfung der BIC zur IBAN", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If
        End Select

    End Sub
#Region "Lastschrift-Datei im SEPA-Format einlesen"
    ''' <summary>
    ''' Splits at hyphens and needs exactly three parts, which it reorders as day.month.year; any
    ''' other input gives an empty string.
    ''' </summary>
    Friend Function SEPA_ISODateToNorm(ByVal S As String) As String
        'S: yyyy-MM-dd
        Dim MyElement() As String
        Dim MyDate As String

        MyDate = ""
        MyElement = Split(S, "-")
        If UBound(MyElement) = 2 Then
            MyDate = MyElement(2) & "." & MyElement(1) & "." & MyElement(0)
        End If
        Return MyDate
    End Function
    ''' <summary>
    ''' CDate parses S under the current culture; with PlusTime the current time is appended and the
    ''' output adds a "T" and the time after the date.
    ''' </summary>
    Friend Function SEPA_DateNormToISO(ByVal S As String, ByVal PlusTime As Boolean) As String
        'S: dd.MM.yyyy
        Dim M As String

        M = "yyyy-MM-dd"
        If PlusTime Then
            S &= " " & TimeString
            M &= "THH:mm:ss"
        End If
        Return Format(CDate(S), M)
    End Function
    ''' <summary>
    ''' Returns an Object, so callers wrap it in CStr. With no Content it reads lines from the
    ''' reader until one contains "&lt;EName"; with Content it only searches that string and leaves
    ''' the reader where it is.
    ''' </summary>
    Friend Function SEPA_GetNextElement(ByVal ImportFile As StreamReader, ByVal EName As String, Optional ByVal Content As String = "")
#Region "Variablen gehören zu Function SEPA_GetNextElement"
        Dim Element, Zeile, StartElement, EndElement As String
        Dim StartPos, ElementBeginn, ElementEnde As Short
#End Region
        Element = ""
        Zeile = ""
        StartElement = "<" & EName
        EndElement = "</" & EName & ">"
        If Content = "" Then
            Do
                Zeile = ImportFile.ReadLine()
                StartPos = InStr(Zeile, StartElement)
            Loop Until StartPos > 0 Or ImportFile.EndOfStream
            ' For Document the 10 characters after "pain" plus one separator are returned as the
            ' version, with a GBIC marker from the line appended.
            If EName = "Document" Then
                ElementBeginn = InStr(Zeile, "pain")
                Element = Mid(Zeile, ElementBeginn + 5, 10)
                If InStr(Zeile, "_GBIC_2") > 0 Then Element &= "_GBIC_2"
                If InStr(Zeile, "_GBIC_3") > 0 Then Element &= "_GBIC_3"
                Return Element
            End If
            ' Reaching the end of the stream gives an empty result, which callers treat as end of
            ' file.
            If ImportFile.EndOfStream Then GoTo Ende
            ' Searching ">" from the start tag skips any attributes of the element.
            ElementBeginn = InStr(StartPos, Zeile, ">")
            Element = Mid(Zeile, ElementBeginn + 1)
            ElementEnde = InStr(Element, EndElement)
            ' When the end tag is not on the same line, following lines are appended without line
            ' breaks until it appears.
            If ElementEnde > 0 Then
                Element = Left(Element, ElementEnde - 1)
            Else
                Do
                    Zeile = ImportFile.ReadLine()
                    ElementEnde = InStr(Zeile, EndElement)
                    If ElementEnde = 0 Then
                        Element &= Zeile
                    Else
                        Element &= Left(Zeile, ElementEnde - 1)
                    End If
                Loop Until ElementEnde > 0 Or ImportFile.EndOfStream
            End If
        Else
            StartPos = InStr(Content, StartElement)
            If StartPos > 0 Then
                ElementBeginn = InStr(StartPos, Content, ">")
                ElementEnde = InStr(Content, EndElement)
                If ElementEnde > 0 Then
                    ' For Content "<a><Nm>Bob</Nm>" and EName "Nm": StartPos 4, ElementBeginn 7,
                    ' ElementEnde 11, so Mid takes 3 characters from position 8, giving "Bob".
                    Element = Mid(Content, ElementBeginn + 1, ElementEnde - ElementBeginn - 1)
                End If
            End If
        End If
Ende:
        Return Element
    End Function
#End Region
    ''' <summary>
    ''' Spells the absolute value in German words, handling the thousands group and the last three
    ''' digits separately; values above 999999 give "Zu viel!". For 1001 both groups yield "eins",
    ''' giving "Eintausendeins".
    ''' </summary>
    Friend Function NumToText(ByVal Num As Integer) As String
        Dim T As String
        Dim A As Integer

        Dim Hundert As Short
        Dim Tausend As Short

        NumToText = ""
        If Num = 0 Then A = 0 Else A = CInt(Math.Abs(Val(Num)))
        Select Case A
            Case Is = 0
                NumToText = "Null"
            Case Is > 999999
                NumToText = "zu viel!"
            Case Else
                Hundert = CShort(A Mod 1000)
                Tausend = CShort(A \ 1000)

                If Tausend > 0 Then
                    T = NumToTextHunderter(Tausend)
                    ' A thousands group ending in "eins" drops the "s", so 101000 gives
                    ' "einhunderteintausend".
                    If Right(T, 4) = "eins" Then
                        NumToText &= Left(T, Len(T) - 1)
                    Else
                        NumToText &= T
                    End If
                    NumToText &= "tausend"
                End If

                If Hundert > 0 Then
                    T = NumToTextHunderter(Hundert)
                    If T = "ein" Then
                        NumToText &= "eins"
                    Else
                        NumToText &= T
                    End If
                End If
        End Select

        ' Capitalises the first letter, including "Null" and "zu viel!".
        NumToText = UCase(Left(NumToText, 1)) & Mid(NumToText, 2)

        ' The sign is handled here because A holds only the absolute value.
        If Num < 0 Then NumToText = "minus " & NumToText
    End Function
    ''' <summary>
    ''' Builds the words for 1 to 999 from the hundreds, tens and ones digits; Choose is 1-based, so
    ''' each digit picks its word directly.
    ''' </summary>
    Private Function NumToTextHunderter(ByVal N As Integer) As String
        'N zwischen 1 und 999
        ' ohne Tausender
        Dim Zehner, Hunderter As Short
        Dim Einer As Short

        Einer = CShort(N Mod 10)
        Zehner = CShort(N \ 10 Mod 10)
        Hunderter = CShort(N \ 100)
        'Hunderterstelle
        NumToTextHunderter = ""
        If Hunderter > 0 Then NumToTextHunderter = Choose(Hunderter, "ein", "zwei", "drei", "vier", "fünf", "sechs", "sieben", "acht", "neun") & "hundert"
        If Einer > 0 Then
            ' For tens digit 1 the ones word is skipped because 11 to 19 come from their own list
            ' below.
            If Zehner <> 1 Then NumToTextHunderter &= Choose(Einer, "ein", "zwei", "drei", "vier", "fünf", "sechs", "sieben", "acht", "neun")
            ' The "s" is added only when the ones digit stands alone, so 1 and 101 end in "eins"
            ' while 21 keeps "ein".
            If Einer = 1 And Zehner = 0 Then NumToTextHunderter &= "s"
        End If
        If Zehner > 0 Then
            If Zehner = 1 And Einer > 0 Then
                NumToTextHunderter &= Choose(Einer, "elf", "zwölf", "dreizehn", "vierzehn", "fünfzehn", "sechzehn", "siebzehn", "achtzehn", "neunzehn")
            Else
                ' German puts ones before tens joined by "und": 21 yields "ein", then "und", then
                ' "zwanzig", giving "einundzwanzig"; 10 gets no "und" because its ones digit is 0.
                If Einer > 0 Then NumToTextHunderter &= "und"
                NumToTextHunderter &= Choose(Zehner, "zehn", "zwanzig", "dreißig", "vierzig", "fünfzig", "sechzig", "siebzig", "achtzig", "neunzig")
            End If
        End If
    End Function
    ''' <summary>
    ''' Writes N in base 26 with letters a to z, least significant digit first; 0 gives "a", 25
    ''' gives "z", and 26 gives "ab" (digit 0 is "a", then the remaining 1 is "b").
    ''' </summary>
    Friend Function NumToChr(ByVal N As Integer) As String
#Region "Variablen gehören zu Function NumToChr"
        Dim D As Integer
        Dim CharCode As Short
#End Region

        NumToChr = ""
        Do
            D = N \ 26
            CharCode = CShort(N - (D * 26) + 97)
            NumToChr &= Chr(CharCode)
            N = D
        Loop Until D = 0

    End Function
    ''' <summary>
    ''' Builds the QR code with error correction level Q, and GetGraphic(10) draws each module 10
    ''' pixels wide.
    ''' </summary>
    Friend Function GenerateQRCode(ByVal QRText) As Image
        Dim QRGenerator As New QRCoder.QRCodeGenerator
        Dim QRCodeData = QRGenerator.CreateQrCode(QRText, QRCoder.QRCodeGenerator.ECCLevel.Q)
        Dim QRCode As New QRCoder.QRCode(QRCodeData)
        Return QRCode.GetGraphic(10)
    End Function
End Module
