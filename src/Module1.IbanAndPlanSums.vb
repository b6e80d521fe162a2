Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Module Module1

	'DB-File ohne Schreibrechte (True)

	'Globaler Abschnitt des Kassenbuches:

	'Haushaltsplan und Kontenplan als Datenfelder:

	'DB-Auswahl

	'ADO-Verb

	Friend Function IBAN_Check(ByVal IBANText As String) As Boolean

		' Programm:		WF_IBAN_Check
		' Zweck:		Plausibilitäts-Prüfung Kontonummer
		' Parameter:	IBANText:	IBAN-Text
		' Rückgabe:		True/False

		Dim Flag As Boolean
		Dim IBAN As String
		Dim Len_IBAN As Short
		Dim I As Short
		Dim String_1 As String
		Dim IBAN_NUM As Short
		Dim String_2 As String
		Dim String_3 As String

		'Nullsetzen
		Flag = False

		'IBAN bereinigen:
		IBAN = IBANformat(IBANText)
		Len_IBAN = Len(IBAN)

		'Initialisieren
		String_1 = ""
		String_2 = ""
		String_3 = ""
		'Erzeugen
		IBAN = Mid(IBAN, 5) & Left(IBAN, 4)
		'Buchstaben umwandeln
		For I = 1 To Len_IBAN
			String_1 = Mid(IBAN, I, 1)
			IBAN_NUM = Asc(String_1)
			Select Case IBAN_NUM
				Case 48 To 57
					'Ziffern
					String_2 = String_2 & String_1
				' A to Z become 10 to 35 (Asc minus 55), so "DE" turns into "1314".
				Case 65 To 90
					'Buchstaben
					String_2 = String_2 & Trim(Str(IBAN_NUM - 55))
				' Any other character, including lowercase letters and spaces, empties the digit
				' string so the check returns False. An empty IBAN also gives False.
				Case Else
					String_2 = ""
					Exit For
			End Select
		Next I
		' Len_IBAN now counts digits, which is one more than the character count for each letter.
		Len_IBAN = Len(String_2)
		If String_2 <> "" Then
			'Kontonummer umwandeln
			If Len_IBAN < 27 Then
				' Fewer than 27 digits fit in a Decimal, so the remainder is taken in one step. A
				' 22-character IBAN gives 24 digits here.
				String_3 = CStr(CDec(String_2) Mod 97)
			Else
				' Longer digit strings are reduced piecewise. The two-digit remainder ("0#" keeps
				' a leading zero) is put before the next 7 digits, so each step stays small for
				' Decimal, and the final remainder equals that of the whole number.
				String_3 = Format(CDec(Mid(String_2, 1, 9)) Mod 97, "0#")
				String_3 = Format(CDec(String_3 & Mid(String_2, 10, 7)) Mod 97, "0#")
				String_3 = Format(CDec(String_3 & Mid(String_2, 17, 7)) Mod 97, "0#")
				If Len_IBAN > 23 Then
					String_3 = Trim(Str(CDec(String_3 & Mid(String_2, 24)) Mod 97))
				End If
			End If
			' The IBAN is valid only when the rotated number mod 97 equals 1.
			If CDbl(String_3) = 1 Then Flag = True
		End If

		IBAN_Check = Flag
	End Function

	Friend Function IBAN_TextFormat(ByVal IBAN As String) As String

		' Programm:		IBAN_TextFormat
		' Zweck:		Setzen der IBAN-Formatierung für Printausgabe
		' Parameter:	IBAN:		IBAN-Text
		' Rückgabe:		IBAN-Text

		Dim J As Double
		Dim Rest As Short
		Dim IBAN_Neu As String

		IBAN_Neu = ""

		'In 4-er Blöcke zerlegen
		IBAN = IBANformat(IBAN)

		' IBAN.Length / 4 is a Double. For 22 characters the limit is 4.5, so J runs 0 to 4,
		' giving five full blocks. The 2 leftover characters are appended below: "XXXX XXXX XXXX
		' XXXX XXXX XX".
		For J = 0 To IBAN.Length / 4 - 1
			IBAN_Neu = IBAN_Neu & Mid(IBAN, J * 4 + 1, 4) & " "
		Next J
		'Trailing spaces löschen
		IBAN_Neu = RTrim(IBAN_Neu)

		'Rest ausgeben
		Rest = IBAN.Length Mod 4
		If Rest > 0 Then IBAN_Neu = IBAN_Neu & " " & Right(IBAN, Rest)

		IBAN_Neu = UCase(IBAN_Neu)
		IBAN_TextFormat = IBAN_Neu
	End Function
	Private Function IBANAlphaToNum(ByVal Alpha As String) As String

		' Programm:		IBANAlphaToNum
		' Zweck:		Umwandeln von Buchstaben in Ziffern lt. ISO11649
		' Parameter:	Alpha:	Buchstabe
		' Rückgabe:		Ziffer

		Dim I As Short
		Dim Z As Short
		Dim S As String

		S = ""

		For I = 1 To Alpha.Length
			Z = Asc(Mid$(Alpha, I, 1))
			' Unlike IBAN_Check, characters other than A to Z are passed through unchanged instead
			' of rejecting the input.
			If Z < 65 Or Z > 90 Then
				S = S & Mid$(Alpha, I, 1)
			Else
				S = S & Trim(Str(Z - 55))
			End If
		Next I

		IBANAlphaToNum = S
	End Function

	Friend Sub Berechnen_Plan(ByVal Export As Boolean, ByVal Last As Short)

		'Berechnet den Haushaltsplan und speichert das Ergebnis
		'im GloHaushaltsplan-Array. Wenn Export True ist, ergänzt
		'Berechnen_Plan auch die Tabelle HaushaltsplanExport, welche
		'zum Export in das Kassenbuchformular gelesen wird.

		Dim Rst0, Rst1, Rst2 As ADODB.Recordset
		Dim C2, C3 As Decimal
		Dim C0 As Short
		Dim PlanFilter As Short
		Dim I, J, K As Short
		Dim AnfangsID As Integer

		'##############################################################################################
		'Haushaltsplan berechnen

		'Prüfen, ob Haushaltsplan gefüllt ist:
		Rst1 = New ADODB.Recordset
		Rst2 = New ADODB.Recordset
		DBOpenADODBRecordSet(True, GloADOConn, Rst1, GetQueryHP(2), False)
		PlanFilter = Rst1.RecordCount

		'Wenn kein Haushaltsplan vorhanden, dann Plan in
		'die Größe der Kassenpositionen im Kassenbuch erzeugen:
		Rst0 = New ADODB.Recordset
		DBOpenADODBRecordSet(True, GloADOConn, Rst0, "SELECT * FROM [Position]", False)
		AnfangsID = Name_to_ID(Rst0, "Anfangskassenstand", False)
		Rst0.Close()


		If PlanFilter = 0 Then
			MessageBox.Show("Es existiert kein Haushaltsplan." & vbNewLine & "Aus dem Kassenbuch wird versucht einen Plan zu erzeugen.", "Haushaltsplan lesen", MessageBoxButtons.OK, MessageBoxIcon.Warning)

			'Rst1 und Rst2 aufbereiten
			Rst1.Close()
			DBOpenADODBRecordSet(False, GloADOConn, Rst1, GetQueryHP(0), False)
			DBOpenADODBRecordSet(False, GloADOConn, Rst2, "SELECT DISTINCT [Position] FROM Kassenbuch WHERE Abschnitt=" & GloKBAbschnitt, False)

			'Plan schreiben
			While Not Rst2.EOF
				Rst1.AddNew()
				Rst1.Fields.Item(0).Value = GloKBAbschnitt

				' K starts at 0, so the other positions get order numbers 1, 2, 3 ... in the order
				' returned.
				K = K + 1
				'Abschnittsummen auf Ausgabe rücken (Barausgabe):
				If KBuchSum(Rst2.Fields.Item(0).Value, 0, 0) < 0 Then
					Rst1.Fields.Item(1).Value = K + 100
				ElseIf Rst2.Fields.Item(0).Value = AnfangsID Then
					'Anfangskassenstand auf Beginn rücken:
					Rst1.Fields.Item(1).Value = 0
				Else
					Rst1.Fields.Item(1).Value = K
				End If

				Rst1.Fields.Item(2).Value = Rst2.Fields.Item(0).Value
				'Beträge Haushaltsplan auf 0 setzen:
				Rst1.Fields.Item(3).Value = 0
				Rst1.Fields.Item(4).Value = 0
				Rst1.Fields.Item(5).Value = 0
				Rst1.Update()
				Rst2.MoveNext()
			End While
			Rst2.Close()
			Rst1.MoveFirst()
			PlanFilter = Rst1.RecordCount
		End If

		Rst1.Close()
		' Reread so that a freshly created plan is counted and read the same way as an existing
		' one.
		DBOpenADODBRecordSet(True, GloADOConn, Rst1, GetQueryHP(2), False)
		PlanFilter = Rst1.RecordCount

		'Berechnen des Haushaltsplanes (Summe, Plan_Anf bis Plan_Gesamt):
		ReDim GloPlanSpeicher(PlanFilter) 'letztes ist Summe
		GloPlanSpeicher(PlanFilter).Name = "Endkassenstand"

		For I = 0 To PlanFilter - 1
			GloPlanSpeicher(I).ID = Rst1.Fields.Item("ID").Value
			GloPlanSpeicher(I).Name = Rst1.Fields.Item("Position").Value

			' Rows starting with "#", "." or "/" get no bookings here and keep 0; "#" rows are
			' filled from the rows above them further down.
			If Not HPlanSonderzeile(GloPlanSpeicher(I).Name, True) Then
				GloPlanSpeicher(I).Count = KBuchCount(GloPlanSpeicher(I).ID, 0, Last)
				GloPlanSpeicher(I).Sum = KBuchSum(GloPlanSpeicher(I).ID, 0, Last)
				GloPlanSpeicher(I).HPlan0 = Rst1.Fields.Item("HPlan0").Value
				GloPlanSpeicher(I).HPlan1 = Rst1.Fields.Item("HPlan1").Value
				GloPlanSpeicher(I).HPlan2 = Rst1.Fields.Item("HPlan2").Value

				'Schreiben der Anfangszeile:
				If Rst1.Fields.Item("ID").Value = AnfangsID Then
					' For the starting cash row the plan value becomes the booked sum, and no
					' other plan figures apply.
					GloPlanSpeicher(I).HPlan0 = GloPlanSpeicher(I).Sum
					GloPlanSpeicher(I).HPlan1 = 0
					GloPlanSpeicher(I).HPlan2 = 0
				End If

				'Endkassenstand addieren:
				C2 = C2 + GloPlanSpeicher(I).Sum
				C3 = C3 + GloPlanSpeicher(I).HPlan1
			End If

			Rst1.MoveNext()
		Next I
		Rst1.Close()

		'Endkassenstand schreiben:
		GloPlanSpeicher(0).HPlan0 = GloPlanSpeicher(0).Sum
		GloPlanSpeicher(0).HPlan1 = C2
		GloPlanSpeicher(0).HPlan2 = C2 + C3

		'Summen in Headlines übertragen:
		For I = 0 To PlanFilter - 1
			If Left(GloPlanSpeicher(I).Name, 1) = "#" Then
				' "#n" adds up the n nearest ordinary rows above it. Special rows in between are
				' skipped without using up the count, and row 0 is never included (C0 >= 1). E.g.
				' "#3" with one "/" row above it adds the three ordinary rows above that.
				K = Val(Mid(GloPlanSpeicher(I).Name, 2))

				J = 1
				C0 = I - 1
				While J <= K And C0 >= 1
					If HPlanSonderzeile(GloPlanSpeicher(C0).Name, True) Then
						'k unverändert lassen, weiter runter in die Tabelle:
						K = K + 1
					Else
						'C2-Werte in C1 übertragen:
						GloPlanSpeicher(I).Count = GloPlanSpeicher(I).Count + GloPlanSpeicher(C0).Count
						GloPlanSpeicher(I).Sum = GloPlanSpeicher(I).Sum + GloPlanSpeicher(C0).Sum
						GloPlanSpeicher(I).HPlan0 = GloPlanSpeicher(I).HPlan0 + GloPlanSpeicher(C0).HPlan0
						GloPlanSpeicher(I).HPlan1 = GloPlanSpeicher(I).HPlan1 + GloPlanSpeicher(C0).HPlan1
						GloPlanSpeicher(I).HPlan2 = GloPlanSpeicher(I).HPlan2 + GloPlanSpeicher(C0).HPlan2
					End If
					J = J + 1
					C0 = C0 - 1
				End While
			Else
				'Endkassenstand:
				GloPlanSpeicher(PlanFilter).Count = GloPlanSpeicher(PlanFilter).Count + GloPlanSpeicher(I).Count
				GloPlanSpeicher(PlanFilter).Sum = GloPlanSpeicher(PlanFilter).Sum + GloPlanSpeicher(I).Sum
				GloPlanSpeicher(PlanFilter).HPlan0 = GloPlanSpeicher(PlanFilter).HPlan0 + GloPlanSpeicher(I).HPlan0
				GloPlanSpeicher(PlanFilter).HPlan1 = GloPlanSpeicher(PlanFilter).HPlan1 + GloPlanSpeicher(I).HPlan1
				GloPlanSpeicher(PlanFilter).HPlan2 = GloPlanSpeicher(PlanFilter).HPlan2 + GloPlanSpeicher(I).HPlan2
				GloPlanSpeicher(PlanFilter).Differenz = GloPlanSpeicher(PlanFilter).Sum - GloPlanSpeicher(PlanFilter).HPlan0
			End If
			GloPlanSpeicher(I).Differenz = GloPlanSpeicher(I).Sum - GloPlanSpeicher(I).HPlan0
		Next I

		'Datenbanktabelle HaushaltsplanExport füllen:
		If Export And Not GloDBFileRO Then
			GloADOConn.Execute("DELETE FROM HaushaltsplanExport")
			DBOpenADODBRecordSet(False, GloADOConn, Rst2, "SELECT * FROM HaushaltsplanExport", False)

			For I = 0 To PlanFilter
				Rst2.AddNew()
				Rst2.Fields.Item(0).Value = GloKBAbschnittName()
				Rst2.Fields.Item(1).Value = I + 1
				Rst2.Fields.Item(2).Value = GloPlanSpeicher(I).Name
				' With All = False, "#" headlines get their figures; "." and "/" rows get only a
				' name.
				If Not HPlanSonderzeile(GloPlanSpeicher(I).Name, False) Then
					Rst2.Fields.Item(3).Value = GloPlanSpeicher(I).Count
					Rst2.Fields.Item(4).Value = GloPlanSpeicher(I).Sum
					Rst2.Fields.Item(5).Value = GloPlanSpeicher(I).Differenz
					Rst2.Fields.Item(6).Value = GloPlanSpeicher(I).HPlan0
					Rst2.Fields.Item(7).Value = GloPlanSpeicher(I).HPlan1
					Rst2.Fields.Item(8).Value = GloPlanSpeicher(I).HPlan2
				End If
				Rst2.Update()
			Next I
			Rst2.Close()
		End If

	End Sub

	Friend Function HPlanSonderzeile(ByVal PosName As String, ByVal All As Boolean) As Boolean

		' Programm:		HPlanSonderzeile
		' Zweck:		Prüfung, ob es sich bei einer Positionsbezeichnung um eine
		'               Kennzeichnung für Sonderzeile handelt
		'               # = Summenzeile+Midline
		'               / = Midline
		'               . = Spaltenleerzeile
		' Parameter:    Positionsbezeichnung
		' Rückgabe:		True/False

		Dim Treffer As String
		Dim ReturnWert As Boolean

		Treffer = Left(PosName, 1)
		ReturnWert = False

		If All Then
			If Treffer = "#" Then ReturnWert = True
		End If
		If Not ReturnWert Then
			If (Treffer = ".") Or (Treffer = "/") Then ReturnWert = True
		End If
		HPlanSonderzeile = ReturnWert
	End Function
	Friend Sub Berechnen_Konten(ByVal Export As Boolean, ByVal Last As Short)

		'Berechnet die Kontensummen und speichert diese in GloKontensumme

		Dim Rst0, Rst1, Rst2, Rst3 As ADODB.Recordset
		Dim CountKto, I As Short

		Rst1 = New ADODB.Recordset
		Rst2 = New ADODB.Recordset
		Rst0 = New ADODB.Recordset

		'Hat der Kontenplan genauso viele Einträge wie das Kassenbuch?
		DBOpenADODBRecordSet(True, GloADOConn, Rst0, "SELECT * FROM Konto", False)
		Rst3 = New ADODB.Recordset
		DBOpenADODBRecordSet(True, GloADOConn, Rst3, "SELECT DISTINCT [Konto] FROM Kassenbuch WHERE Abschnitt=" & GloKBAbschnitt, False)

		While Not Rst3.EOF
			' Reopened for each account. An account booked in the Kassenbuch but missing from the
			' Kontenplan of this Abschnitt is added, so the totals below cover every booked
			' account.
			DBOpenADODBRecordSet(False, GloADOConn, Rst2, "SELECT * FROM Kontenplan WHERE Konto=" & Rst3.Fields.Item(0).Value & " AND Abschnitt=" & GloKBAbschnitt, False)
			CountKto = Rst2.RecordCount

			If CountKto = 0 Then
				MessageBox.Show("Das im Kassenbuch verwendete Konto " & vbNewLine & ID_to_Name(Rst0, Rst3.Fields.Item(0).Value) & vbNewLine & "wird im Kontenplan ergänzt.", "Kontenplan lesen", MessageBoxButtons.OK, MessageBoxIcon.Warning)

				Rst2.AddNew()
				Rst2.Fields.Item(0).Value = GloKBAbschnitt
				Rst2.Fields.Item(1).Value = 3
				Rst2.Fields.Item(2).Value = Rst3.Fields.Item(0).Value
				Rst2.Update()
			End If
			Rst2.Close()
			Rst3.MoveNext()
		End While
		Rst3.Close()
		Rst0.Close()

		'Kontensumme berechnen:
		DBOpenADODBRecordSet(True, GloADOConn, Rst1, GetQueryKO(2), False)
		CountKto = Rst1.RecordCount
		' One extra element holds the "SUMME" total row.
		ReDim GloKontoSpeicher(CountKto)
		GloKontoSpeicher(CountKto).Name = "SUMME"

		For I = 0 To CountKto - 1
			GloKontoSpeicher(I).ID = Rst1.Fields.Item("ID").Value
			GloKontoSpeicher(I).Name = Rst1.Fields.Item("Konto").Value
			GloKontoSpeicher(I).Count = KBuchCount(0, GloKontoSpeicher(I).ID, Last)
			GloKontoSpeicher(I).Sum = KBuchSum(0, GloKontoSpeicher(I).ID, Last)

			GloKontoSpeicher(CountKto).Count = GloKontoSpeicher(CountKto).Count + GloKontoSpeicher(I).Count
			GloKontoSpeicher(CountKto).Sum = GloKontoSpeicher(CountKto).Sum + GloKontoSpeicher(I).Sum

			'Bankdaten als String einlesen, um führende Nullen zu behalten:
			GloKontoSpeicher(I).Bankleitzahl = "" & Rst1.Fields.Item("Bankleitzahl").Value
			GloKontoSpeicher(I).Kontonummer = "" & Rst1.Fields.Item("Kontonummer").Value

			Rst1.MoveNext()
		Next I
		Rst1.Close()

		'Datenbanktabelle Kontenplanexport füllen:

		If Export And Not GloDBFileRO Then
			GloADOConn.Execute("DELETE FROM KontenplanExport")
			DBOpenADODBRecordSet(False, GloADOConn, Rst2, "SELECT * FROM KontenplanExport", False)

			For I = 0 To CountKto
				Rst2.AddNew()
				Rst2.Fields.Item(0).Value = GloKBAbschnittName()
				Rst2.Fields.Item(1).Value = I + 1
				Rst2.Fields.Item(2).Value = GloKontoSpeicher(I).Name
				' Rows whose name starts with "." are exported without count and sum.
				If Left(GloKontoSpeicher(I).Name, 1) <> "." Then
					Rst2.Fields.Item(3).Value = GloKontoSpeicher(I).Count
					Rst2.Fields.Item(4).Value = GloKontoSpeicher(I).Sum
				End If
				Rst2.Fields.Item(5).Value = GloKontoSpeicher(I).Bankleitzahl
				Rst2.Fields.Item(6).Value = GloKontoSpeicher(I).Kontonummer
				Rst2.Update()
			Next I
			Rst2.Close()
		End If


	End Sub
	Friend Function KBuchCount(ByVal PosID As Integer, ByVal KtoID As Integer, ByVal Last As Short) As Short

		' Programm:		KBuchCount, KBuchSum
		' Zweck:	    Berechnung der Kassenbuchzeilenanzahl und -summe
		'               unter Beachtung der Anfangssummen.
		' Parameter:	PosID: Kassenposition-ID
		'               KtoID: Konto-ID
		'               Last: Kassenbuchzeile, bis zu der die Summe gebildet wird
		'                     (Last=0: Summe von allen Zeilen)
		' Rückgabe:		Zeilenanzahl und -summe

		Dim Rst1 As ADODB.Recordset
		Dim SQLStr As String

		'Initialisieren
		Rst1 = New ADODB.Recordset

		' A 0 for PosID, KtoID or Last drops that filter, so KBuchCount(0, 0, 0) counts the whole
		' Abschnitt.
		SQLStr = "SELECT COUNT(Betrag) FROM Kassenbuch WHERE Abschnitt=" & Str(GloKBAbschnitt)
		If PosID > 0 Then SQLStr = SQLStr & " AND [Position]=" & Str(PosID)
		If KtoID > 0 Then SQLStr = SQLStr & " AND Konto=" & Str(KtoID)
		If Last > 0 Then SQLStr = SQLStr & " AND Folge <= " & Str(Last)
		SQLStr = SQLStr & ";"
		'Anzahl Kassenbuchzeilen
		DBOpenADODBRecordSet(True, GloADOConn, Rst1, SQLStr, False)
		If Rst1.Fields.Item(0).Value Is System.DBNull.Value Then
			KBuchCount = 0
		Else
			KBuchCount = Rst1.Fields.Item(0).Value
		End If
		Rst1.Close()

	End Function
	Friend Function KBuchSum(ByVal PosID As Integer, ByVal KtoID As Integer, ByVal Last As Short) As Decimal

		' Programm:		KBuchCount, KBuchSum
		' Zweck:		Berechnung der Kassenbuchzeilenanzahl und -summe
		'               unter Beachtung der Anfangssummen.
		' Parameter:	PosID: Kassenposition-ID
		'               KtoID: Konto-ID
		'               Last: Kassenbuchzeile, bis zu der die Summe gebildet wird
		'                     (Last=0: Summe von allen Zeilen)
		' Rückgabe:		Zeilenanzahl und -summe

		Dim Rst1 As ADODB.Recordset
		Dim SQLStr As String

		'Initialisieren
		Rst1 = New ADODB.Recordset
		SQLStr = "SELECT SUM(Betrag) FROM Kassenbuch WHERE Abschnitt=" & Str(GloKBAbschnitt)
		If PosID > 0 Then SQLStr = SQLStr & " AND [Position]=" & Str(PosID)
		If KtoID > 0 Then SQLStr = SQLStr & " AND Konto=" & Str(KtoID)
		If Last > 0 Then SQLStr = SQLStr & " AND Folge <= " & Str(Last)
		SQLStr = SQLStr & ";"
		DBOpenADODBRecordSet(True, GloADOConn, Rst1, SQLStr, False)
		' SUM over no matching rows yields NULL, which is read as 0.
		If Rst1.Fields.Item(0).Value Is System.DBNull.Value Then
			KBuchSum = 0
		Else
			KBuchSum = Rst1.Fields.Item(0).Value
		End If
		Rst1.Close()

	End Function

	Friend Function NextAbschnitt(ByVal Diff As Integer, ByVal AB As String) As String

		' Programm:		NextAbschnitt
		' Zweck:	    Hochzählen des Abschnitts um Diff
		'
		' Parameter:	Diff: Differenz
		'               AB: Abschnitt-String
		' Rückgabe:		AB + Diff

		Dim S As String
		Dim OldInstring As String
		Dim NewInstring As String
		Dim InVal As Short

		S = AB

		InVal = InValue(AB)
		If InVal > 0 Then
			OldInstring = Trim(Str(InVal))
			NewInstring = Trim(Str(InVal + Diff))
			' Digits are replaced only when the number keeps its length, e.g. "Abschnitt 3" with
			' Diff 1 gives "Abschnitt 4". Replace changes every occurrence of those digits in AB.
			If Len(OldInstring) = Len(NewInstring) Then
				S = AB.Replace(OldInstring, NewInstring)
			End If
		End If

		' When nothing changed, as with Diff = 0, the difference is appended instead, e.g.
		' "Abschnitt 3+0".
		If S = AB Then
			S = AB & "+" & Trim(Str(Diff))
		End If

		NextAbschnitt = S

	End Function




	Friend Function Calc_Konto(ByVal Konto As String, ByVal Folge As Short) As Decimal

		' Programm:		Calc_Konto
		' Zweck:	    Berechnung des Kontostandes
		'
		' Parameter:	Konto: Kontenname
		'               Folge: Bis zu welcher Folgezeile soll Kontostand berechnet werden
		'                      (Last=0: Summe von allen Zeilen)
		' Rückgabe:		Kontostand

		Dim Rst As ADODB.Recordset
		Dim Rst1 As ADODB.Recordset
		Dim KtoID As Integer

		Rst = New ADODB.Recordset
		Rst1 = New ADODB.Recordset

		'Kontenplan: Konto -> ID

		DBOpenADODBRecordSet(True, GloADOConn, Rst1, "SELECT * FROM Konto", False)
		KtoID = Name_to_ID(Rst1, Konto, False)
		Rst1.Close()

		'Kassenbuch: Kontostand berechnen

		DBOpenADODBRecordSet(True, GloADOConn, Rst, "SELECT SUM(Betrag) FROM Kassenbuch WHERE Abschnitt=" & GloKBAbschnitt & " AND Konto=" & KtoID & If(Folge > 0, " AND Folge<=" & Folge, ""), False)

		' SUM over no matching rows yields NULL, which is read as 0.
		If Rst.Fields.Item(0).Value Is System.DBNull.Value Then
			Calc_Konto = 0
		Else
			Calc_Konto = Rst.Fields.Item(0).Value
		End If
		Rst.Close()

	End Function

	Friend Sub SetOleDbAdapter(ByVal OleDbAdapter As OleDbDataAdapter, ByVal DSet As DataSet, ByVal SelectComm As String, ByVal TableName As String, ByVal IDName As String, ByVal UpdateAllowed As Boolean)

		Dim MyOleDbCommand As OleDbCommand
		Dim MyOleDbConn As OleDbConnection
		Dim TmpStr As String

		MyOleDbConn = New OleDbConnection()
		DBOpenMyOleDBConn(MyOleDbConn, GloDBLocalOrServer)

		'Select-Command:

		MyOleDbCommand = New OleDbCommand()
		MyOleDbCommand.Connection = MyOleDbConn
		MyOleDbCommand.CommandText = SelectComm
		OleDbAdapter.SelectCommand = MyOleDbCommand

		'DeleteCommand:
		MyOleDbCommand = New OleDbCommand()
		MyOleDbCommand.Connection = MyOleDbConn
		MyOleDbCommand.CommandText = "DELETE FROM " & TableName & " WHERE " & IDName & " = ?"
		' OLE DB commands use positional "?" placeholders, so the parameter name is not matched.
		' The value comes from the IDName column as originally loaded, so a row whose key was
		' edited still deletes the stored row.
		MyOleDbCommand.Parameters.Add("@p1", OleDbType.Char, 9, IDName).SourceVersion = DataRowVersion.Original

		OleDbAdapter.DeleteCommand = MyOleDbCommand

		' Fill must come before the update and insert commands, which are built from table 0 of
		' DSet; this table has to be the first one in DSet.
		OleDbAdapter.Fill(DSet, TableName)

		If UpdateAllowed Then
			'UpdateCommand:
			TmpStr = BuildUpdateString(DSet, 0)

			MyOleDbCommand = New OleDbCommand(TmpStr, MyOleDbConn)
			BuildOleDbCommand(DSet, 0, MyOleDbCommand, True)
			OleDbAdapter.UpdateCommand = MyOleDbCommand

			'InsertCommand:
			TmpStr = BuildInsertString(DSet, 0)
			MyOleDbCommand = New OleDbCommand(TmpStr, MyOleDbConn)
			BuildOleDbCommand(DSet, 0, MyOleDbCommand, False)
			OleDbAdapter.InsertCommand = MyOleDbCommand
		End If

		' The adapter opens and closes the connection itself on later Fill or Update calls, so it
		' need not stay open.
		MyOleDbConn.Close()

	End Sub


End Module
