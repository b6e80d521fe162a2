' Imports data into the open database's Kassenbuch or Mitglieder table, either from a text file or
' from a table of an Access database; a text file is passed on to frmDatei_TextImport. For Access,
' the OK button works in two steps. The first press asks for the file, lists its tables,
' preselects one whose name starts with the target's name and checks its fields against the
' target; once that check is shown, the next press runs the import. Member rows are copied field
' by field through the FPoint map built during the check. Cash-book rows are first read into
' KBRecords with their lookup IDs turned into names, then written back with those names turned
' into IDs of the open database, adding missing Haushaltsplan and Kontenplan rows on the way.
Option Strict Off
Option Explicit On

Imports ADODB

Public Class frmDatei_DatenImport
	''' <summary>
	''' Path of the chosen Access database; it stays empty until AccessOpen gets a file, and
	''' listAuswahlFill does nothing while it is empty.
	''' </summary>
	Dim ImportFile As String
    ''' <summary>
    ''' Indexed by source field position: the target field index that receives that source field, or
    ''' -1 when it is not copied. ShowFields builds it and ImportMi reads it, so it always belongs
    ''' to the last table checked.
    ''' </summary>
    Dim FPoint() As Short
    ''' <summary>
    ''' Filled by ImportKB from index 1 upward; element 0 stays unused, and ReadKBRecords reads from
    ''' 1 as well.
    ''' </summary>
    Dim KBRecords() As KBRecord
	
    ''' <summary>
    ''' Starts the form in the compact first-step layout with the help topic set.
    ''' </summary>
    Private Sub frmImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ResetFormSize()
        SetHelpTopic(Me, "MenuDatei_DatenImportieren")
    End Sub

    Private Sub frmDatei_DatenImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ResetFormSize()
        SetHelpTopic(Me, "MenuDatei_DatenImportieren")
    End Sub

    ''' <summary>
    ''' Escape arrives as character code 27, the value of Keys.Escape, so pressing it closes the
    ''' form just like Cancel.
    ''' </summary>
    Private Sub Me_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        If Asc(e.KeyChar) = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub dgridFields_Resize(sender As Object, e As EventArgs) Handles dgridFields.Resize
        SetColWidth()
    End Sub

    ''' <summary>
    ''' Splits the grid width minus 25 into six units: the field-name column gets three units and
    ''' each status column one. For example, a width of 625 gives 100 per unit, so the columns are
    ''' 300, 100, 100 and 100 wide.
    ''' </summary>
    Private Sub SetColWidth()
        Dim ColWidth As Integer

        ' Errors, such as a column that does not exist yet, are skipped, so a resize can never
        ' stop the form.
        On Error Resume Next

        ColWidth = (dgridFields.Width - 25) / 6

        dgridFields.Columns(0).Width = ColWidth * 3
        dgridFields.Columns(1).Width = ColWidth
        dgridFields.Columns(2).Width = ColWidth
        dgridFields.Columns(3).Width = ColWidth
    End Sub

	''' <summary>
	''' Any change of the source kind sends the form back to its first step.
	''' </summary>
	Private Sub radTextAccess_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles radAccess.CheckedChanged, radText.CheckedChanged
        ResetFormSize()
	End Sub

    ''' <summary>
    ''' Going back to this layout also hides laHinweis. btnOK treats laHinweis as the sign that a
    ''' table has been chosen and checked, so after this reset the next OK asks for a file again
    ''' instead of importing.
    ''' </summary>
    Private Sub ResetFormSize()
        Me.Width = GroupBox1.Width + 40
        Me.Height = 365
        listAuswahl.TabStop = False
        dgridFields.TabStop = False
        laHinweis.Visible = False
        btnShowTable.Visible = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Fixed3D
    End Sub


	Private Sub btnCancel_MyClick() Handles btnCancel.MyClick
        Me.Close()
    End Sub

	''' <summary>
	''' Chooses among three paths: text import hands the file to a new frmDatei_TextImport and
	''' closes this form; a visible laHinweis means a source table has been checked, so the import
	''' runs; otherwise an Access file is requested.
	''' </summary>
	Private Sub btnOK_MyClick() Handles btnOK.MyClick

		' ** Textdatei gewählt?
        If radText.Checked = True Then

            OpenFileDialog1.Title = "Textdatei zum Import öffnen"
            OpenFileDialog1.Filter = "Exceldatei (*.CSV)|*.CSV|Textdatei (*.TXT)|*.TXT|Alle Dateien (*.*)|*.*"

            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                myfrmImportText = New frmDatei_TextImport
                myfrmImportText.ImportFile = OpenFileDialog1.FileName
                ' If neither target option is checked, ImportTable is left unset.
                If (radKB.Checked = True) Then myfrmImportText.ImportTable = "Kassenbuch"
                If (radDB.Checked = True) Then myfrmImportText.ImportTable = "Mitglieder"
                myfrmImportText.Show()
                Me.Close()
            End If

        ElseIf laHinweis.Visible = True Then

            If (radKB.Checked = True) Then
                ImportKB()
            End If
            If (radDB.Checked = True) Then
                ImportMi()
            End If

            ' ** Access-Datenbank
        Else
            AccessOpen()
        End If

	End Sub
	
	''' <summary>
	''' ImportFile changes only when the dialog returns OK; cancelling keeps the previous file and
	''' leaves the list as it was.
	''' </summary>
	Private Sub AccessOpen()

		OpenFileDialog1.Title = "Access-Datenbank zum Import öffnen"
		OpenFileDialog1.Filter = "Access 2007(*.accdb)|*.accdb|Access (*.mdb)|*.mdb"
        
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ImportFile = OpenFileDialog1.FileName
            listAuswahlFill()
        End If
	End Sub

	
	''' <summary>
	''' The preselection and the field check depend on the target table, so switching between
	''' Kassenbuch and Mitglieder lists and checks the source again.
	''' </summary>
	Private Sub radKDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles radDB.Click, radKB.Click
        listAuswahlFill()
	End Sub
	
	''' <summary>
	''' Opens the chosen database, switches the form to its larger, resizable second-step layout and
	''' lists the database's tables through the ADOX catalog. While nothing is selected, the first
	''' table whose name begins with the target's name is selected and checked right away. Because
	''' "Mitglieder" and "Kassenbuch" are both ten characters long, the Left(…, 10) test is a prefix
	''' match, so a table named, for example, "Mitglieder2020" is also picked.
	''' </summary>
	Private Sub listAuswahlFill()
        Dim cnImportDB As New Connection
        Dim tblX As ADOX.Table
        Dim catX As ADOX.Catalog
        Dim aItem As ADOX.Table

		If ImportFile = "" Then
			Exit Sub
		End If
		
        ' ** Import-DB connecten
        DBOpenMyADODBConn(cnImportDB, ImportFile)
        ' An open that failed leaves the form in its first-step layout.
        If cnImportDB.State = ObjectStateEnum.adStateClosed Then Exit Sub

		Label2.Visible = False
        btnShowTable.Visible = True
		
		Me.Width = 624
		Me.Height = 500
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
		listAuswahl.TabStop = True
		dgridFields.TabStop = True
		
		listAuswahl.Items.Clear()
		dgridFields.Rows.Clear()

        ' ** OLE ADOX Table/Katalog erstellen
        tblX = New ADOX.Table
        catX = New ADOX.Catalog
        ' ** und mit Import-DB verbinden
        catX.ActiveConnection = cnImportDB
        ' ** über alle Tabellen der Import-DB gehen
        For Each aItem In catX.Tables

            ' ADOX reports the table kind as text; only "TABLE" entries are listed, which leaves
            ' out views and system tables.
            If aItem.Type.ToString = "TABLE" Then
                listAuswahl.Items.Add(aItem.Name)
            End If

            ' ** Auswahl immer vorhanden?
            If listAuswahl.SelectedIndex < 0 Then
                If radDB.Checked = True Then
                    If Strings.Left(aItem.Name, 10) = "Mitglieder" Then
                        listAuswahl.SelectedIndex = listAuswahl.Items.Count - 1
                        listAuswahlClick()
                    End If
                End If
                If radKB.Checked = True Then
                    If Strings.Left(aItem.Name, 10) = "Kassenbuch" Then
                        listAuswahl.SelectedIndex = listAuswahl.Items.Count - 1
                        listAuswahlClick()
                    End If
                End If
            End If

        Next aItem
        ' ** Import-DB disconnecten
        cnImportDB.Close()

	End Sub
	
	''' <summary>
	''' Shows the hint that fits the target and makes it visible; that visibility is what turns the
	''' next OK into the import. Then the field check is run for the selected table.
	''' </summary>
	Private Sub listAuswahlClick()
        If radDB.Checked Then
            laHinweis.Text = "Nicht gefundene Felder oder solche mit falschem Datentyp werden nicht importiert." & vbNewLine & _
                             "Zu lange Felder werden gekürzt."
            laHinweis.Visible = True
        Else
            laHinweis.Text = "Haushalts- und Kontenplan werden automatisch mit aktualisiert."
            laHinweis.Visible = True
        End If
		ShowFields()
	End Sub

    ''' <summary>
    ''' Lists the fields of the chosen source table against the target table, as FieldsCheck of the
    ''' export does the other way round. FPoint(i) gets the target field of source field i when the
    ''' name matches (ignoring case) and the type is of the same kind, else -1; ImportMi copies only
    ''' those. Longer text is cut on import, so a longer source field is only marked.
    ''' </summary>
    Private Sub ShowFields()
        Dim i, k As Short
        Dim FName(3) As String
        Dim cnImportDB As New Connection
        Dim rstData As New Recordset
        Dim rstTarget As New Recordset

        DBOpenMyADODBConn(cnImportDB, ImportFile)
        ' The table name is put in brackets so that names with spaces or special characters still
        ' form a valid query.
        DBOpenADODBRecordSet(True, cnImportDB, rstData, "SELECT * FROM [" & listAuswahl.Text & "]", False)
        DBOpenADODBRecordSet(True, GloADOConn, rstTarget, "SELECT * FROM " & If(radKB.Checked, "Kassenbuch", "Mitglieder"), False)

        ' FPoint gets one slot per source field; a previous map is replaced.
        ReDim FPoint(rstData.Fields.Count - 1)
        dgridFields.Rows.Clear()
        For i = 0 To rstData.Fields.Count - 1
            FName(0) = rstData.Fields(i).Name
            FName(1) = "fehlt!"
            FName(2) = ""
            FName(3) = ""
            FPoint(i) = -1
            For k = 0 To rstTarget.Fields.Count - 1
                If UCase(rstTarget.Fields(k).Name) = UCase(rstData.Fields(i).Name) Then
                    FName(1) = "i.O."
                    ' Types match when DBFTypeFormat maps both ADO types to the same value, so
                    ' different ADO types can still count as the same kind.
                    If DBFTypeFormat(rstData.Fields(i).Type) = DBFTypeFormat(rstTarget.Fields(k).Type) Then
                        FName(2) = "i.O."
                        FPoint(i) = k
                    Else
                        FName(2) = "falsch"
                    End If
                    ' The length column is filled whenever the name matches, even if the type is
                    ' wrong. A missing field leaves the type and length columns empty.
                    FName(3) = "i.O."
                    ' Only text targets are checked for length, because ImportMi cuts only
                    ' adVarWChar values to DefinedSize.
                    If rstTarget.Fields(k).Type = DataTypeEnum.adVarWChar AndAlso rstData.Fields(i).DefinedSize > rstTarget.Fields(k).DefinedSize Then
                        FName(3) = "wird gekürzt"
                    End If
                    ' The first target field with a matching name is used; later ones are not
                    ' looked at.
                    Exit For
                End If
            Next k
            dgridFields.Rows.Add(FName)
            ' Every status other than "i.O." is shown in red.
            For k = 1 To 3
                If FName(k) <> "i.O." Then dgridFields.Item(k, dgridFields.Rows.Count - 1).Style.ForeColor = Color.Red
            Next k
        Next i

        rstData.Close()
        rstTarget.Close()
        cnImportDB.Close()
        ' New rows can change the grid, so the column widths are set again.
        SetColWidth()
    End Sub

	Private Sub listAuswahl_Click(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles listAuswahl.Click
		listAuswahlClick()
	End Sub


	''' <summary>
	''' Appends one Mitglieder row per source row. It copies only the fields that FPoint maps, so
	''' ShowFields must have run for the same table before this.
	''' </summary>
	Private Sub ImportMi()
        Dim i, SFieldCnt As Short
        Dim iTarget, ValueField As Short
		Dim ValueStr As String
		Dim MGNr As Integer
		Dim OutMGNr As Integer
        Dim cnImportDB As New Connection
        Dim rstData As New Recordset
        Dim rstMitglieder As New Recordset

		DBOpenMyADODBConn(cnImportDB, ImportFile)

        DBOpenADODBRecordSet(False, cnImportDB, rstData, "Select * from [" & listAuswahl.Text & "]", False)
        ' ** Schreibrecht, um ggf. neue Mitglieder anzuhängen.
        DBOpenADODBRecordSet(False, GloADOConn, rstMitglieder, "Select * from Mitglieder", False)
		
		' MGNr is the next free member number and moves forward as numbers are used.
		MGNr = GetNextGMNr(GloADOConn, False)

        Dim AnzRows As Short
        ' The row count is held in a Short, so a source with more than 32767 rows cannot be
        ' converted.
        AnzRows = CShort(rstData.RecordCount)
		
        Dim SQUICKNR As Boolean
        SFieldCnt = CShort(rstData.Fields.Count)
        ' An Integer first source field is taken as the member number of each row. That field is
        ' then left out of the field copy below.
        SQUICKNR = (rstData.Fields(0).Type = DataTypeEnum.adInteger)

		For iTarget = 1 To AnzRows
			
			If (SQUICKNR = True) Then
                ' ** Use incoming QuickNr as MNr
                OutMGNr = rstData.Fields(0).Value
                ' Find searches forward from the current row, so the search starts again at the
                ' first row for each source number.
                If Not rstMitglieder.BOF Then rstMitglieder.MoveFirst()
                rstMitglieder.Find("MNr = " & OutMGNr & "")
				' A source number that already exists is replaced by the next free number. For
				' example, with next free number 120, source numbers 5 (taken) and 7 (free) become
				' 120 and 7. A free source number at or above the next free number moves that
				' number past it.
				If Not (rstMitglieder.EOF) Then
					OutMGNr = MGNr
					MGNr = MGNr + 1
				ElseIf OutMGNr >= MGNr Then
					MGNr = OutMGNr + 1
				End If
			Else
				OutMGNr = MGNr
				MGNr = MGNr + 1
			End If
            rstMitglieder.AddNew()
            ' The first target field receives the member number, the same field the Find above
            ' searches as MNr.
            rstMitglieder.Fields(0).Value = OutMGNr
			
			If SQUICKNR = True Then
				ValueField = 1
			Else
				ValueField = 0
			End If
			
			' When the first field holds the number, copying starts at field 1, so a mapping of
			' field 0 is not applied.
			For i = ValueField To (SFieldCnt - 1)
				If FPoint(i) >= 0 Then
					If rstMitglieder.Fields(FPoint(i)).Type = DataTypeEnum.adVarWChar Then
						' Concatenating with "" turns a Null into an empty string. Empty text is
						' not written, so the field keeps the value the new row already has.
						ValueStr = "" & rstData.Fields(i).Value
						If Not (ValueStr = "") Then
                            rstMitglieder.Fields(FPoint(i)).Value = Strings.Left(ValueStr, rstMitglieder.Fields(FPoint(i)).DefinedSize)
						End If
					Else
                        rstMitglieder.Fields(FPoint(i)).Value = rstData.Fields(i).Value
					End If
				End If
			Next i
			' A new member without a value in the second target field gets today's date there.
			If rstMitglieder.Fields(1).Value Is System.DBNull.Value Then
                rstMitglieder.Fields(1).Value = System.DateTime.Today
			End If

            rstMitglieder.Update()
            ' Each row is saved before moving on, so rows imported before an error stay in the
            ' table.
            rstData.MoveNext()

        Next iTarget

        cnImportDB.Close()
        MessageBox.Show("FERTIG!", "Datenimport", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Reads every source cash-book row into KBRecords, then hands the array to ReadKBRecords for
    ''' writing. Abschnitt, Position and Konto are resolved with the source's own lookup tables, so
    ''' numbers are matched across the two databases by name, not by ID.
    ''' </summary>
    Private Sub ImportKB()
        Dim iTarget As Short
        Dim lAnzKBRecords As Short
        Dim cnImportDB As New Connection
        Dim rstData As New Recordset
        Dim rstAbschn As New Recordset, rstPos As New Recordset, rstKto As New Recordset

        DBOpenMyADODBConn(cnImportDB, ImportFile)
        DBOpenADODBRecordSet(True, cnImportDB, rstData, "SELECT * FROM [" & listAuswahl.Text & "]", False)
        DBOpenADODBRecordSet(True, cnImportDB, rstAbschn, "SELECT * FROM Abschnitt", False)
        DBOpenADODBRecordSet(True, cnImportDB, rstPos, "SELECT * FROM [Position]", False)
        DBOpenADODBRecordSet(True, cnImportDB, rstKto, "SELECT * FROM Konto", False)

        lAnzKBRecords = rstData.RecordCount

        ReDim KBRecords(lAnzKBRecords) ' ** lower bound = 0 !

        For iTarget = 1 To lAnzKBRecords
            With KBRecords(iTarget)
                .Abschnitt = ID_to_Name(rstAbschn, rstData.Fields("Abschnitt").Value)
                .Folge = rstData.Fields("Folge").Value
                .Datum = rstData.Fields("Datum").Value
                ' Val("" & …) turns a Null or non-numeric value into 0 before the lookup;
                ' Abschnitt is passed without this conversion.
                .Position = ID_to_Name(rstPos, Val("" & rstData.Fields("Position").Value))
                .Verwendungszweck = "" & rstData.Fields("Verwendungszweck").Value
                ' Member and group are kept as text; GetMGNrFromKBText resolves them against the
                ' open database when the rows are written.
                .Mitglied = "" & rstData.Fields("MNr").Value
                .Gruppe = "" & rstData.Fields("GNr").Value
                .Steuersatz = Val("" & rstData.Fields("Steuersatz").Value)
                .Betrag = rstData.Fields("Betrag").Value
                .Konto = ID_to_Name(rstKto, Val("" & rstData.Fields("Konto").Value))
                .Auszug = Val("" & rstData.Fields("Auszugsnummer").Value)
            End With
            rstData.MoveNext()
        Next
        cnImportDB.Close()
        ReadKBRecords(KBRecords)
    End Sub

    ''' <summary>
    ''' Writes the records from index 1 to UBound into Kassenbuch, skipping any with an amount of 0.
    ''' Abschnitt, Position and Konto names go through Name_to_ID on the target tables. For each
    ''' written booking, Haushaltsplan and Kontenplan get a row for its Abschnitt with that Position
    ''' or Konto if none exists yet.
    ''' </summary>
    Friend Sub ReadKBRecords(ByVal KBRec() As KBRecord)
        Dim i As Short
        Dim lDID, lMGNr, lGRNr, lPosNr As Integer
        Dim rstAbschn As New Recordset
        Dim rstKB As New Recordset
        Dim rstKonten As New Recordset
        Dim rstPositionen As New Recordset
        Dim rstHpl As New Recordset
        Dim rstKp As New Recordset
        Dim lPos As Integer


        DBOpenADODBRecordSet(False, GloADOConn, rstAbschn, "SELECT * FROM Abschnitt", False)
        DBOpenADODBRecordSet(False, GloADOConn, rstKB, "SELECT * FROM Kassenbuch", False)
        DBOpenADODBRecordSet(False, GloADOConn, rstKonten, "SELECT * FROM Konto", False)
        DBOpenADODBRecordSet(False, GloADOConn, rstPositionen, "SELECT * FROM [Position]", False)

        For i = 1 To UBound(KBRec)
            If KBRec(i).Betrag <> 0 Then
                rstKB.AddNew()

                lDID = Name_to_ID(rstAbschn, KBRec(i).Abschnitt, True)
                rstKB.Fields("Abschnitt").Value = lDID
                ' A missing order number gets 999 plus the record's index; record 3, for example,
                ' gets 1002. The array is changed in place, so the caller sees the new value.
                If KBRec(i).Folge = 0 Then KBRec(i).Folge = 999 + i
                rstKB.Fields("Folge").Value = KBRec(i).Folge
                rstKB.Fields("Datum").Value = KBRec(i).Datum

                lPos = Name_to_ID(rstPositionen, KBRec(i).Position, True)
                rstKB.Fields("Position").Value = lPos

                ' ** Einträge in der Haushaltsplantabelle erzeugen
                DBOpenADODBRecordSet(False, GloADOConn, rstHpl, "SELECT * FROM Haushaltsplan WHERE Abschnitt=" & lDID, False)
                ' With no rows the recordset is already at EOF, so the new row below is added
                ' without a search. With rows, a failed Find also leaves it at EOF.
                If rstHpl.RecordCount > 0 Then
                    rstHpl.MoveFirst()
                    rstHpl.Find("Position = " & lPos & "")
                End If
                If rstHpl.EOF = True Then
                    rstHpl.AddNew()
                    rstHpl.Fields("Abschnitt").Value = lDID
                    rstHpl.Fields("Folge").Value = 4
                    rstHpl.Fields("Position").Value = lPos
                    rstHpl.Fields("HPlan0").Value = 0
                    rstHpl.Fields("HPlan1").Value = 0
                    rstHpl.Fields("HPlan2").Value = 0
                    rstHpl.Update()
                End If

                rstKB.Fields("Verwendungszweck").Value = KBRec(i).Verwendungszweck

                ' MNr and GNr are set only when a single match is found; otherwise the fields keep
                ' the new row's values.
                lMGNr = GetMGNrFromKBText(KBRec(i), "MNr")
                If lMGNr > 0 Then
                    rstKB.Fields("MNr").Value = lMGNr
                End If

                lGRNr = GetMGNrFromKBText(KBRec(i), "GNr")
                If lGRNr > 0 Then
                    rstKB.Fields("GNr").Value = lGRNr
                End If

                rstKB.Fields("Betrag").Value = KBRec(i).Betrag
                rstKB.Fields("Steuersatz").Value = KBRec(i).Steuersatz

                lPosNr = Name_to_ID(rstKonten, KBRec(i).Konto, True)
                rstKB.Fields("Konto").Value = lPosNr
                ' ** Einträge in der Kontenplantabelle erzeugen
                DBOpenADODBRecordSet(False, GloADOConn, rstKp, "SELECT * FROM Kontenplan WHERE Abschnitt=" & lDID, False)
                If rstKp.RecordCount > 0 Then
                    rstKp.MoveFirst()
                    rstKp.Find("Konto = " & lPosNr & "")
                End If
                If rstKp.EOF = True Then
                    rstKp.AddNew()
                    rstKp.Fields("Abschnitt").Value = lDID
                    rstKp.Fields("Folge").Value = 2
                    rstKp.Fields("Konto").Value = lPosNr
                    rstKp.Update()
                End If


                rstKB.Fields("Auszugsnummer").Value = KBRec(i).Auszug
                rstKB.Update()
                ' Both plan recordsets are closed on every pass so that the next booking can
                ' reopen them with its own Abschnitt.
                rstHpl.Close()
                rstKp.Close()
            End If
        Next i

        rstAbschn.Close()
        rstKB.Close()
        rstKonten.Close()
        rstPositionen.Close()
        MessageBox.Show("FERTIG!", "Datenimport", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Splits the text as surname, first name, number, looks up the matching member, or the group
    ''' when KBField is "GNr", and returns field 0 of the single match. It returns 0 when the text
    ''' is empty, nothing matches or several rows match, and warns in the last two cases. For
    ''' example, "Müller Hans 42" becomes Nachname='Müller' AND Vorname='Hans' AND MNr=42, while
    ''' "Müller 42" leaves the first name out.
    ''' </summary>
    Private Function GetMGNrFromKBText(ByVal Record As KBRecord, ByVal KBField As String) As Integer
        Dim MNr, i As Integer
        Dim rst As New Recordset
        Dim astrSplit() As String
        Dim Nachname, Vorname As String
        Dim sQuery As String
        Dim sMitglied As String
        Dim sMessage As String
        Dim Tabelle As String
        Dim Feld As String
        Dim einleitung As String

        MNr = 0
        i = 0
        astrSplit = New String(2) {}
        Nachname = ""
        Vorname = ""
        Tabelle = "Mitglieder" : Feld = "Nachname"
        sMitglied = Record.Mitglied
        If KBField = "GNr" Then
            Tabelle = "Gruppen" : Feld = "Gruppe"
            sMitglied = Record.Gruppe
        End If
        If Not sMitglied = "" Then

            ' ** Mitglied zerlegen: Nachname Vorname MNr
            astrSplit = Split(sMitglied, " ", -1, CompareMethod.Binary)
            Nachname = ""
            Vorname = ""
            ' A second token that Val reads as 0 is taken as a first name instead of a number. A
            ' single non-numeric token is a surname. Tokens after the third are ignored.
            Select Case UBound(astrSplit)
                Case 0
                    MNr = CInt(Val(astrSplit(0)))
                    If MNr = 0 Then
                        Nachname = astrSplit(0)
                    End If
                Case 1
                    Nachname = astrSplit(0)
                    MNr = CInt(Val(astrSplit(1)))
                    If MNr = 0 Then
                        Vorname = astrSplit(1)
                    End If
                Case Is >= 2
                    Nachname = astrSplit(0)
                    Vorname = astrSplit(1)
                    MNr = CInt(Val(astrSplit(2)))
            End Select

            ' ** Record anhand von Mitgliedsdaten suchen (Name aus Text und MitgliedsNr aus Richtungsauswahl)
            sQuery = "SELECT * FROM " & Tabelle & " WHERE "
            ' Single quotes are doubled so that names like "O'Brien" stay inside the SQL string
            ' literal.
            If Not Nachname = "" Then sQuery = sQuery & Feld & "='" & Replace(Nachname, "'", "''") & "'"
            ' Groups have no first name, so Vorname is used only for members.
            If KBField = "MNr" And Not Vorname = "" Then
                If Not Nachname = "" Then sQuery = sQuery & " AND "
                sQuery = sQuery & " Vorname='" & Replace(Vorname, "'", "''") & "'"
            End If
            If MNr > 0 Then
                If Not Nachname = "" Then sQuery = sQuery & " AND "
                sQuery = sQuery & KBField & "=" & MNr
            End If

            ' The warning names the booking by date and currency-formatted amount, then shows the
            ' field and the raw text, so the user can find the entry.
            einleitung = "Buchung vom " & Record.Datum & " über " & Format(Record.Betrag, "c")
            ' ** Den eigentlichen Meldungstext erzeugen
            sMessage = einleitung & vbNewLine & vbNewLine & Feld & ": " & sMitglied & vbNewLine & vbNewLine

            ' ** Suchquery abschicken
            DBOpenADODBRecordSet(False, GloADOConn, rst, sQuery, False)
            Select Case rst.RecordCount

                Case 0
                    sMessage = sMessage & "Nicht gefunden."
                Case 1
                    i = rst.Fields(0).Value
                Case Is > 1
                    sMessage = sMessage & "Gibt es " & CStr(rst.RecordCount) & " mal."
            End Select

            If Not rst.RecordCount = 1 Then
                MessageBox.Show(sMessage, "Datenimport", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            rst.Close()


        End If

        GetMGNrFromKBText = i

    End Function

    ''' <summary>
    ''' The button becomes visible only after listAuswahlFill has opened a source database, so
    ''' ImportFile is set here; the table shown is the one selected in listAuswahl.
    ''' </summary>
    Private Sub btnShowTable_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnShowTable.Click
        Dim fAdminTable As frmAllg_DBTable

        fAdminTable = New frmAllg_DBTable
        fAdminTable.Start(ImportFile, listAuswahl.Text)

    End Sub
End Class
