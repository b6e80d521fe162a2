''' <summary>
''' Imports member data from Excel exports into a staging table GAUDEAM and then merges it into
''' Mitglieder. File A is read first. Its sheet 1 creates a GAUDEAM row for each row whose
''' 'Verstorben?' cell is empty. 'Bundesdaten' then flags rows by status so that non-members and
''' leavers are deleted, and 'Bundesdaten' and 'Adressen' fill further columns into rows matched by
''' ID. File B ('Postadressen') adds columns the same way and then drops the columns that have no
''' value in any row. GetExcelColNames maps sheet headers to field names, and
''' InsertExcelRowInGaudeam copies matching cells, collecting truncation notes in Hinweise for
''' ProgressEnde. Set_Controls is the only place buttons get enabled, so it runs after each table
''' change; btnCopy then merges rows into Mitglieder and reports the results through a temporary
''' UpdateCheck column.
''' </summary>
Public Class frmDatei_Gaudeam
	''' <summary>
	''' Column index of the 'Verstorben?' header on 'Persönliche Daten', set as a side effect of
	''' GetExcelColNames; stays 0 until such a sheet is read and keeps its value between imports.
	''' </summary>
	Private ExcelColVerstorben As Short = 0
	''' <summary>
	''' Truncation notes gathered by InsertExcelRowInGaudeam when checkFieldLength is ticked;
	''' ProgressEnde shows and clears them, and btnCopy clears them at its start.
	''' </summary>
	Private Hinweise As String = ""
	Private myfrmProgress As frm_Progress
	''' <summary>
	''' Value of Bundesdaten column 2 that selects the rows to keep, or "alle" for every row. Once
	''' set it is kept for later imports in this form, because the detection in btnReadFileA only
	''' runs while it is empty.
	''' </summary>
	Private PhilisterVerein As String = ""

	Private Sub frmDatei_Gaudeamke_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

		SetHelpTopic(Me, "MenuDatei_Gaudeam")
		OptionGetLocation(Me, "")

		Dim tt As New ToolTip
		tt.SetToolTip(Me.btnReadFileA, "Muss zuerst eingelesen werden.")
		tt.SetToolTip(Me.btnReadFileB, "Ergänzt die bereits eingelesenen Daten.")
		tt.SetToolTip(Me.btnCopy, "Kopiert alle Daten in die vorhandene Mitgliedertabelle.")
		tt.SetToolTip(Me.btnUpdate, "Vergleicht die Importdaten mit den vorhanden Mitgliedsdaten.")
		tt.SetToolTip(Me.btnDeleteGaudeam, "Spart Speicherplatz.")
		tt.SetToolTip(Me.btnShowGaudeam, "Zeigt die eingelesenen Datensätze.")


		' Either missing field shows laNoWingolf, which makes Set_Controls leave every button
		' disabled.
		If DBFieldNumFromName("Leibbursch") < 0 Or DBFieldNumFromName("Aktivität") < 0 Then
			Me.laNoWingolf.Visible = True
		End If

		' Mitglieder goes first so laMitglieder already holds its count when the GAUDEAM call
		' compares both counts for btnUpdate.
		Set_Controls("Mitglieder")
		Set_Controls("GAUDEAM")
		SetControlFont(Me)
	End Sub
	''' <summary>
	''' Stores the window position before closing; closing with Escape below skips that step.
	''' </summary>
	Private Sub myCancel_MyClick() Handles myCL.MyClick
		OptionPutLocation(Me, "")
		Me.Close()
	End Sub
	Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
		If Asc(e.KeyChar) = System.Windows.Forms.Keys.Escape Then
			Me.Close()
		End If
	End Sub
	Private Sub btnReadFileA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadFileA.Click
		'Diese Datei enthält nur die Liste der Mitglieder.
		'Die Exceldatei muss dementsprechend formatiert sein: 1.Zeile Spaltenüberschriften,......

		Dim myGrid As New DataGridView
		Static ExcelFileName As String = ""

		Dim myCell As String
		Dim myCell2 As String
		Dim row As Short
		Dim PosAkt As Short
		Dim ExcelRowCount As Short
		Dim myData As String
		Dim myINr As String

		'Excel
		Dim oXL As Microsoft.Office.Interop.Excel.Application
		Dim oWb As Microsoft.Office.Interop.Excel.Workbook
		Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet

		'DB
		Dim dbCatalog As ADOX.Catalog
		Dim rstDBRecord As ADODB.Recordset
		'Akt. Sätze markieren
		'0= unverändert oder keine Änderung gewünscht
		'1= Änderung gewünscht aber hier nicht erkennbar (neue Mitglieder) oder Übernahme in 'Mitglieder' n.sinnvoll
		'2= aktiv, Ausschluss nicht gewünscht
		'3= beitragsfrei
		'4= alle anderen ausgetreten, verstorben

		OpenFileDialogExcel.Title = "Excel-Datei A 'Alles herunterladen' lesen."
		If (OpenFileDialogExcel.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
			ExcelFileName = OpenFileDialogExcel.FileName

			oXL = New Microsoft.Office.Interop.Excel.Application
			oWb = oXL.Workbooks.Open(ExcelFileName)

			' Drops the previous import before the sheet check, so a rejected file also leaves
			' GAUDEAM empty.
			GAUDEAM_Delete()

			' Only sheet 1 is checked here; 'Bundesdaten' and 'Adressen' are fetched by name
			' later.
			If Not IsSheetOK("Persönliche Daten", oWb.Sheets(1)) Then
				oXL.Quit()
				Exit Sub
			End If

			' Bundesdaten is opened here only to detect the Philisterverein; the member rows come
			' from sheet 1.
			oSheet = oWb.Sheets("Bundesdaten")


			ExcelRowCount = GetExcelRowCount(oSheet)

			'nur spezif. Mitglieder auslesen
			If Me.CheckPhilisterverein.Checked = False Then PhilisterVerein = "alle"
			' Walks column 1 from row 3 until a value differs from both its upper and lower
			' neighbour, then takes column 2 of that row. Example: column 1 rows 2-5 holding 5, 5,
			' 7, 9 stops with myCell2 = 7 from row 4, so PhilisterVerein is cell (4,2).
			If PhilisterVerein = "" Then
				myCell = ""
				myCell2 = oSheet.Cells(2, 1).value
				myData = oSheet.Cells(3, 1).value
				PosAkt = 3
				Do
					PosAkt = PosAkt + 1
					myCell = myCell2 : myCell2 = myData
					myData = oSheet.Cells(PosAkt, 1).value
				Loop Until myCell <> myCell2 And myCell2 <> myData
				PhilisterVerein = oSheet.Cells(PosAkt - 1, 2).value
				Me.LabPhilisterverein.Text = PhilisterVerein
			End If
			Me.LabPhilisterverein.Visible = True

			oSheet = oWb.Sheets(1)

			myfrmProgress = My.Forms.frm_Progress
			myfrmProgress.Show()
			myfrmProgress.MyText = "=Exceltabelle " & oSheet.Name
			myfrmProgress.MyText = "Mitglieder lesen"

			'Gaudeam-Tabelle neu anlegen (neue Exceldatei)
			dbCatalog = New ADOX.Catalog
			dbCatalog.ActiveConnection = GloADOConn
			' Copies the structure of Mitglieder without rows, as 1=2 is never true. ID and DEL
			' are appended after it, so they are the last two fields, which the FieldCnt - 3 and
			' NumDBGaude - 3 bounds rely on.
			DBExecuteCommand("SELECT * INTO GAUDEAM FROM Mitglieder WHERE 1=2", False, False)
			dbCatalog.ActiveConnection = Nothing

			'Zusatzfelder einfügen
			dbCatalog.ActiveConnection = GloADOConn
			DBAddFieldToTable(dbCatalog, dbCatalog.Tables("GAUDEAM"), "ID", ADOX.DataTypeEnum.adInteger, 0, True, False)
			DBAddFieldToTable(dbCatalog, dbCatalog.Tables("GAUDEAM"), "DEL", ADOX.DataTypeEnum.adSmallInt, 0, True, False)

			'Einlesen der Excel-Datei------------------------------
			Dim ExcelColNames() As String = GetExcelColNames(oSheet)

			Dim ExcelColCount As Short = UBound(ExcelColNames)
			ExcelRowCount = GetExcelRowCount(oSheet)

			'DBTabelle öffnen	
			rstDBRecord = New ADODB.Recordset
			DBOpenADODBRecordSet(False, GloADOConn, rstDBRecord, "SELECT * FROM GAUDEAM", False)

			Dim FieldCount As Short = rstDBRecord.Fields.Count

			myfrmProgress.MyProgSteps = ExcelRowCount

			' Rows 2 to ExcelRowCount + 1 are the data rows below the header. ExcelColVerstorben
			' was set by the GetExcelColNames call above, so that call must come first; rows with
			' any text in that column are skipped.
			For row = 2 To ExcelRowCount + 1
				myfrmProgress.MyProgAdd()
				If oSheet.Cells(row, ExcelColVerstorben).value = "" Then
					rstDBRecord.AddNew()
					InsertExcelRowInGaudeam(rstDBRecord, oSheet, ExcelColNames, row)
					'Aktivitätsdaten zusammenstellen
					myINr = oSheet.Cells(row, 2).value
					'Name aus DB
					myData = rstDBRecord.Fields("Nachname").Value
					' Column 2 is searched for the surname, and the text after the surname plus
					' one separator becomes Aktivität, cut to the field size. Example: "Müller
					' Bonn 1990" with Nachname "Müller" gives PosAkt 1 and Mid from 8, i.e. "Bonn
					' 1990". Without a match the field stays as InsertExcelRowInGaudeam set it.
					PosAkt = InStr(myINr, myData)
					If PosAkt > 0 Then
						rstDBRecord.Fields("Aktivität").Value = Microsoft.VisualBasic.Left(Mid(myINr, PosAkt + 1 + Len(myData)), rstDBRecord.Fields("Aktivität").DefinedSize)
					End If
					rstDBRecord.Update()
				End If
			Next

			Set_Controls("GAUDEAM")


            'Jetzt die Bundesdaten lesen ---------------------------------------------------------------- Bundesdaten
            oSheet = oWb.Sheets("Bundesdaten")
			ExcelRowCount = GetExcelRowCount(oSheet)
			myfrmProgress.MyText = "=Exceltabelle:  " & oSheet.Name
			myfrmProgress.MyProgSteps = ExcelRowCount

			'---------------
			rstDBRecord.Close()
			'---------------

			Dim ZahlPlus1 As Short = 0
			' ZahlMinus1 and ZahlMinus2 count the matching Bundesdaten rows, whether or not their
			' ID exists in GAUDEAM.
			Dim ZahlMinus1 As Short = 0
			Dim ZahlMinus2 As Short = 0
			For row = 2 To ExcelRowCount + 1
				myfrmProgress.MyProgAdd()

				'ID > DEL: 0,1,2,3,4
				ZahlPlus1 = 0
				' Each row of the selected Verein gets a code. A status in column 6 that is
				' neither "PHILISTER" nor contains "HERR" gives 2; otherwise an empty column 12
				' gives 1 and a filled one gives 3. Codes 2 and 3 are deleted after the loop.
				If (oSheet.Cells(row, 2).value = PhilisterVerein Or PhilisterVerein = "alle") Then  '<<Condition
					myCell = UCase(oSheet.Cells(row, 6).value)
					If myCell <> "PHILISTER" And InStr(myCell, "HERR") = 0 Then
						ZahlPlus1 = 2
						ZahlMinus1 = ZahlMinus1 + 1
					Else
						'<Mitglied seit>
						myCell = oSheet.Cells(row, 12).value
						If myCell = "" Then
							ZahlPlus1 = 1
						Else
							ZahlPlus1 = 3
							ZahlMinus2 = ZahlMinus2 + 1
						End If
					End If
					' <<Condition
					If ZahlPlus1 > 0 Then
						'weiter in GAUDEAM wenn ID in 'Mitglieder' vorhanden
						DBOpenADODBRecordSet(False, GloADOConn, rstDBRecord, "SELECT * FROM GAUDEAM WHERE ID=" & Val(oSheet.Cells(row, 1).value), False)
						' The ID is matched via Val of column 1, so a non-numeric cell looks for
						' ID 0. A NULL DEL counts as 0, and only 0 or 3 is overwritten, so a 1 or
						' 2 already stored by an earlier row with the same ID stands.
						If rstDBRecord.RecordCount = 1 Then
							If rstDBRecord.Fields("DEL").Value Is System.DBNull.Value Then
								myData = 0
							Else
								myData = rstDBRecord.Fields("DEL").Value
							End If
							If myData = 0 Or myData = 3 Then
								rstDBRecord.Fields("DEL").Value = ZahlPlus1
							End If
						End If
						rstDBRecord.UpdateBatch()
						rstDBRecord.Close()
					End If
				End If
			Next

			' Removes codes 2 and 3; unflagged rows (DEL NULL) and code 1 stay.
			GloADOConn.Execute("DELETE * FROM GAUDEAM WHERE DEL > 1")

			'Rückmeldungen anzeigen
			myINr = " Austritt"
			' Plural form only for two or more.
			If ZahlMinus2 > 1 Then myINr = myINr & "e"
			myfrmProgress.MyText = CStr(ZahlMinus1) & " In-/Aktive gelöscht."
			myfrmProgress.MyText = CStr(ZahlMinus2) & myINr & " gelöscht."

			Set_Controls("GAUDEAM")

			' Bundesdaten and Adressen only add values to rows that survived the deletion, matched
			' by ID.
			InsertExcelCellinGaudeam(oSheet)

			oSheet = oWb.Sheets("Adressen")
			myfrmProgress.MyText = "=Exceltabelle: " & oSheet.Name

			InsertExcelCellinGaudeam(oSheet)


			'Datei geschlossen---------------------------------------------
			oXL.Quit()
			' The truncation notes of all three sheets are shown together here.
			ProgressEnde()
		End If
	End Sub
	Private Sub btnReadFileB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadFileB.Click

		Dim oXL As Microsoft.Office.Interop.Excel.Application
		Dim oWb As Microsoft.Office.Interop.Excel.Workbook
		Dim oSheet As Microsoft.Office.Interop.Excel.Worksheet
		Dim myGrid As New DataGridView
		Dim ExcelFileName As String = ""
		Dim dbCatalog As ADOX.Catalog
		Dim myDBTable As ADODB.Recordset


		'DB
		dbCatalog = New ADOX.Catalog
		dbCatalog.ActiveConnection = GloADOConn
		OpenFileDialogExcel.Title = "Excel-Datei B 'Postadressen herunterladen' lesen."
		If (OpenFileDialogExcel.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
			ExcelFileName = OpenFileDialogExcel.FileName

			oXL = New Microsoft.Office.Interop.Excel.Application
			oWb = oXL.Workbooks.Open(ExcelFileName)
			oSheet = oWb.Sheets(1)

			' Same checks as for file A, but sheet 1 must be named 'Postadressen'.
			If Not IsSheetOK("Postadressen", oSheet) Then
				oXL.Quit()
				Exit Sub
			End If

			'Progressanzeige+++++++++++++++++++++++++++
			myfrmProgress = New frm_Progress
			myfrmProgress.Show()
			myfrmProgress.MyText = "=Exceltabelle " & oSheet.Name
			myfrmProgress.MyText = "Daten lesen"

			'------------------------------------------------------
			InsertExcelCellinGaudeam(oSheet)

			oXL.Quit()
			ProgressEnde()
			Set_Controls("GAUDEAM")

			'-------------------------------------------------------	
			'Für alle Felder prüfen, ob darin immer kein Wert steht, wenn ja, löschen.
			myDBTable = New ADODB.Recordset
			DBOpenADODBRecordSet(False, GloADOConn, myDBTable, "SELECT * FROM GAUDEAM", False)

			' Fields 0 to FieldCnt - 3 are checked, leaving out ID and DEL as the last two. A
			' column whose value is NULL in every row is queued for removal, and deletion waits
			' until myDBTable is closed.
			Dim FieldCnt As Short = myDBTable.Fields.Count
			Dim rstFilled As New ADODB.Recordset
			Dim delCol(FieldCnt) As String
			For IndexOfField As Integer = 0 To FieldCnt - 3 'ID und DEL nicht prüfen.
				DBOpenADODBRecordSet(False, GloADOConn, rstFilled, "SELECT * FROM GAUDEAM WHERE [" & myDBTable.Fields(IndexOfField).Name & "] IS NOT NULL", False)
				If rstFilled.RecordCount = 0 Then
					delCol(IndexOfField) = myDBTable.Fields(IndexOfField).Name
				End If
				rstFilled.Close()
			Next
			myDBTable.Close()
			' delCol has FieldCnt + 1 slots. Unset slots are Nothing, which VB compares equal to
			' "", so only queued names are deleted.
			For IndexOfField As Integer = 0 To FieldCnt
				If delCol(IndexOfField) <> "" Then
					dbCatalog.Tables("GAUDEAM").Columns.Delete(delCol(IndexOfField))
				End If
			Next

		End If
	End Sub
	Sub GAUDEAM_Delete()
		Dim dbCatalog As ADOX.Catalog

		dbCatalog = New ADOX.Catalog
		dbCatalog.ActiveConnection = GloADOConn
		' On Error Resume Next lets a missing table pass, so the call can run before any import;
		' Set_Controls then shows the empty state.
		On Error Resume Next
		dbCatalog.Tables.Delete("GAUDEAM")
		Set_Controls("GAUDEAM")
	End Sub
	''' <summary>
	''' Counts the rows of TName, writes the count or "leer" into laGaudeam or laMitglieder, and
	''' decides which buttons are enabled. All six are disabled first, so a button stays off unless
	''' a rule below turns it on again.
	''' </summary>
	Sub Set_Controls(ByVal TName As String)

		'Beide Buttons freischalten, wenn TabelleName vorhanden, d.h. die Exceldatei 'Alles herunterladen' gelesen worden ist.

		'rows number
		Dim rstDBTable As New ADODB.Recordset
		Dim rCount As String = "leer"
        Dim rCount2 As Short = 0
		Dim SQL As String = "Select * FROM " & TName
		If TName = "Mitglieder" Then SQL = SQL & " WHERE " & DBRefDate(1)

		btnReadFileA.Enabled = False
		btnReadFileB.Enabled = False
		btnShowGaudeam.Enabled = False
		btnDeleteGaudeam.Enabled = False
		btnCopy.Enabled = False
		btnUpdate.Enabled = False

		' A missing table throws on open and an empty one throws on MoveFirst; both land in the
		' Catch with rCount2 at 0, giving "leer".
		Try
			DBOpenADODBRecordSet(False, GloADOConn, rstDBTable, SQL, True)
			rCount2 = rstDBTable.RecordCount

            If TName = "GAUDEAM" Then
                'Hinweis, wenn MNr fehlt.
                rstDBTable.MoveFirst()
                ' A NULL first field in the first GAUDEAM row shows laNoMNr, which keeps btnCopy
                ' and btnUpdate off; this is only checked with at least two rows.
                If rstDBTable.Fields(0).Value Is System.DBNull.Value And rCount2 > 1 Then
                    laNoMNr.Visible = True
                Else
                    laNoMNr.Visible = False
                End If
            End If

            rstDBTable.Close()

		Catch exp As Exception
			'Tabelle nicht vorhanden
		End Try
		If rCount2 > 0 Then rCount = CStr(rCount2)

		If (TName = "GAUDEAM") Then
			laGaudeam.Text = rCount

            If Not laNoWingolf.Visible Then
                If rCount <> "leer" Then
                    btnReadFileB.Enabled = True
                    btnShowGaudeam.Enabled = True
                    btnDeleteGaudeam.Enabled = True

                    If Not laNoMNr.Visible Then
                        btnCopy.Enabled = True
                        ' btnUpdate needs GAUDEAM to hold fewer than 20 rows more than Mitglieder:
                        ' 100 members and 115 imported rows enable it, while 125 do not.
                        If InValue(laMitglieder.Text) + 20 > InValue(laGaudeam.Text) Then
                            btnUpdate.Enabled = True
                        End If
                    End If
                End If

                ' btnReadFileA is on whenever laNoWingolf is hidden, even for an empty staging
                ' table.
                btnReadFileA.Enabled = True

            End If
        Else
			laMitglieder.Text = rCount
		End If


	End Sub
	''' <summary>
	''' Ends an import. With checkFieldLength ticked, it opens the collected notes plus an
	''' explanatory footer in a text editor window and empties Hinweise; MyFertig is set in every
	''' case.
	''' </summary>
	Sub ProgressEnde()
		If checkFieldLength.Checked = True Then
			If Hinweise = "" Then
				myfrmProgress.MyText = "=Protokoll entfällt"
			Else
				myfrmProgress.MyText = "=Protokoll erstellen"
				Dim frmD As New frmTextEditor
				Hinweise &= StrDup(80, "=")
				Hinweise &= vbCrLf & "Feldname Originallänge>Feldlänge, bei '#' oder spätestens '<#>' wird abgeschnitten"
				Hinweise &= vbCrLf & " Feldlängen ggf. anpassen mit 'Stammdaten' >> 'Datenfelder'"

				frmD.Start(False, Hinweise, "Gekürzte Feldinhalte")
				Hinweise = ""
			End If
		End If
		myfrmProgress.MyFertig = True
	End Sub
	''' <summary>
	''' Reads column 1 from row 1 down to the first empty cell and returns the number of data rows
	''' below the header. Example: rows 1-11 filled and row 12 empty end with PosAkt 13 and return
	''' 10, so callers loop over rows 2 to 11. A gap in column 1 ends the count there.
	''' </summary>
	Private Function GetExcelRowCount(ByVal xlSheet As Microsoft.Office.Interop.Excel.Worksheet) As Short
		'jeder Datensatz muss in einer Spalte verkn(/verschlüsselte) sein - in Spalte 1 (A)

		Dim PosAkt As Short = 1
        Dim myData As String
		Do
			myData = xlSheet.Cells(PosAkt, 1).value
			PosAkt = PosAkt + 1
		Loop Until myData = ""

		Return PosAkt - 3
	End Function
	''' <summary>
	''' Returns header names indexed from 1, with slot 0 left unset, renamed per sheet to Mitglieder
	''' field names. The last slot holds the empty header that ends the loop, so UBound counts it:
	''' "Mitglied-ID", "Name", empty gives "ID", "Name", "" with UBound 3. Any header equal to or
	''' ending in "ID", in any case, becomes "ID", as IsSheetOK expects.
	''' </summary>
	Private Function GetExcelColNames(ByVal xlSheet As Microsoft.Office.Interop.Excel.Worksheet) As String()

		'Altnahmen innerhalb der oberen Zeile des Excelsheet
		'Mit Hilfe der hier vergebenen Namen erfolgt die Übernahme in die DBTabelle

		Dim PosAkt As Short = 1
        Dim myData As String
		Dim myZeile() As String
		Dim Sheetname As String = xlSheet.Name

		Do
			myData = xlSheet.Cells(1, PosAkt).value

			'Bei Ersetzungen statt 'Select Case' >> 'If' benutzen
			If Sheetname = "Persönliche Daten" Then
				If myData = "Verstorben?" Then
					ExcelColVerstorben = PosAkt
				End If
				If Microsoft.VisualBasic.Left(myData, 5) = "Mobil" Then	  'identisch? dann Mobil . "Tel Mobil.. oder Telefon.Mobilknz.
					myData = "Mobil"
				End If
			End If
			If Sheetname = "Bundesdaten" AndAlso InStr(myData, "Philistrierung") > 0 Then
				myData = "Eintritt"
			End If
			If Sheetname = "Adressen" Then
				If Microsoft.VisualBasic.Left(myData, 4) = "Tele" Then myData = "Telefon"
				If Microsoft.VisualBasic.Left(myData, 4) = "Stra" Then myData = "Straße"
				If Microsoft.VisualBasic.Left(myData, 4) = "Land" Then myData = "LCode"
			End If
			If Sheetname = "Postadressen" Then
				If Microsoft.VisualBasic.Left(myData, 4) = "Leib" Then myData = "Leibbursch"
				If Microsoft.VisualBasic.Left(myData, 15) = "Mitgliedsnummer" Then myData = "MNr"
				If Microsoft.VisualBasic.Left(myData, 7) = "Geburts" Then myData = "Geburtstag"
				If myData = "Land" Then myData = "X"
			End If
			If UCase(myData) = "ID" Or UCase(Microsoft.VisualBasic.Right(myData, 2)) = "ID" Then myData = "ID"

			ReDim Preserve myZeile(PosAkt)
			myZeile(PosAkt) = myData
			PosAkt = PosAkt + 1

		Loop Until myData = ""

		Return myZeile
	End Function
	''' <summary>
	''' Fills GAUDEAM rows that already exist, using each sheet row whose column 1 matches an ID;
	''' sheet rows without a matching ID are skipped, so no rows are added here.
	''' </summary>
	Private Sub InsertExcelCellinGaudeam(ByVal xlSheet As Microsoft.Office.Interop.Excel.Worksheet)
		'DBTabelle öffnen
		Dim myDBTable As New ADODB.Recordset

		Dim ExcelColNames() As String = GetExcelColNames(xlSheet)

		Dim row As Integer
		DBOpenADODBRecordSet(False, GloADOConn, myDBTable, "SELECT * FROM GAUDEAM", False)
		Dim FieldCount As Short = myDBTable.Fields.Count
		myDBTable.Close()
		Dim ExcelColCount As Short = UBound(ExcelColNames) ' + 1
		Dim ExcelRowCount As Short = GetExcelRowCount(xlSheet)

		myfrmProgress.MyProgSteps = ExcelRowCount

		For row = 2 To ExcelRowCount + 1
			myfrmProgress.MyProgAdd()
			DBOpenADODBRecordSet(False, GloADOConn, myDBTable, "SELECT * FROM GAUDEAM WHERE ID=" & Val(xlSheet.Cells(row, 1).value), False)
			If myDBTable.RecordCount = 1 Then
				InsertExcelRowInGaudeam(myDBTable, xlSheet, ExcelColNames, row)
				myDBTable.UpdateBatch()
			End If
			myDBTable.Close()
		Next

	End Sub
	''' <summary>
	''' Writes each cell whose header name equals a recordset field name into the current record,
	''' and the caller saves it. Empty cells are never written, so when several headers map to one
	''' name, such as several 'Tele...' columns to Telefon, the last filled column wins.
	''' </summary>
	Private Sub InsertExcelRowInGaudeam(ByVal adoRSet As ADODB.Recordset, ByVal xlSheet As Microsoft.Office.Interop.Excel.Worksheet, ByVal ExcelColNames() As String, ByVal ExcelRow As Short)
        Dim i As Short
        Dim myCell As String
        Dim myData As String
        Dim myMsg As String
        Dim myDatum As Date
        Dim ExcelColCount As Short = UBound(ExcelColNames) ' + 1

		For adoCol As Integer = 0 To adoRSet.Fields.Count - 1
			'Spalten in Pers. Daten?
			For i = 1 To ExcelColCount
				If adoRSet.Fields(adoCol).Name = ExcelColNames(i) Then
					'Spalte einfügen
                    myCell = xlSheet.Cells(ExcelRow, i).value
					' An Eintritt cell that is not a date, including an empty one, becomes today's
					' date.
					If ExcelColNames(i) = "Eintritt" Then
						Try
							myDatum = CDate(myCell)
						Catch ex As Exception
							myDatum = Today
						End Try
						myCell = CStr(myDatum)
					End If
					' Other date fields with unparsable text are reported with the member's name
					' and left unwritten.
					If adoRSet.Fields(adoCol).Type = ADODB.DataTypeEnum.adDate And myCell <> "" Then
						Try
							myDatum = CDate(myCell)
						Catch ex As Exception
                            myMsg = "Bei " & adoRSet.Fields(GloKeyF(KF_NAC)).Value & ", " & adoRSet.Fields(GloKeyF(KF_VOR)).Value
                            myfrmProgress.MyText = myMsg
                            myMsg = adoRSet.Fields(adoCol).Name & "=" & myCell & " FEHLER"
                            myfrmProgress.MyText = myMsg
                            myCell = ""
						End Try
					End If

					If myCell <> "" Then
						'Ergänzungen
						If ExcelColNames(i) = "MNr" Then myCell = myCell.Replace("W", "")
						If ExcelColNames(i) = "LCode" And myCell = "DE" Then myCell = ""
						' Only the German prefix followed by a space is rewritten: "+49 30 1234"
						' becomes "030 1234", while other prefixes stay.
						If Microsoft.VisualBasic.Left(myCell, 1) = "+" Then
							myCell = myCell.Replace("+49 ", "0")
						End If

						' Applies to the city field. "Xstadt an der Y" is stored as "Xstadt " with
						' the trailing space.
						Dim Pos As Short = InStr(myCell, "an der")
						If Pos > 0 And adoCol = GloKeyF(KF_ORT) Then
							myCell = Microsoft.VisualBasic.Left(myCell, Pos - 1)
						End If

                        myData = myCell

                        If adoRSet.Fields(adoCol).Type = ADODB.DataTypeEnum.adVarWChar Then
                            Dim Zu_Lang As Short = Len(myCell)
                            Dim FieldLen As Short = adoRSet.Fields(adoCol).DefinedSize

							' Text that is too long is cut to FieldLen. If the cut splits a word
							' and FieldLen exceeds 20, the loop walks back from FieldLen - 1 to
							' the nearest space above position 20. Example: FieldLen 30 with a
							' space at 24 keeps characters 1-23 and puts "#" plus characters 25-30
							' into Sonderfall. Without such a space the plain cut stays.
							If Zu_Lang > FieldLen Then
								myData = Microsoft.VisualBasic.Left(myCell, FieldLen)
								Dim blCheckLeerzeichen As Short = 0
								Dim Sonderfall As String = ""
								If (Mid(myCell, FieldLen + 1, 1)) <> " " And (Mid(myCell, FieldLen, 1)) <> " " Then
									If FieldLen > 20 Then
										blCheckLeerzeichen = Len(myData)
										Do
                                            blCheckLeerzeichen = blCheckLeerzeichen - 1
                                        Loop While Not (blCheckLeerzeichen = 20 Or Mid(myData, blCheckLeerzeichen, 1) = " ")
                                    End If
                                End If
                                If blCheckLeerzeichen > 20 Then
                                    Sonderfall = "#" & Mid(myData, blCheckLeerzeichen + 1)
                                    myData = Microsoft.VisualBasic.Left(myData, blCheckLeerzeichen - 1)
                                End If

                                ' Note format: the name, the field, original length>allowed
                                ' length, the stored text, the dropped word part after '#', and
                                ' after '<#>' everything beyond FieldLen.
                                If checkFieldLength.Checked = True Then
                                    myMsg = "Bei " & adoRSet.Fields(GloKeyF(KF_NAC)).Value & ", " & adoRSet.Fields(GloKeyF(KF_VOR)).Value & " Feld: "
                                    Hinweise &= myMsg & adoRSet.Fields(adoCol).Name & " " & CStr(Zu_Lang) & ">" & CStr(FieldLen) & "=" & myData & Sonderfall & "<#>" & Mid(myCell, FieldLen + 1) & vbCrLf
                                End If
                            End If
                        End If
                        adoRSet.Fields(adoCol).Value = myData
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Both checks always run, so a wrong file can show two messages; the result is False if either
    ''' check fails.
    ''' </summary>
    Private Function IsSheetOK(ByVal SName As String, ByVal xlSheet As Microsoft.Office.Interop.Excel.Worksheet) As Boolean
        Dim b As Boolean = True
        Dim Titel As String = "Falsche Exceltabelle"
        Dim myData As String

        If xlSheet.Name <> SName Then
            myData = SName
            If SName = "Persönliche Daten" Then myData = "Alles"
            MessageBox.Show("Bitte die Exceldatei '" & myData & "' auswählen.", Titel, MessageBoxButtons.OK, MessageBoxIcon.Error)
            b = False
        End If

        myData = UCase(xlSheet.Cells(1, 1).value)
        If myData <> "ID" And Microsoft.VisualBasic.Right(myData, 2) <> "ID" Then
            MessageBox.Show("Die erste Spalte mit der ID fehlt.", Titel, MessageBoxButtons.OK, MessageBoxIcon.Error)
            b = False
        End If

        Return b

    End Function

    ''' <summary>
    ''' Hands over to frmDB_Compare as an MDI child and closes this form.
    ''' </summary>
    Private Sub btnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Dim frmD As New frmDB_Compare
        frmD.MdiParent = myfrmMain_Start
        frmD.Start(True)
        Me.Close()
    End Sub
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click

        'dieselben Felder der Mitglieder müssen in der zu kopierenden Datei sein
        'dann können die Felder in beliebiger Reihenfolge im Excel gelistet sein
        'Aber bei Spaltenname "Mandant" muß Wert=0 sein
        'Alle Felder, die hier nicht entsprechend benannt sind, werden nur für alle (!) neuen Mitglieder eingefügt, alle anderen bleiben unverändert.
        'Es gibt keinen Testlauf!!!

        Dim myData As String = ""
        Dim mySql As String = ""

        Dim rstDBGaude As New ADODB.Recordset
        Dim NumDBGaude As Short
        Dim NumRecGaude As Short
        Dim rstDBMit As New ADODB.Recordset
        Dim NumDBMit As Short
        Dim LastCol As Integer

        Dim i As Short
        Dim x As Short
        Dim copyWhat As Short

        Dim fnc As New clsFunktionen

        Hinweise = ""


        Dim dbCatalog As ADOX.Catalog
        dbCatalog = New ADOX.Catalog
        dbCatalog.ActiveConnection = GloADOConn

        ' UpdateCheck holds each member's result: NULL for untouched, 1 for new, 2 for unchanged,
        ' 3 for corrected. It is removed again at the end.
        If DBFieldNumFromName("UpdateCheck") < 1 Then DBAddFieldToTable(dbCatalog, dbCatalog.Tables("Mitglieder"), "UpdateCheck", ADOX.DataTypeEnum.adInteger, 11, True, False)

        '----Kopfdatensätze bereitstellen und Felder vergleichen

        DBOpenADODBRecordSet(False, GloADOConn, rstDBGaude, "SELECT * FROM GAUDEAM", False)
        NumDBGaude = rstDBGaude.Fields.Count
        NumRecGaude = rstDBGaude.RecordCount

        DBOpenADODBRecordSet(False, GloADOConn, rstDBMit, "SELECT * FROM Mitglieder", False)
        NumDBMit = rstDBMit.Fields.Count
        ' Markers are written to the last Mitglieder field, which is UpdateCheck when it was just
        ' appended; CheckResults reads the column by name.
        LastCol = NumDBMit - 1

        Dim NewField(NumDBGaude - 3) As Object
        Dim FieldAdded As Short = 0
        Dim HinweiseFelder As String = ""
        Dim FktnsField As String

        ' NewField maps each GAUDEAM field, leaving out ID and DEL, to the index of the same-named
        ' Mitglieder field, or to -1. Fields that FunctionOfField names stay -1 and are neither
        ' reported nor copied below.
        For i = 0 To NumDBGaude - 3
            NewField(i) = -1

            'Wenn Feld von Funktionen in DB genutzt wird, keine Hinweise ausgeben, ...
            'wenn Funktionsfeld dann neben Wert in 'Mitglieder' immer auch das Änderdatum eintragen
            FktnsField = fnc.FunctionOfField(rstDBGaude.Fields(i).Name)    'Feldnamen suchen
            If FktnsField = "" Then

                'Name des Feldes anzeigen, wenn das Feld nicht gefunden wurde - MNr darf nicht verändert werden.
                'Reserve
                For x = 0 To NumDBMit - 1
                    If rstDBGaude.Fields(i).Name = rstDBMit.Fields(x).Name Then
                        NewField(i) = x 'i bleibt unverändert bei vorhandenen Feldern, grösser dann bei neuen
                    End If
                Next

                If NewField(i) = -1 Then
                    HinweiseFelder &= rstDBGaude.Fields(i).Name & vbCrLf
                End If

                'welcher Funktionsfeldname in 'fkntions Tabelle mit Funktionsdaten?
            End If

        Next
        rstDBMit.Close()

        If HinweiseFelder <> "" Then
            'Fragen
            myData = HinweiseFelder & "Nicht gefunden." & vbCrLf & vbCrLf & "Ignorieren ?"
            ' Yes clears the list and lets the copy run. No keeps it, so the record loop is
            ' skipped while the summary steps below still run.
            If MessageBox.Show(myData, "Mitglieder kopieren", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then HinweiseFelder = ""

        End If

        '---Progressbalken
        myfrmProgress = New frm_Progress
        myfrmProgress.Show()
        myfrmProgress.MyText = "- Daten werden kopiert "
        myfrmProgress.MyProgSteps = NumRecGaude


        '----- Preparations done. So lets copy now...
		'Unterschiedliche Mitgliedsnummern haben
		Dim MNrSetOnStart As Boolean = False
		' With a next member number below 10000, members are matched by surname and first name
		' instead of MNr, with quotes doubled: O'Neil becomes O''Neil.
		If GetNextGMNr(GloADOConn, False) < 10000 Then
			MNrSetOnStart = True
		End If

        ' Set_Controls enables btnCopy only for a non-empty GAUDEAM, so MoveFirst finds a row.
        If HinweiseFelder = "" Then
            '-----Records von Gaudeam mit den Records in Mitglieder verleichen.

            'Datenfelder selektieren, die in 'Mitglieder' eingefügt werden sollen
            rstDBGaude.MoveFirst()
            Do
                If MNrSetOnStart Then 'Wennn GloMNR<10000, MNr völlig neu vergeben >> Test über Vor- und Nachnahme.
                    mySql = "SELECT * FROM Mitglieder WHERE Nachname='" & Replace("" & rstDBGaude.Fields(KEYFIELDNAMES(KF_NAC)).Value, "'", "''") & "' AND Vorname='" & Replace("" & rstDBGaude.Fields(KEYFIELDNAMES(KF_VOR)).Value, "'", "''") & "'"
                Else 'gleiche MNr >> update oder neuer Satz
                    mySql = "SELECT * FROM Mitglieder WHERE MNr=" & rstDBGaude.Fields(0).Value
                End If
                DBOpenADODBRecordSet(False, GloADOConn, rstDBMit, mySql, False)

                copyWhat = 0

                ' No match adds a member with GAUDEAM field 0 and logs it; with two or more name
                ' matches, the first returned record is updated.
                If rstDBMit.RecordCount = 0 Then
                    '---Import neuer Mitglieder
                    rstDBMit.AddNew()
                    rstDBMit.Fields(0).Value = rstDBGaude.Fields(0).Value
                    copyWhat = 1 'neuer Satz
                    LogbuchWrite("Mitglieder", "N", rstDBGaude.Fields(0).Value, rstDBGaude.Fields(KEYFIELDNAMES(KF_NAC)).Value & ", " & rstDBGaude.Fields(KEYFIELDNAMES(KF_VOR)).Value, "", "", "")
                    'für neue Sätze werden die Spalten ohne KopfIDs kopiert
                End If
                'MNr kann mehrfach in einem Jahr vergeben sein
                If MNrSetOnStart = True And rstDBMit.RecordCount = 1 Then rstDBMit.Fields(0).Value = rstDBGaude.Fields(0).Value

                ' In name mode a single match also takes over GAUDEAM field 0. copyWhat is 2 for
                ' existing members and becomes 3 at the first changed field.
                If copyWhat <> 1 Then copyWhat = 2 'Update

                ' Field 0 is handled above, so the loop starts at 1. Values are compared as text
                ' with NULL read as "", so NULL and empty count as equal. Changes to existing
                ' members are logged with their old and new values.
                For i = 1 To NumDBGaude - 3
                    'Ist Feld aus der Kopie in 'Mitglieder'?
                    If NewField(i) >= 0 Then
                        'ein vorhandener Satz kein neuer
                        '=======================================
                        'Feld in Kopie = Feld in 'Mitglieder'
                        If "" & rstDBMit.Fields(NewField(i)).Value <> "" & rstDBGaude.Fields(i).Value Then
                            myData = rstDBMit.Fields(GloKeyF(KF_NAC)).Value & ", " & rstDBMit.Fields(GloKeyF(KF_VOR)).Value
                            If copyWhat <> 1 Then LogbuchWrite("Mitglieder", "K", rstDBGaude.Fields(0).Value, myData, rstDBGaude.Fields(i).Name, "" & rstDBMit.Fields(NewField(i)).Value, "" & rstDBGaude.Fields(i).Value)
                            rstDBMit.Fields(NewField(i)).Value = rstDBGaude.Fields(i).Value
                            If copyWhat <> 1 Then copyWhat = 3 'Korrektur

                        End If
                    End If
                Next i
                'Unveränderbares Feld MNr ist von Anfang an vorhanden!
                'Änderungen markieren
                rstDBMit.Fields(LastCol).Value = copyWhat
                rstDBMit.UpdateBatch()
                rstDBMit.Close()
                rstDBGaude.MoveNext()
                myfrmProgress.MyProgAdd()
            Loop Until rstDBGaude.EOF
        End If
        rstDBGaude.Close()


        'spezielle Funktionen ausführen

        fnc.RunFktnsOnRecords()


        'Rückmeldungen anzeigen
        Set_Controls("Mitglieder")
        ' Members not touched in this run still have NULL in UpdateCheck and are listed as left or
        ' deceased.
        CheckResults(" IS NULL", "Ausgetreten/gestorben: ")
        CheckResults("=1", "Neue Mitglieder: ")
        CheckResults("=2", "Unverändert: ")
        CheckResults("=3", "Korrigiert: ")

        myfrmProgress.MyText = "-Details siehe Logbuch"
        myfrmProgress.MyFertig = True

        'temporäres Änderungskennzeichen löschen
        dbCatalog.Tables("Mitglieder").Columns.Delete("UpdateCheck")


    End Sub
    ''' <summary>
    ''' Counts Mitglieder rows by the UpdateCheck condition S, which is appended as raw SQL, and
    ''' writes the count to the progress window; only for " IS NULL" does it also list each member's
    ''' name.
    ''' </summary>
    Sub CheckResults(ByVal S As String, ByVal Text As String)
        Dim rstDBGaude As New ADODB.Recordset
        Dim mySql As String
        Dim NumDBGaude As Short


        mySql = "SELECT * FROM Mitglieder WHERE UpdateCheck" & S
        DBOpenADODBRecordSet(False, GloADOConn, rstDBGaude, mySql, False)
        NumDBGaude = rstDBGaude.RecordCount
        myfrmProgress.MyText = Text & CStr(NumDBGaude)

        If S = " IS NULL" And NumDBGaude > 0 Then
            'gestorbene/ausgetretene Mitglieder ausgeben:
            Do

                myfrmProgress.MyText = rstDBGaude.Fields(GloKeyF(KF_NAC)).Value & ", " & rstDBGaude.Fields(GloKeyF(KF_VOR)).Value
                rstDBGaude.MoveNext()
            Loop Until rstDBGaude.EOF
        End If
        rstDBGaude.Close()

    End Sub
    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowGaudeam.Click
        Dim frmR As New frm_RecordsGrid
        frmR.MyGridRecord.MyTableName = "GAUDEAM"
        frmR.Show()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteGaudeam.Click
        GAUDEAM_Delete()
    End Sub
End Class
