' Builds database adapters and commands for DataSets, manages DataGridView rows and SollIst combo
' boxes, and reads DTAUS files. SetMySqlAdapter fills a DataSet first and then derives UPDATE and
' INSERT statements from the filled table's column captions (BuildUpdateString,
' BuildInsertString). BuildMySQLCommand then adds parameters in the same column order, so
' placeholders and parameters line up; BuildOleDbCommand does the same for OleDb using the ADOX
' catalog. DTAUS_GetInfo reads a header and sum record in one pass. DTAUS_GetRec walks records
' through the module-level byteArr and offset, so it needs an OPEN call, then READ calls, then
' CLOSE.
#Region "Imports"

Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Text
Imports ADOX

#End Region ' Imports

Partial Module Module1

#Region "Maske-Instanzen"
    ' Formular-Instanzen

#End Region ' Maske-Instanzen

#Region "01 FindUiD"

#End Region ' 01 FindUID

#Region "Allgemeine Subs"

#Region "DB-Funktionen"

    ''' <summary>
    ''' Order matters: the UPDATE and INSERT commands are built from table 0 of DSet after Fill,
    ''' because their column list and parameter types come from the filled columns. TableName should
    ''' therefore be the first table in DSet. UpdateAllowed controls only whether an InsertCommand
    ''' is created; the Update and Delete commands are always set.
    ''' </summary>
    Friend Sub SetMySqlAdapter(MySqlAdapter As MySqlDataAdapter, DSet As DataSet, SelectComm As String, TableName As String, IDName As String, UpdateAllowed As Boolean)
        '------------------------------------------------------------------------------------------------------------
        ' Initialisierung eines MySQLAdapters aus Select-Command und schreiben der Daten in DataSet
        '------------------------------------------------------------------------------------------------------------
        Dim MyMySqlCmd As MySqlCommand
        Dim MyConnString As String
        Dim MyMySQLConn As New MySqlConnection           ' MySQL verwenden

        ' The connection is opened here only to build and fill. It is closed at the end while all
        ' adapter commands still reference it; the adapter opens a closed connection itself when
        ' it later runs them.
        DBOpenMySQLConn(MyMySQLConn, GloDBLocalOrServer, False, False)

        MyMySqlCmd = New MySqlCommand
        MyMySqlCmd.Connection = MyMySQLConn
        MyMySqlCmd.CommandText = SelectComm
        MySqlAdapter.SelectCommand = MyMySqlCmd

        MyMySqlCmd = New MySqlCommand
        MyMySqlCmd.Connection = MyMySQLConn
        ' The key column IDName is bound with SourceVersion Original, so a deleted row is matched
        ' by the key value it had when it was loaded.
        MyMySqlCmd.CommandText = "DELETE FROM " & TableName & " WHERE " & IDName & " = ?"
        MyMySqlCmd.Parameters.Add("@p1", MySqlDbType.Text, 5, IDName).SourceVersion = DataRowVersion.Original
        MySqlAdapter.DeleteCommand = MyMySqlCmd

        ' Daten aus Tabelle in Dataset lesen
        MySqlAdapter.Fill(DSet, TableName)

        ' MyConnString holds SQL text, not a connection string; the same variable is reused for
        ' the INSERT statement below.
        MyConnString = BuildUpdateString(DSet, 0)
        MyMySqlCmd = New MySqlCommand(MyConnString, MyMySQLConn)
        ' Update = True makes BuildMySQLCommand skip column 0 and append the key parameter last,
        ' matching the "WHERE key = ?" at the end of the UPDATE text.
        BuildMySQLCommand(DSet, 0, MyMySqlCmd, True)

        MySqlAdapter.UpdateCommand = MyMySqlCmd

        If UpdateAllowed Then
            MyConnString = BuildInsertString(DSet, 0)
            MyMySqlCmd = New MySqlCommand(MyConnString, MyMySQLConn)
            BuildMySQLCommand(DSet, 0, MyMySqlCmd, False)
            MySqlAdapter.InsertCommand = MyMySqlCmd
        End If

        MyMySQLConn.Close()

    End Sub

    ''' <summary>
    ''' Column 0 is treated as the key: it is left out of SET and used in WHERE. Example: columns
    ''' MNr, Nachname, Vorname give "UPDATE Mitglieder SET [Nachname] = ?, [Vorname] = ? WHERE [MNr]
    ''' = ?". Column 1 is read unconditionally, so the table needs at least two columns.
    ''' </summary>
    Friend Function BuildUpdateString(MyDatSet As DataSet, TabNum As Short) As String
        '-------------------------------------------------------------------------------------------------------------
        ' Aufbau des Update-Strings etwa:
        ' "UPDATE Mitglieder SET [MNr] = ?,[Nachname] = ?, [Vorname] = ?, [Anrede] = ?, [Titel] = ?, [Strasse] = ?,
        ' [Ort] = ?, [PLZ] = ?, [Zusatz] = ?, [Telefon] = ?, [Fax] = ?, [Etelefon] = ?, [Eemail] = ?, [Eanrede] = ?,
        ' [Telefon2] = ?,[Fax2] = ?, [Geburtsdatum] = ?, [gebiet] = ?, [Beitr_Status] = ?, [Eintrittsdatum] = ?, 
        ' [Kuendigung] = ?, [Austrittsdatum] = ?, [Vermerk] = ?, [Gruppe] = ?, [Untergruppe] = ?, [Beitr_Intervall] = ?,
        ' [Beitr_Std_Bez] = ?, [Beitrag] = ?, [Beitrag_Text] = ?, [Sonderbeitrag] = ?, [Beitrag_aus] = ?,[Gesamtbeitrag] = ?,
        ' [Beitrag_auf] = ?, [Zahlung_art] = ?, [Zahlungsintervall] = ?, [Beh_MA_Kz] = ?, [Geschlecht] = ?, [EB_Vermerk] = ?,
        ' [Beh_Adr_Kz] = ?, [Vereinsaustritt] = ?, [Beh_lastSt_Kz] = ?, [Ausgabedatum] = ?, [VG_Status_bez] = ?, [SEPA_seq] = ?, 
        ' [BIC] = ?, [IBAN] = ?, [Unterschriftsdatum] = ?, [Kontoinhaber] = ?, [MandatsID] = ?, [anmerkung] = ?, [SEPA_RTyp_erst] = ?
        ' WHERE [MNr] = ?"

        Dim i As Short, MySQLString As String
        Dim TN As String
        TN = MyDatSet.Tables(TabNum).TableName
        MySQLString = "UPDATE " & TN & " SET [" & MyDatSet.Tables(TN).Columns(1).Caption & "] = ?"
        For i = 2 To MyDatSet.Tables(TN).Columns.Count - 1
            MySQLString = MySQLString & ", [" & MyDatSet.Tables(TN).Columns(i).Caption & "] = ?"
        Next
        MySQLString = MySQLString & " WHERE [" & MyDatSet.Tables(TN).Columns(0).Caption & "] = ?"
        ' The bracketed, ?-style text is passed through QueryConvert only when GloServerSelected
        ' is set; otherwise it is returned as built.
        If GloServerSelected Then MySQLString = QueryConvert(MySQLString, True)
        BuildUpdateString = MySQLString
    End Function

    ''' <summary>
    ''' Unlike the UPDATE text, all columns including column 0 are listed, with one "?" per column.
    ''' Example: three columns give "INSERT INTO T ([A], [B], [C]) VALUES(?, ?, ?)".
    ''' </summary>
    Friend Function BuildInsertString(MyDatSet As DataSet, TabNum As Short) As String
        '-----------------------------------------------------------------------------------------------------------------
        ' Aufbau einer Insertcommand (Server)
        ' "INSERT INTO Mitglieder (ID, Nachname, Vorname, Anrede, Titel, Strasse, Ort, PLZ, Zusatz, Telefon, Fax, 
        ' Etelefon, Eemail, Eanrede, Telefon2, Fax2, Geburtsdatum, gebiet, Beitr_Status, Eintrittsdatum, Kuendigung
        ' Austrittsdatum, Vermerk, Sollgruppe, Beitr_Intervall, Beitr_Std_Bez, Beitrag, Beitrag_Text, Sonderbeitrag, [Beitrag_aus],
        ' [Gesamtbeitrag], [Beitrag_auf], Zahlung_art, [Zahlungsintervall], [ErmBest_Letzt], [Beh_MA_Kz], [Geschlecht],
        ' [EB_Vermerk], [Beh_Adr_Kz], [SEPA_Mand_beh_Kz], [SEPA_Mand_Best], [Vereinsaustritt], [Beh_lastSt_Kz],
        ' [Ausgabedatum], [VG_Status_bez], [SEPA_seq], [BIC], [IBAN], [Unterschriftsdatum], [Inhaber], [MandatsID],
        ' [anmerkung], [SEPA_RTyp_erst]) VALUES(?, ?, ?, ....... )
        '-----------------------------------------------------------------------------------------------------------------

        Dim Anz As Short, i As Short
        Dim MySQLString As String
        Dim TN As String

        TN = MyDatSet.Tables(TabNum).TableName
        Anz = MyDatSet.Tables(TN).Columns.Count

        ' Each column's closing bracket is written when the next column is appended; the last one
        ' is closed on the VALUES line.
        MySQLString = "INSERT INTO " & TN & " ([" & MyDatSet.Tables(TN).Columns(0).Caption
        For i = 1 To Anz - 1
            MySQLString = MySQLString & "], [" & MyDatSet.Tables(TN).Columns(i).Caption
        Next
        MySQLString = MySQLString + "]) VALUES(?"

        For i = 1 To Anz - 1
            MySQLString = MySQLString & ", ?"
        Next
        MySQLString = MySQLString + ")"

        If GloServerSelected Then MySQLString = QueryConvert(MySQLString, True)
        BuildInsertString = MySQLString
    End Function

    Friend Sub BuildOleDbCommand(MyDatSet As DataSet, TabNum As Short, ByRef Command As OleDbCommand, Update As Boolean)
        '--------------------------------------------------------------------------------------------------------
        ' Erstellung von OleDBCommand für update oder insert mittels ADOX, da sonst bestimmen aller spalten
        ' erheblichen aufwand bedeutet
        '--------------------------------------------------------------------------------------------------------
        Dim cat As New ADOX.Catalog                      ' ADOX Catalog Objekt für DBStruktur
        Dim i As Short, UseI As Short, Anz As Short, BezName As String, FldName As String
        Dim FldSize As Short
        Dim tab As New ADOX.Table
        Dim TName As String
        TName = MyDatSet.Tables(TabNum).TableName
        ' Types and sizes are read from the ADOX catalog of GloADOConn. That connection must be
        ' open and must contain a table named like the DataSet table, or the lookup fails before
        ' the loop.
        cat.ActiveConnection = GloADOConn
        tab = cat.Tables(TName)
        Command.Parameters.Clear()
        Anz = MyDatSet.Tables(TName).Columns.Count
        If Update Then
            UseI = 1
        Else
            UseI = 0
        End If
        For i = UseI To Anz - 1
            BezName = "@p" & Trim$(Str$(i))
            FldName = MyDatSet.Tables(TName).Columns(i).Caption
            Try
                ' If the column is not found in the catalog, or its DefinedSize does not fit in a
                ' Short, the exception drops to the fallback. That fallback is a 100-character
                ' VarWChar parameter.
                FldSize = tab.Columns(FldName).DefinedSize
                ' The ADOX column type number is cast directly to OleDbType.
                Command.Parameters.Add(BezName, CType(tab.Columns(FldName).Type, OleDb.OleDbType), FldSize, FldName)
            Catch Except As Exception
                Command.Parameters.Add(BezName, OleDbType.VarWChar, 100, FldName)
            End Try
        Next i
        If Update Then
            Dim MyO As OleDbParameter
            ' The key parameter is always typed Integer and reads the original value of column 0,
            ' so changing the key in the grid still updates the row it was loaded with.
            MyO = Command.Parameters.Add("@p" + Trim$(Str$(Anz)), OleDbType.Integer)
            MyO.SourceColumn = MyDatSet.Tables(TName).Columns(0).Caption
            MyO.SourceVersion = DataRowVersion.Original
        End If

    End Sub

    ''' <summary>
    ''' The parameter type comes from the DataColumn's .NET type instead of from the database
    ''' schema. The size is the column's MaxLength, which is -1 for non-string columns. Naming and
    ''' order follow the same rules as BuildOleDbCommand, so the list matches BuildUpdateString and
    ''' BuildInsertString.
    ''' </summary>
    Friend Sub BuildMySQLCommand(MyDatSet As DataSet, TabNum As Short, ByRef Command As MySqlCommand, Update As Boolean)
        '---------------------------------------------------------------------------------------------------
        '   Comand für MySQLAdapter aufbauen
        '---------------------------------------------------------------------------------------------------

        Dim i As Short, UseI As Short, Anz As Short, BezName As String, FldName As String
        Dim TName As String
        Dim MyDBtype As MySqlDbType, FldSize As Integer, FldType As String
        TName = MyDatSet.Tables(TabNum).TableName
        Command.Parameters.Clear()
        Anz = MyDatSet.Tables(TName).Columns.Count
        If Update Then
            UseI = 1
        Else
            UseI = 0
        End If
        For i = UseI To Anz - 1
            BezName = "@p" & Trim$(Str$(i))
            FldName = MyDatSet.Tables(TName).Columns(i).Caption
            FldSize = MyDatSet.Tables(TName).Columns(i).MaxLength
            FldType = MyDatSet.Tables(TName).Columns(i).DataType.Name
            Select Case FldType
                Case "DateTime"
                    MyDBtype = MySqlDbType.DateTime
                Case "Int16"
                    MyDBtype = MySqlDbType.Int16
                Case "Int32"
                    MyDBtype = MySqlDbType.Int32
                Case "Int64"
                    MyDBtype = MySqlDbType.Int64
                Case "String"
                    MyDBtype = MySqlDbType.Text
                Case "Decimal"
                    MyDBtype = MySqlDbType.Decimal
                ' Boolean columns are sent as UInt16, and SByte columns as Int16.
                Case "Boolean"
                    MyDBtype = MySqlDbType.UInt16
                Case "SByte"                                'MDB - vor 12.5.14 fälschlicherweise "Boolean"
                    MyDBtype = MySqlDbType.Int16
                Case "Double"
                    MyDBtype = MySqlDbType.Double
                ' An unlisted .NET type is reported through ErrorHandler, and the loop still adds
                ' a parameter for that column.
                Case Else
                    ErrorHandler("BuildMySQLCommand", "Unbekannter Datentyp " & MyDatSet.Tables(TName).Columns(i).DataType.Name)
            End Select
            Command.Parameters.Add(BezName, MyDBtype, FldSize, FldName)
        Next i
        If Update Then
            Dim MyO As MySqlParameter
            MyO = Command.Parameters.Add("@p" + Trim$(Str$(Anz)), MySqlDbType.Int32)
            MyO.SourceColumn = MyDatSet.Tables(TName).Columns(0).Caption
            MyO.SourceVersion = DataRowVersion.Original
        End If

    End Sub

    ''' <summary>
    ''' A new query form is created on each call. The result is True only when the form's
    ''' DialogResult is OK after Start returns.
    ''' </summary>
    Friend Function MGQueryStart(Optional ByVal TableName As String = "Mitglieder") As Boolean
        '--------------------------------------------------------------------------------------------------------
        ' Start MG-Query Form
        '--------------------------------------------------------------------------------------------------------
        myfrmDB_Query = New frmMG_Query
        myfrmDB_Query.Start(TableName)
        MGQueryStart = (myfrmDB_Query.DialogResult = DialogResult.OK)
    End Function

    ''' <summary>
    ''' The table "Gruppen" uses its own form instance, myfrmBZ_Maske; every other table shares
    ''' myfrmDB_Maske. Each instance is created only when it is Nothing, so later calls reuse it.
    ''' </summary>
    Friend Sub DBMaskeStart(Diag As Boolean, RefDate As Short, Update As Boolean, MNr As Integer, Optional Tabelle As String = "Mitglieder")
        '----------------------------------------------------------------------------------------------------------------------
        'Start Datenbank-Maskenformular
        '----------------------------------------------------------------------------------------------------------------------
        '
        If Tabelle = "Gruppen" Then
            If myfrmBZ_Maske Is Nothing Then myfrmBZ_Maske = New frmMG_Maske
            myfrmBZ_Maske.Start(Diag, RefDate, Update, MNr, Tabelle)
        Else
            If myfrmDB_Maske Is Nothing Then myfrmDB_Maske = New frmMG_Maske
            myfrmDB_Maske.Start(Diag, RefDate, Update, MNr, Tabelle)
        End If
    End Sub

    ''' <summary>
    ''' MyArray(1, 0) holds the number of entries, and entries sit at rows 1..count. Column 1 holds
    ''' the field name and column 2 the account text. Modus 0 and 3 yield text only for entries with
    ''' a field name. Entries whose text ends up empty are not added. With a count of 0 or below,
    ''' the combo is disabled and shows a fixed text instead.
    ''' </summary>
    Friend Sub SollIstFillCombo(Combo As ComboBox, Modus As Integer, Optional TableName As String = "Mitglieder")
        '------------------------------------------------------------------------------------------------------
        ' füllen einer SollIst-Combobox
        ' Modus 1= Spaltenname, 0= Kontobezeichnung aus Konto-Tabelle
        '------------------------------------------------------------------------------------------------------
        Dim T As String = ""
        Dim i As Short
        Dim MyArray(,) As String
        If TableName = "Mitglieder" Then
            MyArray = GloSollIstFields
        Else
            MyArray = GloSollIstFieldsGruppe
        End If
        Combo.Items.Clear()
        If CShort(Val(MyArray(1, 0))) > 0 Then
            For i = 1 To CShort(Val(MyArray(1, 0)))
                T = ""
                Select Case Modus
                    Case 0                              ' Konto-Name aus Konto-Tabelle holen
                        If MyArray(1, i) <> "" Then
                            ' Modus 0 removes every occurrence of KEYKTO from the account text.
                            T = MyArray(2, i).Replace(KEYKTO, "")                ' alten KeyKto rausnehmen
                        End If
                    Case 1                              ' Spaltenname (= Feldname) aus Spalte 1 der Sollstruktur
                        T = MyArray(1, i)
                    Case 2                              ' Kontobezeichnung aus Spalte 2 der Sollstruktur
                        T = MyArray(2, i)
                    Case 3  ' Konto-Name aus Konto-Tabelle holen mit Schlüsselzusatz
                        If MyArray(1, i) <> "" Then
                            ' Example for Modus 3: field name "Beitrag" gives "Beitrag/" followed
                            ' by KEYKTO.
                            T = MyArray(1, i) & "/" & KEYKTO
                        End If
                    Case 4  ' Konto-Name aus Konto-Tabelle holen V2
                        T = MyArray(2, i)               ' seit 20.11.20 wird Keywort für den Hinweis auf die Doppelbuchung nicht mehr vorangestellt sonder nacherstellt
                End Select
                If T <> "" Then
                    Combo.Items.Add(T)
                End If
            Next
            ' The first added entry is preselected.
            Combo.SelectedIndex = 0
        Else
            Combo.Text = "Kein Beitragskonto"
            Combo.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Stops at the first entry whose field name or account text equals FName. It returns Coral
    ''' when the match came through the field name or when a field name exists. It returns
    ''' LightSalmon only when FName matched the account text and that entry has no field name. Names
    ''' found in no entry keep SystemColors.Window.
    ''' </summary>
    Public Function KontoFieldColor(FName As String, TableName As String) As System.Drawing.Color
        '------------------------------------------------------------------------------------
        ' Feld-Farbe für Sollist-Kontofelder bestimmen
        '   FName = Spaltename       
        '   TableName = Tabelle
        '------------------------------------------------------------------------------------

        KontoFieldColor = SystemColors.Window
        Dim J As Short
        Dim ArraySollIst(,) As String
        If TableName = "Mitglieder" Then
            ArraySollIst = GloSollIstFields
        Else
            ArraySollIst = GloSollIstFieldsGruppe
        End If

        ' The count in element (1, 0) is a string and is converted implicitly to the loop limit.
        For J = 1 To ArraySollIst(1, 0)
            If FName = ArraySollIst(1, J) Or FName = ArraySollIst(2, J) Then ' Feldname und Kontonummer kann angezeigt werden
                If FName = ArraySollIst(1, J) Then     ' Feldname eingesetzt
                    KontoFieldColor = Color.Coral      ' Farbe rot
                ElseIf ArraySollIst(1, J) = "" Then     ' Kontonummer eingesetzt, Feldname aber nicht
                    KontoFieldColor = Color.LightSalmon    ' blass-rote Farbe
                Else
                    KontoFieldColor = Color.Coral   ' rote Farbe
                End If
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Free width is the grid width minus the visible columns' widths minus a 60-pixel margin. It
    ''' is split evenly over the columns from FixCols onward, counting visible columns only.
    ''' Example: width 800, visible widths summing to 500, 5 columns, FixCols 1, none hidden gives
    ''' (800-500-60)/4 = 60 pixels added to each of columns 1..4. Nothing changes when the grid has
    ''' no more columns than FixCols.
    ''' </summary>
    Friend Sub DataGridView_Resize(ByRef DGridView As DataGridView, FixCols As Short)
        '------------------------------------------------------------------------------------------------------------
        ' Anpassung der Breite von DGridView
        ' wird abgefangen wenn keine Datenbank offen ist
        ' bei FixCols > 0 wird auf Seiteninhalt (Maske) verzichtet, die ersten Spalten bleiben fix
        '------------------------------------------------------------------------------------------------------------
        Dim i As Integer, UseWidth As Integer, Count As Integer, HideSpalten As Short

        HideSpalten = 0
        UseWidth = 0
        With DGridView
            Count = .Columns.Count
            If Count > FixCols Then
                For i = 0 To Count - 1
                    If .Columns(i).Visible Then
                        UseWidth = UseWidth + .Columns(i).Width
                    Else
                        HideSpalten = HideSpalten + 1
                    End If
                Next

                Dim BreiteProSpalte As Integer = CInt(((.Width - UseWidth) - 60) / (Count - FixCols - HideSpalten))
                For i = FixCols To Count - 1
                    .Columns(i).Width += BreiteProSpalte
                Next i
            End If

        End With
    End Sub

    ''' <summary>
    ''' Returns False when nothing is selected or the user answers No, and True after deleting.
    ''' Column 0 of each row must hold the key named by Scheme: MNr for Mitglieder, GNr for Gruppen,
    ''' ID otherwise. With an empty DataTable, rows are only removed from the grid and nothing is
    ''' written to the database.
    ''' </summary>
    Friend Function DataGridView_SelRowsDelete(DGView As DataGridView, Logbuch As Boolean, Optional DataTable As String = "") As Boolean
        '------------------------------------------------------------------------------------------------------------
        ' ausgewählte Zeilen eines DataGrids löschen
        '------------------------------------------------------------------------------------------------------------
        Dim Cnt As Short = CShort(DGView.SelectedRows.Count)
        Dim status As Boolean = False
        If Cnt = 0 Then  ' keine Zeile ausgewählt
            DataGridView_SelRowsDelete = status
            Exit Function
        End If
        Dim Text As String          ' MsgBox - Text
        Dim Scheme As String
        Dim Suchkriterium As String
        Dim DoLoop As Short         ' 0 wenn kein Progress-Bar oder 1 wenn mit ProgressBar
        Dim MPrgr As frm_Progress   ' Progress-Bar
        Scheme = "ID"
        If DataTable = "Mitglieder" Then
            Scheme = "MNr"
        End If
        If DataTable = "Gruppen" Then
            Scheme = "GNr"
        End If
        Suchkriterium = "Wollen Sie die markierte"
        If Cnt = 1 Then
            Text = Suchkriterium & " Zeile löschen?"
        Else
            Text = Suchkriterium & "n " & Str(Cnt) & " Zeilen löschen?"
        End If
        If MessageBox.Show(Text, "Tabellenzeile löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            MPrgr = New frm_Progress
            ' bei mehr als 40 Zeilen soll ein Progress-Bar angezeigt werden, da sonst das
            ' Löschen länger dauert
            DoLoop = 0
            ' More than 40 rows get a progress bar stepped once per row. A grid whose first header
            ' is MNr gets a different text.
            If Cnt > 40 Then
                DoLoop = 1
                MPrgr.Show()                   ' Progressbar anzeigen
                MPrgr.MyProgSteps = Cnt        ' Anzahl des ProgressSteps setzen
                MPrgr.MyText = CStr(Cnt) & " Zeilen werden gelöscht"
                If DGView.Columns(0).HeaderText = "MNr" Then
                    MPrgr.MyText = "Evtl. die Größe des Logbuchs prüfen."
                End If
            End If
            If Cnt > 20 Then
                DGView.Visible = False         ' Grid unsichtbar schalten (Beschleunigt bei vielen Zeilen die Aktion)
            End If
            ' Each pass handles SelectedRows(0) and then removes that row from the grid, so the
            ' next pass finds the next selected row at index 0. Cnt is fixed before the loop. The
            ' order per row is: logbook entry and related deletes, then the database DELETE, then
            ' grid removal.
            For i As Short = 1 To Cnt
                If Logbuch = True Then          ' wenn Logbuch geschr. werden soll

                    Dim MyKey As String
                    MyKey = ""
                    ' For Mitglieder the logbook key joins the cells at column indices
                    ' GloKeyF(KF_NAC) and GloKeyF(KF_VOR). For Gruppen it uses the "Gruppe" cell.
                    If DataTable = "Mitglieder" Then
                        ' GloKeyF(KF_NAC) and GloKeyF(KF_VOR) are column indices whose values are joined
                        ' into the log key.
                        MyKey = MyKey & (DGView.SelectedRows(0).Cells(GloKeyF(KF_NAC)).Value & DGView.SelectedRows(0).Cells(GloKeyF(KF_VOR)).Value)
                    End If
                    If DataTable = "Gruppen" Then
                        MyKey = MyKey & DGView.SelectedRows(0).Cells("Gruppe").Value
                    End If
                    LogbuchWrite(DataTable, "D", DGView.SelectedRows(0).Cells(0).Value, MyKey, "", "", "")    ' Logbuch schreiben wenn ausgewählt
                    Dim MeNr As Integer = CInt(DGView.SelectedRows(0).Cells(0).Value)
                    ' Related records are removed only when Logbuch is True, because these calls
                    ' sit inside the logbook branch.
                    If DataTable = "Mitglieder" Then DBRelationDeleteMitglied(MeNr)
                    If DataTable = "Gruppen" Then DBRelationDeleteGruppe(MeNr)
                End If
                If DataTable <> "" Then
                    GloADOConn.Execute("DELETE FROM " & DataTable & " WHERE " & Scheme & "=" & DGView.SelectedRows(0).Cells(0).Value)
                End If
                DGView.Rows.RemoveAt(DGView.SelectedRows(0).Index)
                Application.DoEvents()   ' UserInterface updaten
                If DoLoop = 1 Then MPrgr.MyProgAdd()
            Next

            ' Called once after the loop, whatever table was processed.
            DBRelationDeleteMitgliedShowMessage()
            DGView.Visible = True
            If DoLoop = 1 Then MPrgr.MyFertig = True      ' ProgressBar auf Fertig stellen
            status = True
        End If
        DataGridView_SelRowsDelete = status
    End Function

    ''' <summary>
    ''' Swaps the first selected row one place down (direction 1) or up (-1). It does nothing at the
    ''' top or bottom edge. The row object is removed and reinserted at the new index, then selected
    ''' alone. Example: the row at 3 with direction -1 ends at index 2.
    ''' </summary>
    Friend Sub DataGridView_UpDown(DGView As DataGridView, direction As Short)
        '------------------------------------------------------------------------------------------------------
        ' ausgewählte Zeile eines DataGrids hoch bzw runter schieben
        ' direction = 1 runter, = -1 hoch
        '------------------------------------------------------------------------------------------------------
        Dim RowIndex As Short, DataRow As DataGridViewRow
        If DGView.SelectedRows.Count = 0 Then ' keine Zeile ausgewählt
            Exit Sub
        End If
        RowIndex = DGView.SelectedRows(0).Cells(0).RowIndex
        If (direction < 0 And RowIndex < 1) Or (direction > 0 And RowIndex = DGView.Rows.Count - 1) Then Exit Sub

        DataRow = DGView.Rows(RowIndex)
        DGView.Rows.RemoveAt(RowIndex)
        DGView.Rows.Insert(CShort(RowIndex + direction), DataRow)
        DGView.ClearSelection()                                       ' alle Zeilen markierung aufheben
        DGView.Rows(CShort(RowIndex + direction)).Selected = True     ' bewegte Zeile markieren
        ' Near the top the view scrolls to row 0. Otherwise the moved row is kept near the bottom
        ' of the view: with RowIndex 25 and 10 rows displayed, the first shown row becomes 17.
        If RowIndex < DGView.DisplayedRowCount(False) Then             ' wenn direction = Rückwärts ins Grid scrollen
            DGView.FirstDisplayedScrollingRowIndex = 0
        Else
            DGView.FirstDisplayedScrollingRowIndex = RowIndex - DGView.DisplayedRowCount(False) + 2
        End If
    End Sub

    ''' <summary>
    ''' Reads column 1 of each row of DBStructure_FieldTypes and adds it to the combo column at grid
    ''' column 2. A value is skipped only when it equals the previous row's value, so repeats must
    ''' be adjacent to be collapsed.
    ''' </summary>
    Friend Sub DataGridViewFillComboboxWithFieldtypes(ByRef DGrid As DataGridView)
        '------------------------------------------------------------------------------------------------------
        ' Combobox-spalte eines Grids mit Access Feldtypen füllen
        ' DBStructure_FieldTypes(0, *)= Spaltenname, (1, *)= Access-Name, (2, *) Feldtyp (str: DT-Kürzel)
        '------------------------------------------------------------------------------------------------------
        Dim CB As DataGridViewComboBoxColumn
        Dim i As Integer
        CB = DGrid.Columns(2)
        CB.Items.Add(DBStructure_FieldTypes(0, 1))
        For i = 1 To UBound(DBStructure_FieldTypes)
            If DBStructure_FieldTypes(i, 1) <> DBStructure_FieldTypes(i - 1, 1) Then ' nur wenn nicht jede kombi gleich nochmal
                CB.Items.Add(DBStructure_FieldTypes(i, 1))
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Reads the whole file into a local byte array and decodes fixed positions with code page 852.
    ''' Each GetString takes (start, length); for example, ABLZ is 8 characters starting at byte 7.
    ''' The result goes into Info, and ESuDS = 0 marks a file whose sum record was not found.
    ''' </summary>
    Friend Sub DTAUS_GetInfo(ByRef Info As DTAUSHeader)
        ' Lesen der Informationen aus dem A-Datensatz (Global-Datensatz) einer DTAus-Datei
        ' Input.File = Pfad-File der Datei
        ' Die restlichen Informationen werden gefüllt

        Dim AVerN As String
        Dim ASnr As String
        AVerN = Space(64)
        ' ASnr starts as five spaces so it differs from ASnrPort and the search loop runs at least
        ' once.
        ASnr = Space(5)

        Dim encoder As Encoding
        encoder = Encoding.GetEncoding(852)

        Dim byteArr As Byte()
        byteArr = My.Computer.FileSystem.ReadAllBytes(Info.File)

        Info.ABLZ = encoder.GetString(byteArr, 7, 8)

        Info.AVerN = encoder.GetString(byteArr, 23, 27)
        Info.ADate = encoder.GetString(byteArr, 50, 6)
        Info.AKto = encoder.GetString(byteArr, 60, 10)
        Info.AEuro = encoder.GetString(byteArr, 127, 1)
        ' CZwck joins two 27-character pieces, taken from bytes 283 and 317.
        Info.CZwck = encoder.GetString(byteArr, 283, 27) : Info.CZwck &= encoder.GetString(byteArr, 317, 27)
        Dim arrSize = byteArr.Length
        Dim I As Integer = 320
        Const ASnrPort As String = "0128E"


        While ASnr <> ASnrPort And I < arrSize - 80
            I = I + 64
            ASnr = encoder.GetString(byteArr, I, 5)
        End While

        If ASnr <> ASnrPort Then
            MessageBox.Show(Info.File, "DTAUS-Datei fehlerhaft.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Info.ESuDS = 0
            Exit Sub
        End If

        ' Val reads leading digits and gives 0 for blank text. The amount is divided by 100, so
        ' "0000000012345" becomes 123.45.
        Info.ESuDS = CShort(Val(encoder.GetString(byteArr, I + 10, 7)))
        ' AEuro selects where ESuDM is read: a blank uses the 13 digits at I+17, and "1" uses
        ' those at I+64. Any other value leaves ESuDM unchanged.
        If Info.AEuro = " " Then Info.ESuDM = Val(encoder.GetString(byteArr, I + 17, 13)) / 100
        Info.ESuKto = Val(encoder.GetString(byteArr, I + 30, 17))
        Info.ESuBLZ = Val(encoder.GetString(byteArr, I + 47, 17))
        If Info.AEuro = "1" Then Info.ESuDM = Val(encoder.GetString(byteArr, I + 64, 13)) / 100

    End Sub

    ''' <summary>
    ''' Shared state for DTAUS_GetRec: the loaded file bytes and the read position, kept between
    ''' calls. DTAUS_GetInfo uses its own local array instead.
    ''' </summary>
    Private byteArr As Byte()
    Private offset As Integer

    ''' <summary>
    ''' Action "OPEN" loads Record.File and sets the position to 127. "CLOSE" shrinks the buffer.
    ''' Any other action except "READ" returns at once. Each READ decodes one record from the
    ''' current offset and moves offset forward by 256 bytes in both branches, so reads must run in
    ''' file order after an OPEN.
    ''' </summary>
    Friend Sub DTAUS_GetRec(Action As String, ByRef Record As DTAUSRecord)
        ' Modul um Records einzulesen
        ' --> Function eingeführt (06.02.2018) für eCommand

        Dim encoder As Encoding
        Dim RecArt As String
        Dim rec_betrag_euro As Decimal

        encoder = Encoding.GetEncoding(852)

        Select Case Action
            Case "OPEN"
                byteArr = My.Computer.FileSystem.ReadAllBytes(Record.File)
                offset = 127
                Exit Sub
            Case "READ"
            Case "CLOSE"
                ReDim byteArr(0)
                Exit Sub
            Case Else
                Exit Sub
        End Select

        RecArt = encoder.GetString(byteArr, offset, 4)

        ' CDM is first set from the 11 digits at offset+51, divided by 100. The value at offset+80
        ' is kept apart as the euro amount.
        Record.CDM = Val(encoder.GetString(byteArr, offset + 51, 11)) / 100
        Record.CName = encoder.GetString(byteArr, offset + 94, 27)
        Record.CBLZ = encoder.GetString(byteArr, offset + 14, 8)
        Record.CKto = encoder.GetString(byteArr, offset + 22, 10)

        rec_betrag_euro = CDec(Val(encoder.GetString(byteArr, offset + 80, 11)) / 100)

        ' The flag at offset+55 is read after this step, so it lies 128 bytes further into the
        ' record. When it is "1", the euro amount replaces CDM.
        offset = offset + 128

        If encoder.GetString(byteArr, offset + 55, 1) = "1" Then Record.CDM = rec_betrag_euro

        ' A record whose type field is "0216" gets an empty CiZwck. Otherwise CiZwck is the
        ' trimmed 27 characters at offset+91 of the second block.
        If RecArt = "0216" Then  '<================= Recart 0216
            Record.CiZwck = ""
            offset = offset + 128
            Exit Sub
        End If

        Record.CiZwck = Trim(encoder.GetString(byteArr, offset + 91, 27))
        offset = offset + 128
        Exit Sub
    End Sub

    ''' <summary>
    ''' Returns a copy of U with every "E" and every space replaced by "_". For example, "ABE C"
    ''' becomes "AB__C", and an empty string is returned unchanged.
    ''' </summary>
    Friend Function LCaseDTAUS(U As String) As String
        Dim EChar As String
        Dim i As Short
        LCaseDTAUS = U
        For i = 1 To CShort(Len(LCaseDTAUS))
            EChar = Mid(LCaseDTAUS, i, 1)
            If EChar = "E" Then
                Mid$(LCaseDTAUS, i, 1) = "_"
            ElseIf EChar = " " Then
                Mid$(LCaseDTAUS, i, 1) = "_"
            End If
        Next

    End Function

#End Region 'DB-Funktionen

#End Region 'Allgemeine Subs

End Module
