' Reads a SWIFT MT940 statement text file into a grid and passes a chosen booking to the entry
' form held in myfrmKB_Maske. The read handler walks the file line by line. Each ":25:" line
' starts a statement, and its bank code and account number are looked up in the Konto table. Each
' ":61:" line then becomes one grid row, and a directly following ":86:" line adds a code and text
' to that row. The booking handler takes the single selected row, creates and registers its
' account if it is missing from the form's account list, fills the form and greys the row out.
Option Strict Off
Option Explicit On


Imports System.Text
Imports ADODB

Public Class frmKB_MT940


    Private Sub btnDatRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDatRead.Click
        Dim Sql As String
        Dim FILE_NAME As String
        Dim user_inp As String
        Dim objFS As System.IO.StreamReader
        Dim myBC As String
        Dim myBN As String
        Dim myGVC As Short
        Dim myKontoNr As String
        Dim mySoll As Decimal
        Dim myDatum As Date
        Dim myTrenn As Short
        Dim mySoHa As Short
        Dim angPos As Short
        Dim myE1 As Short
        Dim myE2 As Short
        Dim myPN As String
        Dim prefType As System.Text.Encoding
        Dim myDatei As String
        Dim myrepZeichen As String
        Dim neuerAuszug As Boolean
        Dim zeileVorhanden As Boolean

        ' Only the prefix is set here; bank code and account number are appended per statement
        ' with single quotes doubled, so a quote in the file cannot end the SQL string literal.
        Sql = "SELECT * FROM Konto WHERE Bankleitzahl='"

        ' The file is decoded as Windows code page 1252, so umlauts in the ":86:" text survive.
        prefType = System.Text.Encoding.GetEncoding(1252)

        'UPGRADE_WARNING: Muster von OpenFileDialog-Eigenschaft Filter wurde geändert. Klicken Sie hier, um weitere Informationen zu erhalten: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
        'UPGRADE_WARNING: Muster von ShowOpen-Methode wurde geändert. Klicken Sie hier, um weitere Informationen zu erhalten: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
        OpenFileDialog1.Title = "Kontoauszüge einlesen"
        OpenFileDialog1.Filter = "Datei (*.txt)|*.txt|Alle Dateien|*.*"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            'File lesen
            FILE_NAME = OpenFileDialog1.FileName 'Filename aus Dialog
            Me.Text = FILE_NAME
            ' The reader is opened before Try, so Finally only runs once a reader exists. A CDate,
            ' CDec or CInt failure further down still closes the file, but the exception leaves
            ' the handler.
            objFS = New System.IO.StreamReader(FILE_NAME, prefType) 'File lesen in Stream
            Try

                user_inp = objFS.ReadLine() '1.Zeile einlesen in String
                Do While Not user_inp Is Nothing
                    ' Lines outside a statement are skipped by the ReadLine at the end of this
                    ' loop.
                    If Strings.Left(user_inp, 4) = ":25:" Then 'Neuer Kontoauszug
                        myTrenn = InStr(user_inp, "/")
                        If myTrenn > 0 Then
                            ' Example ":25:12345678/0123456789": the slash is at 13, so the bank
                            ' code is Mid(5, 8) = "12345678" and the account is everything after
                            ' the slash. A ":25:" line without a slash is skipped.
                            myBC = KontoFormat(Mid(user_inp, 5, myTrenn - 5), True, "")
                            myKontoNr = KontoFormat(Mid(user_inp, myTrenn + 1), False, "")

                            Dim adoRC As New Recordset

                            'DB-Indizierung nach Bankleitzahl und Kontonummer
                            DBOpenADODBRecordSet(True, GloADOConn, adoRC, Sql & Replace(myBC, "'", "''") & "' AND Kontonummer='" & Replace(myKontoNr, "'", "''") & "'", False)

                            'Konto auswerten, ob Eintrag vorhanden
                            If adoRC.RecordCount = 1 Then
                                ' A name is taken only when exactly one account matches. No match
                                ' or several matches give "UNBEKANNT", which the booking handler
                                ' later fails to find in the account list.
                                myBN = adoRC.Fields(1).Value
                            Else
                                myBN = "UNBEKANNT"
                            End If
                            adoRC.Close()

                            user_inp = objFS.ReadLine() 'nächste Zeile
                            Do While Not user_inp Is Nothing
                                If Strings.Left(user_inp, 4) = ":61:" Then 'Pos gefunden
                                    ' Characters 5 to 10 are read as YYMMDD and rebuilt as
                                    ' "DD.MM.YY", so CDate relies on a day-first culture. For
                                    ' example, "230515" becomes "15.05.23".
                                    myDatum = CDate(Mid(user_inp, 9, 2) & "." & Mid(user_inp, 7, 2) & "." & Mid(user_inp, 5, 2))
                                    angPos = 1 'Vorzeichen für Soll/Haben
                                    myE1 = InStr(user_inp, "C")
                                    myE2 = InStr(user_inp, "D")
                                    If myE2 > 0 And myE1 > 0 Then
                                        ' Only the earlier of the first "C" and the first "D" is
                                        ' kept as the debit/credit mark. A "D" makes the amount
                                        ' negative.
                                        If myE2 < myE1 Then myE1 = 0 Else myE2 = 0
                                    End If
                                    If myE2 > 0 Then angPos = -1    'Im Haben
                                    mySoHa = myE1 + myE2
                                    myE2 = InStr(user_inp, "N")
                                    ' The amount ends just before the first "N", or at the line
                                    ' end if there is none. Example ":61:2305150515D123,45NTRF": D
                                    ' is at 15 and N at 22, so Mid(16, 6) = "123,45" and the
                                    ' amount becomes -123.45 under a comma-decimal culture.
                                    If myE2 = 0 Then myE2 = Len(user_inp) + 1
                                    If mySoHa > 0 Then 'Posbetrag kann ermittelt werden
                                        myrepZeichen = Mid(user_inp, mySoHa + 1, 1)
                                        If Not IsNumeric(myrepZeichen) Then
                                            ' An "R" after the mark, as in "RD" or "RC", is
                                            ' stepped over. Any other non-digit leaves the inner
                                            ' loop, and the outer loop then only looks for the
                                            ' next ":25:" line.
                                            If myrepZeichen = "R" Then
                                                mySoHa = mySoHa + 1
                                            Else
                                                Exit Do
                                            End If
                                        End If
                                        mySoll = CDec(Mid(user_inp, mySoHa + 1, myE2 - mySoHa - 1)) * angPos

                                        'Ergänzende Angaben bei Folgestring :86
                                        user_inp = objFS.ReadLine()
                                        ' Text and code are reset, so a booking without ":86:"
                                        ' gets no code.
                                        myGVC = 0
                                        myPN = ""
                                        If Not user_inp Is Nothing Then
                                            If Strings.Left(user_inp, 4) = ":86:" Then
                                                ' The code is the three characters after ":86:".
                                                ' Character 8 is taken as the field separator and
                                                ' replaced by spaces throughout the rest of the
                                                ' text.
                                                myGVC = CInt(Mid(user_inp, 5, 3))
                                                myDatei = Mid(user_inp, 8, 1)
                                                myPN = Replace(Mid(user_inp, 9), myDatei, " ")
                                            Else
                                                zeileVorhanden = True 'Zeile im nächsten Durchlauf auswerten
                                            End If
                                        End If

                                        'Position ins Grid übertragen
                                        Me.dgridMT940.Rows.Add(myBC, myKontoNr, myBN, myDatum, mySoll, myGVC, myPN)

                                    End If
                                End If

                                If zeileVorhanden Then
                                    zeileVorhanden = False
                                Else
                                    user_inp = objFS.ReadLine() 'nächste Zeile
                                End If
                                ' On a new ":25:" line the inner loop ends, and the flag makes the
                                ' outer loop process that line instead of reading past it.
                                If Not user_inp Is Nothing Then If Strings.Left(user_inp, 4) = ":25:" Then neuerAuszug = True : Exit Do 'neuer Kontoauszug
                            Loop
                        End If
                    End If
                    If neuerAuszug Then
                        neuerAuszug = False 'Zeile ":25:" im nächsten Durchlauf auswerten
                    Else
                        user_inp = objFS.ReadLine() 'nächste Zeile
                    End If
                Loop

            Finally
                objFS.Close()
            End Try

        End If

    End Sub

    Private Sub myCancel_MyClick() Handles myCancel.MyClick
        ' The window position is saved by the FormClosing handler.
        Me.Close()
    End Sub

    Private Sub frmKB_MT940_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        OptionPutLocation(Me, "")
    End Sub

    Private Sub frmKB_MT940_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The saved window position is restored after the help topic is set.
        dgridMT940.Font = GloFontRegular

        SetHelpTopic(Me, "KBuch SWIFT")
        OptionGetLocation(Me, "")
    End Sub

    Private Sub btnBuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuchen.Click
        Dim ksp As Short
        Dim flg As Integer
        Dim dgRow As DataGridViewRow

        'Buchen der in das Kontenblatt aufzunehmenden Position vorbereiten

        If dgridMT940.SelectedRows.Count <> 1 Then Exit Sub

        ' Cells are used by index in the order of Rows.Add in the read handler: 0 bank code, 1
        ' account number, 2 name, 3 date, 4 amount, 5 code, 6 text.
        dgRow = dgridMT940.SelectedRows(0) 'Eine Position ist markiert aktueller DataGridViewRow

        ' FindString returns the first list entry that starts with the name, ignoring case, or -1
        ' if none does. Any negative result leads to account creation.
        ksp = CShort(myfrmKB_Maske.coxKonto.FindString(dgRow.Cells(2).Value))
        If ksp < 0 Then
            'Unbekanntes Konto Zuordnen
            Dim Ust As String = GetInput("", "Unbekanntes Konto",
                                         "Bankleitzahl: " & dgRow.Cells(0).Value & vbNewLine &
                                         "Kontonummer: " & dgRow.Cells(1).Value & vbNewLine &
                                         "Wie soll das neue Konto heißen?", "")

            ' An empty answer cancels the whole booking.
            If Ust = "" Then Exit Sub

            Dim adoRC As New Recordset
            DBOpenADODBRecordSet(False, GloADOConn, adoRC, "Select * FROM Konto", False)
            'Namen des Kontos finden oder neu anlegen
            flg = Name_to_ID(adoRC, Ust, False) 'Nur vorhandenes suchen
            ' Name_to_ID with False only searches and returns 0 when the name is missing. With
            ' True it creates the entry, and fields 2 and 3 then receive the bank code and account
            ' number.
            If flg = 0 Then
                flg = Name_to_ID(adoRC, Ust, True)
                adoRC.Fields(2).Value = dgRow.Cells(0).Value
                adoRC.Fields(3).Value = dgRow.Cells(1).Value
                adoRC.Update()
            End If
            adoRC.Close()

            'Konto in Kontenplan für Kategorie Konten aufnehmen
            DBOpenADODBRecordSet(False, GloADOConn, adoRC, "SELECT * FROM Kontenplan WHERE Abschnitt=" & GloKBAbschnitt & " ORDER BY Folge", False)
            ' A Kontenplan row is added whether the account was just created or already existed.
            ' It holds the section, the value 4 and the account ID.
            adoRC.AddNew()
            adoRC.Fields(0).Value = GloKBAbschnitt
            adoRC.Fields(1).Value = 4
            adoRC.Fields(2).Value = flg
            adoRC.Update()
            adoRC.Close()

            With myfrmKB_Maske
                ' The account list is rebuilt so that the new name can be found there.
                ComboFillPosiKonten(.coxKonto, "KO", Ust, False)
            End With

            For k As Short = 0 To dgridMT940.RowCount - 1
                'Konto in Grid eintragen -->nicht anzeigen, da nicht sicher
                If dgridMT940.Item(0, k).Value = dgRow.Cells(0).Value And dgridMT940.Item(1, k).Value = dgRow.Cells(1).Value Then
                    ' Every grid row from the same bank code and account number gets the new name,
                    ' so later bookings from this statement find the account directly.
                    dgridMT940.Item(2, k).Value = Ust 'Eintrag beim SWIFT File
                End If
            Next

        Else
            myfrmKB_Maske.coxKonto.SelectedIndex = ksp 'Konto in Kontenblatt eintragen
        End If

        ' Date, amount and text are copied into the entry form, and its booking button is enabled.
        ' The booking itself is left to that form.
        myfrmKB_Maske.dtpDatum.Value = CDate(dgRow.Cells(3).Value)
        myfrmKB_Maske.MyTexBetrag.MyText = dgRow.Cells(4).Value
        myfrmKB_Maske.MyTexZweck.MyText = dgRow.Cells(6).Value

        myfrmKB_Maske.btnBuchen.Enabled = True

        dgRow = Nothing
        ' The booked row is greyed and deselected. A second click then exits at the selection
        ' check until a row is selected again.
        dgridMT940.SelectedRows(0).DefaultCellStyle.BackColor = Color.Silver
        dgridMT940.Rows.Item(dgridMT940.SelectedRows(0).Index).Selected = False

    End Sub


End Class
