' Fills the database with generated test data from a dialog: members, cash book bookings and, for
' allotment-garden databases, meters with meter readings. The OK button runs the three generators
' in a fixed order, so bookings can point at member numbers that already exist and meters are
' attached to existing members. Members and bookings each read their count from a text box and do
' nothing below 1. All rows are written through ADODB recordsets opened with the DBOpen helpers.
' Optional member columns are located through the global index tables GloKeyF and
' GloSollIstFields, and the form's progress bar shows the progress of the running generator.
Option Explicit On

Imports ADODB
Public Class frmHelp_Testdaten
#Region "Mitglieder"
    '*************************************************************************************************************
    '* Die Mitglieder-Datenätze werden mit Daten gefüllt, wobei die Indexnummer (e) laufend hochgezählt wird.    *
    '* An der Stelle 0 wird die laufende Nummer eingefügt.                                                       *
    '*************************************************************************************************************
    Public Sub Mitglieder()
        Dim e, iStart, iEnd As Integer
        Dim H_ADOConn As New ADODB.Connection
        Dim RSet As New ADODB.Recordset

        ' Val turns empty or non-numeric text into 0, so no members are created then; checking the
        ' Kleingarten box clears this text on purpose for that reason.
        If Val(teMitglieder.Text) < 1 Then
            Exit Sub
        End If

        ' Datenzugriff über den globalen Connection-string öffnen
        DBOpenMyADODBConn(H_ADOConn, GloDBLocalOrServer)
        ' Progress-Balken anzeigen
        progBar.Visible = True
        DBOpenADODBRecordSet(False, H_ADOConn, RSet, "Select * from Mitglieder", False)
        ' New numbers continue after the highest member number, read through the global connection
        ' GloADOConn rather than H_ADOConn; e.g. a result of 51 with "10" entered gives members 51
        ' to 60.
        iStart = GetNextGMNr(GloADOConn, False)
        iEnd = iStart + Val(teMitglieder.Text) - 1
        ' The progress bar range matches the member numbers exactly, so assigning e as its value
        ' inside the loop always stays within range.
        progBar.Minimum = iStart
        progBar.Maximum = iEnd
        ' Alle Felder durchlaufen und Dummy-Text einfügen 
        For e = iStart To iEnd
            progBar.Value = e
            ' Field 0 receives Str(e), which for a positive number carries a leading blank, e.g.
            ' Str(51) gives " 51".
            RSet.AddNew()
            ' Laufende Nummer dem neuen Test-Mitglied zuweisen
            RSet(0).Value = Str(e)
            ' Erster und letzter Beitragstag 
            RSet(KEYFIELDNAMES(KF_EIN)).Value = Date.Today
            RSet(KEYFIELDNAMES(KF_AUS)).Value = DateAdd(DateInterval.Year, 100, Date.Today)

            ' Fields 1 and 2 are set again inside CreateTestStammRec with the same two dates.
            CreateTestStammRec(RSet, e)
            ' Datensatz einfügen
            RSet.Update()
        Next e
        RSet.Close()
        ' Progress-Balken initialisieren
        progBar.Visible = False
        ' Verbindung zur DB  schließen
        H_ADOConn.Close()
    End Sub
    '*************************************************************************************************************
    '* Hier wird ein Testdatensatz gefüllt.                                                             *
    '*************************************************************************************************************
    Private Sub CreateTestStammRec(ByRef RSet As ADODB.Recordset, ByVal RecNum As Integer)
        ' Fills one new member row from its running number. Each optional column is written only
        ' when its GloKeyF index is above 0, and values vary by RecNum parity or by RecNum Mod 10;
        ' e.g. 17 gives "Herr", "Bruno", "…_Mustermann", payment code "2", Soll 120, Ist -60.
        Dim i As String
        Dim ii As Integer
        RSet(1).Value = Date.Today
        RSet(2).Value = DateAdd(DateInterval.Year, 100, Date.Today)

        ' Salutation and first name follow parity, while the surname follows the last digit, so
        ' the two patterns do not line up.
        If GloKeyF(KF_ANR) > 0 Then
            If RecNum Mod 2 = 0 Then
                RSet(GloKeyF(KF_ANR)).Value = "Frau"
            Else
                RSet(GloKeyF(KF_ANR)).Value = "Herr"
            End If
        End If
        If GloKeyF(KF_NAC) > 0 Then
            ' The NumToChr prefix plus "_" keeps surnames distinct between records; last digits 0
            ' to 5 get "Musterfrau", 6 to 9 get "Mustermann".
            i = NumToChr(RecNum) & "_"
            ii = RecNum Mod 10
            Select Case ii
                Case 0 To 5
                    RSet(GloKeyF(KF_NAC)).Value = i & "Musterfrau"
                Case Else
                    RSet(GloKeyF(KF_NAC)).Value = i & "Mustermann"
            End Select
        End If
        If GloKeyF(KF_VOR) > 0 Then
            If RecNum Mod 2 = 0 Then
                RSet(GloKeyF(KF_VOR)).Value = "Barbara"
            Else
                RSet(GloKeyF(KF_VOR)).Value = "Bruno"
            End If
        End If
        If GloKeyF(KF_STR) > 0 Then
            RSet(GloKeyF(KF_STR)).Value = "Bergstr. 9"
        End If
        If GloKeyF(KF_PLZ) > 0 Then
            RSet(GloKeyF(KF_PLZ)).Value = "34131"
        End If
        If GloKeyF(KF_ORT) > 0 Then
            RSet(GloKeyF(KF_ORT)).Value = "Kassel"
        End If
        If GloKeyF(KF_GEB) > 0 Then
            RSet(GloKeyF(KF_GEB)).Value = #4/27/1944#
        End If
        ' Digits 1, 3 and 5 give "1", digits 7 to 9 give "2"; digits 0, 2, 4 and 6 leave the field
        ' unwritten.
        If GloKeyF(KF_ZAH) > 0 Then
            ii = RecNum Mod 10
            Select Case ii
                Case 1, 3, 5
                    RSet(GloKeyF(KF_ZAH)).Value = "1"
                Case 7 To 9
                    RSet(GloKeyF(KF_ZAH)).Value = "2"
            End Select
        End If
        ' Row 1 of GloSollIstFields holds the Soll column and row 2 the Ist column; Ist is -120
        ' for digits 0, 2, 8, -60 for 1, 3, 7, and 0 otherwise.
        If GloSollIstFields(1, 0) > 0 Then    ' Es wurde mindestens ein Soll/Ist-Feld gefunden
            RSet(GloSollIstFields(1, 1)).Value = 120
            ii = RecNum Mod 10
            Select Case ii
                Case 0, 2, 8
                    RSet(GloSollIstFields(2, 1)).Value = -120
                Case 1, 3, 7
                    RSet(GloSollIstFields(2, 1)).Value = -60
                Case Else
                    RSet(GloSollIstFields(2, 1)).Value = 0
            End Select
        End If
        If GloKeyF(KF_KON) > 0 Then
            RSet(GloKeyF(KF_KON)).Value = "1234567890"
        End If
        If GloKeyF(KF_BLZ) > 0 Then
            RSet(GloKeyF(KF_BLZ)).Value = "50010060"
        End If
        If GloKeyF(KF_VER) > 0 Then
            ' Reads the payment code written above, so this block must stay after the KF_ZAH
            ' block; Left cuts the text to the column's DefinedSize.
            If Not IsDBNull(RSet(GloKeyF(KF_ZAH)).Value) Then
                If Val(RSet(GloKeyF(KF_ZAH)).Value) > 0 Then
                    RSet(GloKeyF(KF_VER)).Value = Strings.Left("Mitgliedsbeitrag", RSet(GloKeyF(KF_VER)).DefinedSize)
                End If
            End If
        End If
        ' Only last digits 3 and 8 get a title; the longer one is cut to the column width.
        If GloKeyF(KF_TIT) > 0 Then
            ii = RecNum Mod 10
            Select Case ii
                Case 3
                    RSet(GloKeyF(KF_TIT)).Value = "Dr."
                Case 8
                    RSet(GloKeyF(KF_TIT)).Value = Strings.Left("Dipl.-Ing.", RSet(GloKeyF(KF_TIT)).DefinedSize)
            End Select
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Adds the entered number of cash book rows numbered from 1. Position and account IDs are
    ''' collected first into arrays and then used in rotation. Every third booking is linked to the
    ''' next member number.
    ''' </summary>
    Public Sub Buchungen()
        Dim e, iStart, iEnd As Integer
        Dim j, k, V As Integer
        Dim H_ADOConn As New ADODB.Connection
        Dim RSetPosi As New ADODB.Recordset
        Dim RSetMNr As New ADODB.Recordset
        Dim BetragKtoverweis(1) As Integer
        Dim PositionStichworte(1) As Integer

        If Val(teBuchungen.Text) < 1 Then
            Exit Sub
        End If
        '
        ' Datenzugriff über den globalen Connection-String öffnen
        '
        DBOpenMyADODBConn(H_ADOConn, GloDBLocalOrServer)
        progBar.Visible = True
        '
        ' Öffnen des Recordsets zum Lesen der Positions-Index
        ' dann wird die Variable PositionStichworte angelegt
        '
        DBOpenADODBRecordSet(True, H_ADOConn, RSetPosi,
                         "Select * from [Position]", False)
        ' The first two Position rows are skipped. The third row is always taken as element 0, and
        ' later rows are added only if their field 1 does not start with "#".
        V = 0
        RSetPosi.MoveNext()
        RSetPosi.MoveNext()
        PositionStichworte(V) = RSetPosi(0).Value
        RSetPosi.MoveNext()
        Do While Not RSetPosi.EOF
            If Strings.Left(RSetPosi(1).Value, 1) <> "#" Then
                V = V + 1
                ReDim Preserve PositionStichworte(V)
                PositionStichworte(V) = RSetPosi(0).Value
            End If
            RSetPosi.MoveNext()
        Loop
        RSetPosi.Close()
        ' The same scheme is applied to Konto without skipping: the first row always becomes
        ' element 0, and each further row not starting with "#" grows the array by one.
        V = 0
        '
        ' Öffnen des Recordset zum Lesen der Konto-Index
        ' dann wird die Variable BetragKtoverweis angelegt
        '
        DBOpenADODBRecordSet(True, H_ADOConn, RSetPosi, "Select * from Konto", False)
        BetragKtoverweis(V) = RSetPosi(0).Value
        RSetPosi.MoveNext()
        Do While Not RSetPosi.EOF
            If Strings.Left(RSetPosi(1).Value, 1) <> "#" Then
                V = V + 1
                ReDim Preserve BetragKtoverweis(V)
                BetragKtoverweis(V) = RSetPosi(0).Value
            End If
            RSetPosi.MoveNext()
        Loop
        RSetPosi.Close()
        '
        ' Mitglieder-numer abrufen
        '
        DBOpenADODBRecordSet(True, H_ADOConn, RSetMNr, "Select MNr from Mitglieder", False)
        '
        ' Buchungen-Table einlesen
        '
        DBOpenADODBRecordSet(False, H_ADOConn, RSetPosi, "Select * from Kassenbuch", False)
        iStart = 1
        ' Booking numbers always run from 1 to the entered count, whatever rows Kassenbuch already
        ' holds.
        iEnd = iStart + Val(teBuchungen.Text) - 1
        progBar.Minimum = iStart
        progBar.Maximum = iEnd
        ' Alle Felder durchlaufen und Dummy-Text einfügen 
        For e = iStart To iEnd
            progBar.Value = e
            RSetPosi.AddNew()

            RSetPosi(1).Value = GloKBAbschnitt       ' Laufender Buchungsabschnitt
            RSetPosi(2).Value = e      ' Buchungsnummer
            ' Each booking is dated e times 4 hours after the current time, e.g. booking 6 lands
            ' 24 hours ahead.
            RSetPosi(3).Value = DateAdd(DateInterval.Hour, e * 4, Now)
            k = k + 1
            ' k starts at 0 and is raised before use, so with three positions the indexes run 1,
            ' 2, 0, 1, …; with one position it is always 0.
            RSetPosi(4).Value = PositionStichworte(k Mod (UBound(PositionStichworte) + 1))
            RSetPosi(5).Value = "Verwendungszweck"
            ' Verknüpfung des Betrags mit einer Mitglieder- oder Lieferanten-Nummer
            ' Fields 7 and 8 are GNr and Steuersatz (as DBaseOpen moves old tables); Betrag, Konto
            ' and the last field are 9, 10 and 11.
            If e Mod 3 = 0 Then
                ' For e = 3, 6, 9, … the current member number is stored and the amount is 200,
                ' while all other bookings get 123 and no member link.
                RSetPosi(6).Value = RSetMNr(0).Value
                RSetMNr.MoveNext()
                ' Wrapping back to the first member lets more bookings than members keep cycling
                ' through the member list.
                If RSetMNr.EOF Then RSetMNr.MoveFirst()
                RSetPosi(9).Value = 200
            Else
                RSetPosi(9).Value = 123
            End If
            '
            j = j + 1
            ' Accounts rotate like the positions, using their own counter j.
            RSetPosi(10).Value = BetragKtoverweis(j Mod (UBound(BetragKtoverweis) + 1))         ' Kontoverweis
            RSetPosi(11).Value = e    ' OriginalBuchung_ID
            '
            ' jetzt wird in der Datenbank abgespeichert
            '
            RSetPosi.Update()
        Next e
        RSetPosi.Close()
        RSetMNr.Close()
        progBar.Visible = False
        H_ADOConn.Close()
    End Sub
#Region "Test mit Kleingartenverein"
    ''' <summary>
    ''' Runs only when the Kleingarten box is checked. If Zählertypen is empty, it creates a water
    ''' and a power type and meters for members. It then writes four readings for every meter in
    ''' Zähler.
    ''' </summary>
    Public Sub Kleingartenverein()
        Dim e, anzahl, i, iAnzahl, iEnd As Integer
        Dim j, StromWasser As Integer
        Dim WasserStand, StromStand As Single
        Dim ZHMoved As Date


        Dim rs As New ADODB.Recordset
        Dim Vrs As New ADODB.Recordset
        If checkKleingarten.Checked Then
            progBar.Visible = True
            progBar.Minimum = 0
            progBar.Maximum = 100
            ' Check, if special table entries needed?
            DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT * FROM Zählertypen", False)
            ' Meter types and meters are created only on this first run; when types already exist,
            ' only readings are added.
            If rs.RecordCount = 0 Then
                ' Insert new Record
                rs.AddNew()
                ' Wasser Zähler
                rs(1).Value = "Wasser"
                rs(2).Value = 0.13
                rs(3).Value = 0.05
                rs(4).Value = 1.07
                ' Strom Zähler
                rs.AddNew()
                rs(1).Value = "Strom"
                rs(2).Value = 0.14
                rs(3).Value = 0.06
                rs(4).Value = 1.07
                ' Both new types are written together. The first row's ID becomes the water type,
                ' and the last row's ID (kept in iAnzahl) becomes the power type.
                rs.UpdateBatch()
                rs.MoveFirst()
                StromWasser = rs(0).Value
                rs.MoveLast()
                iAnzahl = rs(0).Value
                ' Mitglieder table holen
                rs.Close()
                DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT MNr FROM Mitglieder", False)
                ' Zähler table anfügen
                DBOpenADODBRecordSet(False, GloADOConn, Vrs, "Select * FROM Zähler", False)
                anzahl = rs.RecordCount
                iEnd = anzahl
                For i = 1 To iEnd
                    e = rs(0).Value
                    ' MNr 20 gets no meter, MNr 15 gets only a water meter and MNr 23 gets both;
                    ' numbers are padded to seven digits, e.g. "W 0000023".
                    If e Mod 10 <> 0 Then
                        ' jeder 10. bekommt keine Zähler
                        Vrs.AddNew()
                        ' MNR
                        Vrs(1).Value = e
                        ' Zähler-Typ
                        Vrs(2).Value = StromWasser
                        ' Zähler-Nr.:
                        Vrs(3).Value = "W " & Format(e, "0000000")
                        Vrs.UpdateBatch()
                        If e Mod 5 <> 0 Then
                            ' jeder 5. bekommt keinen Strom-Zähler
                            Vrs.AddNew()
                            ' MNR
                            Vrs(1).Value = e
                            ' Zähler-Typ
                            Vrs(2).Value = iAnzahl
                            ' Zähler-Nr.:
                            Vrs(3).Value = "S " & Format(e, "0000000")
                            Vrs.UpdateBatch()
                        End If
                    End If
                    rs.MoveNext()
                    progBar.Value = i / iEnd * 100
                Next
                Vrs.Close()
            Else
                ' Only the water type ID is looked up here, because the reading loop below
                ' compares against it alone.
                Do While Not rs.EOF
                    If rs(1).Value = "Wasser" Then StromWasser = rs(0).Value
                    rs.MoveNext()
                Loop
            End If
            rs.Close()
            ' Readings are generated for every meter in Zähler, including meters that existed
            ' before.
            DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT ID, Zählertyp FROM Zähler", False)
            DBOpenADODBRecordSet(False, GloADOConn, Vrs, "SELECT * FROM Zählerstände", False)
            anzahl = rs.RecordCount
            iEnd = anzahl
            For i = 1 To iEnd
                e = rs(0).Value ' rs ID für Vrs
                ' Start values grow with the loop position, e.g. the first meter starts at 101000
                ' (water) or 10100 (power).
                WasserStand = i * 1000 + 100000
                StromStand = i * 100 + 10000
                ZHMoved = DateAdd(DateInterval.Year, -2, Date.Today)
                For j = 1 To 4
                    Vrs.AddNew()
                    ' generates Ablese data
                    WasserStand = WasserStand + CDec(CInt(Rnd() * 100) / 10)
                    StromStand = StromStand + CDec(CInt(Rnd() * 1000) / 10)
                    ' Starting two years back and adding six months per step gives dates 18, 12
                    ' and 6 months ago and today.
                    ZHMoved = DateAdd(DateInterval.Month, 6, ZHMoved)
                    ' Zähler-ID
                    Vrs(1).Value = e
                    ' Datum
                    Vrs(2).Value = ZHMoved
                    ' Stand
                    If rs(1).Value = StromWasser Then
                        Vrs(3).Value = WasserStand
                    Else
                        Vrs(3).Value = StromStand
                    End If

                    ' The flag is set for the three older readings only; the newest stays unset.
                    If j < 4 Then Vrs(4).Value = True
                Next
                ' The four readings of one meter are written in one batch.
                Vrs.UpdateBatch()
                rs.MoveNext()
                ' Percentage of meters done, e.g. meter 3 of 12 gives 25.
                progBar.Value = i / iEnd * 100
            Next
            rs.Close()
            Vrs.Close()
            progBar.Visible = False
        End If

    End Sub
#End Region

    '************************************************************************************************************
    '* TestDaten erzeugen
    '************************************************************************************************************
    Private Sub checkKleingarten_CheckStateChanged(sender As Object, e As EventArgs) Handles checkKleingarten.CheckStateChanged
        ' Emptying both counts makes Mitglieder and Buchungen exit at once, so only the
        ' Kleingarten data is generated.
        If checkKleingarten.Checked Then
            teBuchungen.Text = ""
            teMitglieder.Text = ""
        End If
    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Me.Close()
    End Sub

    Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Character code 27 is the Escape key.
        If AscW(e.KeyChar) = 27 Then Me.Close()
    End Sub

    Private Sub myOK_MyClick() Handles myOK.MyClick
        ' The order matters: bookings and meters take their member numbers from the Mitglieder
        ' table.
        Mitglieder()
        Buchungen()
        Kleingartenverein()
    End Sub

    Private Sub frmHelp_Testdaten_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetHelpTopic(Me, "MenuHilfe")
        picLeute.Image = ImageList1.Images(0)
        picGeld.Image = ImageList1.Images(1)
        picFlower.Image = ImageList1.Images(2)
        ' The Kleingarten option is offered only when GloDatenbankart contains "Z".
        checkKleingarten.Enabled = InStr(GloDatenbankart, "Z") > 0
    End Sub
End Class
