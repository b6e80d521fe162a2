' Lets the user edit the column list of the Mitglieder, Notizen or Gruppen table in a grid and
' then rebuilds that database table to match. The radio buttons pick the table and its choice-list
' table, and rad_CheckedChanged reloads the grid through FieldsToGrid, which colours and locks
' rows through SetAllFieldProps and SetOneRowFieldProps. Inserting, deleting, moving and editing
' rows only change the grid and enable myOK. myOK_MyClick then builds a "NEW" table, copies the
' old values by the ordinal kept in grid column 0, swaps it in for the old table, renumbers the
' choice lists and rewrites the layout parameters. Grid column 4 holds a per-row choice-list state
' ("neu", "speichern", "anzeigen") that dgridFields_CellClick steps through, with lisAuswahl.Tag
' holding the grid row whose list is open.
Option Explicit On
Imports CyviVan.Module1

Public Class frmST_DBFields

    ''' <summary>
    ''' Message fragments that btnDelete_Click1 and dgridFields_CellBeginEdit join into warnings for
    ''' name cells coloured LightSkyBlue (key fields) or LightSalmon (SOLL-IST pairs).
    ''' </summary>
    Private Const MSGSchlüssel = "ACHTUNG: Dies Feld hat eine besondere Bedeutung."
    Private Const MSGBeitrag = "ACHTUNG: Dies Feld ist Teil eines SOLL-IST Feldpaars."
    Private Const MSGIBAN = vbCrLf & vbCrLf & "Die IBAN kann nur berechnet werden, wenn ein Datenfeld" & vbCrLf & "IBANLK für die Landeskennung existiert."
    Private Const MSGVerzicht = vbCrLf & "Es ist mit bestimmten Programmfunktionen verbunden."
    Private Const MSGDoku = vbCrLf & vbCrLf & "Siehe Dokumentation zum Stichwort ""Schlüsselwörter""."

    ''' <summary>
    ''' Count of leading grid rows that stay silver and read-only; moving, selecting, editing and
    ''' re-marking all skip rows below this index, and SetColWidth also uses it in the width
    ''' divisor.
    ''' </summary>
    Private MyFixedRows As Short = 3
    ''' <summary>
    ''' Table whose columns are edited; rad_CheckedChanged sets it, and myOK_MyClick builds the
    ''' temporary names NEW and OLD/old from it.
    ''' </summary>
    Private FieldsTableName As String = "Mitglieder"
    ''' <summary>
    ''' Table of choice-list texts keyed by column Datenfeld: the field number, plus 1000 when
    ''' Notizen is selected.
    ''' </summary>
    Private CombotableName As String = "Combotexte"

    ''' <summary>
    ''' Asc of the typed character is compared with the numeric value of Keys.Escape, so Esc closes
    ''' the form without saving.
    ''' </summary>
    Private Sub frmST_DBFields_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        If Asc(e.KeyChar) = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' The group option follows the main menu's group entry, and the width grows with the font,
    ''' e.g. size 9 gives 50*9+184 = 634 pixels. myOK starts disabled and is enabled only once a
    ''' grid change is made.
    ''' </summary>
    Private Sub frmFields_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetHelpTopic(Me, "MenuStamm_Datenfelder")
        SetControlFont(Me)
        Me.radGruppen.Visible = myfrmMain_Start.GruppenMenu.Visible
        Me.Width = 50 * GloFontRegular.Size + 184
        Me.Text = "Datenfelder für Mitglieder"
        DataGridViewFillComboboxWithFieldtypes(dgridFields)
        SetColWidth()
        Me.myOK.Enabled = False
    End Sub

    ''' <summary>
    ''' Splits the grid width minus 70 into units weighted 1,3,2,1,2; with MyFixedRows = 3 the
    ''' divisor 9 equals the weight sum, e.g. width 970 gives w = 100 and columns 100, 300, 200,
    ''' 100, 200.
    ''' </summary>
    Sub SetColWidth()
        Dim w As Integer = (dgridFields.Width - 70) / (6 + MyFixedRows)
        dgridFields.Columns.Item(0).Width = w
        dgridFields.Columns.Item(1).Width = w * 3
        dgridFields.Columns.Item(2).Width = w * 2
        dgridFields.Columns.Item(3).Width = w
        If MyFixedRows > 1 Then dgridFields.Columns.Item(4).Width = w * 2
    End Sub

    Private Sub frmFields_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Widths are recalculated only when the sender already has a Name, so the call is skipped
        ' while the form is still unnamed.
        If CType(sender, Control).Name <> "" Then SetColWidth()
    End Sub

    Private Sub btnInsert_Click(sender As Object, e As EventArgs) Handles btnInsert.Click
        If dgridFields.SelectedRows.Count = 0 Then NoSelRows() : Exit Sub

        ' The new row goes above the selected one with an empty ordinal, which myOK_MyClick treats
        ' as a new field and fills with empty values.
        Dim FRow As Short = dgridFields.SelectedRows(0).Cells(0).RowIndex
        dgridFields.Rows.Insert(FRow, "", "*NEU*", "Text", "10")
        myOK.Enabled = True
    End Sub

    Private Sub btnKeyfield_Click(sender As Object, e As EventArgs) Handles btnKeyfield.Click
        If dgridFields.SelectedRows.Count = 0 Then NoSelRows() : Exit Sub
        ' The key-field dialog returns a name, type and length. A length of -1 asks for a
        ' KEYBTG/KEYKTO pair of fields with length 8.
        Dim frm As New frmST_Keyfields()
        Dim FRow As Short = dgridFields.SelectedRows(0).Cells(0).RowIndex
        frm.Start(Me.radMitglieder.Checked)
        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            If frm.FieldLen = -1 Then
                ' The KEYBTG row is inserted and marked first. Inserting the KEYKTO row at the
                ' same index then pushes it down one row, so the final SetOneRowFieldProps(FRow)
                ' marks the KEYKTO row.
                dgridFields.Rows.Insert(FRow, "", frm.FieldName & KEYBTG, frm.FieldType, 8)
                SetOneRowFieldProps(FRow)
                dgridFields.Rows.Insert(FRow, "", frm.FieldName & KEYKTO, frm.FieldType, 8)
            Else
                dgridFields.Rows.Insert(FRow, "", frm.FieldName, frm.FieldType, frm.FieldLen)
            End If
            Me.myOK.Enabled = True
            SetOneRowFieldProps(FRow)
        End If
        frm.Dispose()
    End Sub

    Private Sub btnDelete_Click1(sender As Object, e As EventArgs) Handles btnDelete.Click
        If dgridFields.SelectedRows.Count = 0 Then NoSelRows() : Exit Sub
        Dim sollist As Boolean = False
        Dim FRow As Short = dgridFields.SelectedRows(0).Cells(0).RowIndex
        Dim MSGTitel As String = "Löschen des Datenfeldes: " & dgridFields.Item(1, FRow).Value
        Dim MSGVariabel As String = ""
        ' The colour of the name cell decides the action. Silver (fixed or mandatory) rows are
        ' left without any message, blue key fields get a warning, and salmon pair fields also set
        ' sollist.
        Select Case dgridFields.Item(1, FRow).Style.BackColor
            Case Color.Silver : Exit Sub
            Case Color.LightSkyBlue : MSGVariabel = MSGSchlüssel & MSGVerzicht & MSGDoku & vbCrLf & vbCrLf
            Case Color.LightSalmon : MSGVariabel = MSGBeitrag & MSGVerzicht & MSGDoku & vbCrLf & vbCrLf : sollist = True
        End Select
        Dim MSGANTWORT As DialogResult = MessageBox.Show(MSGVariabel & "Wollen Sie das Feld löschen?",
                                                                      MSGTitel, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If MSGANTWORT = Windows.Forms.DialogResult.OK Then
            dgridFields.Rows.RemoveAt(FRow)
            ' Deleting one half of a SOLL-IST pair changes the marks of its partner, so every
            ' editable row is marked again.
            If sollist Then SetAllFieldProps()
            Me.myOK.Enabled = True
        End If
    End Sub

    Private Sub btnUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUp.Click
        UpDown(-1)
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        UpDown(1)
    End Sub

    Private Sub UpDown(ByVal direction As Short)
        If dgridFields.SelectedRows.Count = 0 Then NoSelRows() : Exit Sub
        Dim fRow As Integer = dgridFields.SelectedRows(0).Cells(0).RowIndex
        ' Rows inside the fixed block never move. dgridFields_SelectionChanged also disables btnUp
        ' for the first editable row, which keeps it from moving into the fixed block.
        If direction < 0 And fRow < MyFixedRows * 1 Then Exit Sub
        If direction > 0 And fRow < MyFixedRows Then Exit Sub
        Call Module1.DataGridView_UpDown(dgridFields, direction)
        Me.myOK.Enabled = True
    End Sub

    Private Sub NoSelRows()
        MessageBox.Show("Bitte erst eine Tabellenzeile markieren.",
                                  "Funktion nicht ausführbar", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub chRowHeight_CheckedChanged(sender As Object, e As EventArgs) Handles chRowHeight.CheckedChanged
        ' Switches the grid between header-based and cell-based row heights and shows the matching
        ' image on the check box.
        If chRowHeight.Checked Then
            dgridFields.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllHeaders
            chRowHeight.ImageKey = "höher.bmp"
        Else
            dgridFields.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
            chRowHeight.ImageKey = "niedriger.bmp"
        End If
    End Sub

    Private Sub myCancel_MyClick() Handles myCancel.MyClick
        Me.Close()
    End Sub

    '################ Änderung der Felder und Felddefinitionen #################
    Private Sub myOK_MyClick() Handles myOK.MyClick
        ' Answering No closes the form, and every grid change is dropped unsaved.
        If MessageBox.Show("Die Datenbanktabelle ist geändert!" & vbCr &
                               "Um die Änderungen wirksam werden zu lassen," & vbCr &
                               "muss die Datenbank neu erstellt werden." & vbCr & vbCr &
                               "Wollen Sie das?",
                               "Datenbankstruktur ändern",
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Me.Close() : Exit Sub

        ' Other open views of the table are closed before its structure is replaced.
        If myfrmDB_DataGrid IsNot Nothing Then myfrmDB_DataGrid.Close() : myfrmDB_DataGrid = Nothing
        If myfrmDB_Maske IsNot Nothing Then myfrmDB_Maske.Close() : myfrmDB_Maske = Nothing

        Dim Tab As New ADOX.Table
        Dim Catalog As New ADOX.Catalog
        Dim RS As ADODB.Recordset
        Dim rsz As ADODB.Recordset
        Dim i As Short
        Dim j As Short
        Dim MyValue As Object
        Dim NewRS As ADODB.Recordset 'Neuer DatenbankSatz'
        Dim k As Short
        Dim OLDRecs() As Integer
        Dim NewTabFields(,) As String
        Dim TLZ As Short
        Dim FL As Short

        Catalog.ActiveConnection = GloADOConn			'1. Verbindung zur Datenbank herstellen
        ' A last catalog procedure whose name starts with SELECT is taken as an open query that
        ' blocks the table, and the rebuild is cancelled.
        i = Catalog.Procedures.Count
        If i > 0 Then
            If Strings.Left(Catalog.Procedures.Item(i - 1).Name, 6) = "SELECT" Then
                MessageBox.Show("Tabelle ist durch eine offene Abfrage blockiert.", "Zugriff auf die Tabelle", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Exit Sub
            End If
        End If
        ' Controls stay disabled for the whole rebuild and are enabled again at fehler1, which is
        ' reached both normally and through the error jump.
        Call EnableAll(False)

        Dim myTable As New ADOX.Table
        Dim NR As Short
        Dim FNeu(,) As String
        Dim fnr As Short
        Dim NewNr As Short

        ' Removes a NEW table left over from an earlier run so it can be created again.
        For Each myTable In Catalog.Tables
            If myTable.Name = FieldsTableName & "NEW" Then Catalog.Tables.Delete(myTable.Name)
        Next

        ' FNeu gets FL+1 rows: one per grid row plus the index column. Its columns are name, ADO
        ' type text, size, and two flags passed to the create routines; the size stays "0" unless
        ' the type is VarWChar or Decimal, which take grid column 3, e.g. 30.
        FL = dgridFields.Rows.Count      'MyErstellung der Feldliste für die Erstellung der mySQL TABLE
        ReDim FNeu(FL, 4)
        For i = 0 To FL - 1 'alle Zeilen bearbeiten'
            FNeu(i, 0) = dgridFields.Item(1, i).Value           '0. Spalte = Feldname
            FNeu(i, 1) = DBFTypeConv("Klartext", "ADOText", dgridFields.Item(2, i).Value)
            FNeu(i, 2) = "0"
            If FNeu(i, 1) = "VarWChar" Then FNeu(i, 2) = CLng(dgridFields.Item(3, i).Value)
            If FNeu(i, 1) = "Decimal" Then FNeu(i, 2) = CLng(dgridFields.Item(3, i).Value)
            FNeu(i, 3) = 1	                                 'Feld wird NACH erstem angelegt'
            FNeu(i, 4) = 0
        Next

        ' The extra row FL becomes the index column: MNr for Mitglieder, GNr for Gruppen,
        ' otherwise ID. In the ID case the flags of the first field are also changed to 0 and 1.
        Select Case FieldsTableName
            Case "Mitglieder" : FNeu(FL, 0) = "MNr"
            Case "Gruppen" : FNeu(FL, 0) = "GNr"
            Case Else : FNeu(FL, 0) = "ID" : FNeu(0, 3) = 0 : FNeu(0, 4) = 1
        End Select
        ' After the For loop i equals FL, so this line fills the same extra index row.
        FNeu(i, 1) = "Index" : FNeu(i, 2) = 0 : FNeu(i, 3) = 1 : FNeu(i, 4) = 1
        If GloServerSelected Then
            Call DBMySQLTableCreate(FieldsTableName & "NEW", FNeu)
        Else
            Call DBAddNewTableWithParas(FieldsTableName & "NEW", FNeu)
        End If             'Neue Tabelle hinzufügen'

        'Datensätze von Alter in Neuer Datenbank kopieren'
        NewRS = New ADODB.Recordset
        ' If the new table can't be opened, control jumps to fehler1. There only the controls are
        ' re-enabled, and the original table stays untouched.
        On Error GoTo fehler1
        NewRS.Open("Select * FROM " & FieldsTableName & "NEW", GloADOConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        On Error GoTo 0
        RS = New ADODB.Recordset
        ' A client-side cursor makes RecordCount return the real record count used to size
        ' NewTabFields.
        RS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RS.Open("Select * FROM " & FieldsTableName, GloADOConn, ADODB.CursorTypeEnum.adOpenDynamic)
        NR = RS.RecordCount
        ' One row per old record and one column per grid row, in the new grid order.
        ReDim NewTabFields(NR - 1, FL - 1)
        If Not RS.BOF Then
            For k = 0 To NR - 1
                For j = 0 To FL - 1
                    NewTabFields(k, j) = ""
                    ' An empty ordinal marks a new field, which stays "". Otherwise the ordinal
                    ' names the old column to read, e.g. grid row 5 with ordinal "7" takes old
                    ' column 7 into new column 5.
                    If dgridFields.Item(0, j).Value = "" Then fnr = -1 Else fnr = Val(dgridFields.Item(0, j).Value)
                    If fnr >= 0 Then                'Spalte enthält Datensatznummer'
                        MyValue = "" & RS.Fields(fnr).Value
                        If MyValue <> "" Then
                            ' Text values are cut to the new defined size, so a 40-character value
                            ' in a field shortened to 30 keeps its first 30 characters.
                            If NewRS.Fields(j).Type = ADODB.DataTypeEnum.adVarWChar Then
                                NewTabFields(k, j) = Strings.Left(MyValue, NewRS.Fields(j).DefinedSize)
                            Else
                                NewTabFields(k, j) = MyValue
                            End If
                        End If
                    End If
                Next
                RS.MoveNext()
            Next
        End If
        Call DBAddNewFieldValues(FieldsTableName & "NEW", NewTabFields)

        NewRS.Close() : RS.Close()

        ' Relations are removed before the tables are swapped and are restored by RelationsADD
        ' once the new table carries the original name.
        Call RelationsDEL() 'Beziehungen löschen (OLEDB Access mySQL sind unverträglich)

        ' The swap removes any stale old table, renames the current table to old, renames NEW to
        ' the real name, then drops old. The original data therefore exists until the new table
        ' has taken its name.
        If GloServerSelected Then
            On Error Resume Next
            Call DBExecuteCommand("DROP TABLE `" & FieldsTableName & "old`;", True, False)
            On Error GoTo 0  'Löscht Tabelle FieldsTableNameOLD, wenn vorhanden
            Call DBExecuteCommand("ALTER TABLE `" & FieldsTableName & "` RENAME To `" & FieldsTableName & "old`;", False, False) 'Benennt die ursprüngliche um auf FieldsTableNameOLD
            ' "NEW" as the table was made: "new" is another table on a server with case-sensitive names.
            Call DBExecuteCommand("ALTER TABLE `" & FieldsTableName & "NEW` RENAME To `" & FieldsTableName & "`;", False, False) 'Benennt die neue um
            Call DBExecuteCommand("DROP TABLE `" & FieldsTableName & "old`;", False, False) 'Löscht die FeldsTableNameOLD
        Else
            ' The local database goes through the same sequence of steps through ADOX. Only
            ' deleting a leftover OLD table is allowed to fail.
            On Error Resume Next
            Catalog = New ADOX.Catalog
            Catalog.ActiveConnection = GloADOConn
            Catalog.Tables.Delete(FieldsTableName & "OLD")      'Löschen, wenn vorhanden'
            On Error GoTo 0
            Catalog.Tables.Item(FieldsTableName).Name = FieldsTableName & "OLD"  'Alte Tabelle umbenennen auf Tabellennamen'
            Catalog.Tables.Item(FieldsTableName & "NEW").Name = FieldsTableName		'Neue Tabelle unbenennen auf Tabellennamen'
            Catalog.Tables.Delete(FieldsTableName & "OLD")
        End If

        Call RelationsADD(Catalog)

        rsz = New ADODB.Recordset
        Call DBOpenADODBRecordSet(False, GloADOConn, rsz, "Select * FROM " & CombotableName, False)
        ' Renumbers the choice lists. fnr becomes the largest ordinal in the grid (at least 1),
        ' and OLDRecs maps each old ordinal to its new row, e.g. field 7 now at row 5 gives
        ' OLDRecs(7) = 5.
        If rsz.RecordCount > 0 Then
            fnr = 1
            For i = 0 To dgridFields.Rows.Count - 1
                TLZ = Val(dgridFields.Item(0, i).Value)
                If TLZ > fnr Then fnr = TLZ
            Next
            ReDim OLDRecs(fnr)
            For i = 0 To dgridFields.Rows.Count - 1
                j = Val(dgridFields.Item(0, i).Value)
                If j > 0 Then OLDRecs(j) = i
            Next
            Do Until rsz.EOF
                NR = rsz.Fields(0).Value
                ' A new database stores the choices of a missing key field under -1 (GloKeyF), which
                ' belong to no field either and would index OLDRecs below 0.
                If NR > fnr Or NR < 0 Then
                    GloADOConn.Execute("DELETE FROM " & CombotableName & " WHERE Datenfeld =" & NR)
                Else
                    ' Mitglieder entries use numbers below 1000 and Notizen entries 1000 plus the
                    ' ordinal. Only the range of the selected table is rewritten, e.g. 1007
                    ' becomes 1005 when field 7 moved to row 5.
                    If radMitglieder.Checked And NR < 1000 Then
                        NewNr = OLDRecs(NR)
                        If NewNr <> NR Then Call DBExecuteCommand("UPDATE " & CombotableName & " Set [Datenfeld]=" & NewNr & " WHERE [Datenfeld]=" & NR, False, False)
                    End If
                    If radNotizen.Checked And NR > 1000 Then
                        NewNr = OLDRecs(NR - 1000) + 1000
                        If NewNr <> NR Then Call DBExecuteCommand("UPDATE " & CombotableName & " Set [Datenfeld]=" & NewNr & " WHERE [Datenfeld]=" & NR, False, False)
                    End If
                End If
                rsz.MoveNext()
            Loop
        End If
        rsz.Close()

        ' Rewrites the layout parameter table, which holds one row per field ordered by ID.
        ' slpOldRecs keeps its columns 1 to 8 by old position, with nulls stored as 0.
        If radMitglieder.Checked Or radGruppen.Checked Then
            Dim myTableName As String = "MitgliedParameter"
            Dim SLP As Short
            If radGruppen.Checked Then myTableName = "GruppeParameter"
            Call DBOpenADODBRecordSet(True, GloADOConn, RS, "Select * FROM " & myTableName & " ORDER BY ID", False)
            SLP = RS.RecordCount - 1    'SLP := Anzahl der bisherigen Felder'
            Dim slpOldRecs(SLP, 8) As Integer
            For i = 0 To SLP
                For fnr = 1 To 8
                    If RS.Fields(fnr).Value Is System.DBNull.Value Then
                        slpOldRecs(i, fnr) = 0
                    Else
                        slpOldRecs(i, fnr) = RS.Fields(fnr).Value
                    End If
                Next
                RS.MoveNext()
            Next
            RS.Close()       'Alle mögliche Spalten aus Bildschirm und Datenbank einsammeln'

            ' SLP is the old row count minus one, so this runs only when the parameter table held
            ' at least two rows.
            If SLP > 0 Then	'Leere Zeilen in Tabelle eingeben'
                NR = dgridFields.Rows.Count - 1  'In NR Datensatzanzahl für neue Tabelle bilden'
                ReDim NewTabFields(NR, 8)
                For i = 0 To NR	'Alle Zeilen der Bildschrimtabelle bearbeiten'
                    NewTabFields(i, 0) = CStr(i)    'Index als erste Spalte setzen'
                    ' A new field gets 150 and 100 in columns 1 and 4 and values 10 and 15 higher
                    ' than the last existing field above it (fnr set in an earlier pass), so it is
                    ' placed next to that field. It copies columns 5 to 8 from that same field.
                    If dgridFields.Item(0, i).Value = "" Then
                        NewTabFields(i, 1) = CStr(150)
                        NewTabFields(i, 2) = CStr(slpOldRecs(fnr, 2) + 10)
                        NewTabFields(i, 3) = CStr(slpOldRecs(fnr, 3) + 15)
                        NewTabFields(i, 4) = CStr(100)
                        NewTabFields(i, 5) = CStr(slpOldRecs(fnr, 5))
                        NewTabFields(i, 6) = CStr(slpOldRecs(fnr, 6))
                        NewTabFields(i, 7) = CStr(slpOldRecs(fnr, 7))
                        NewTabFields(i, 8) = CStr(slpOldRecs(fnr, 8))
                    Else
                        ' An existing field copies all eight values from the parameter row of its
                        ' old ordinal, so its layout moves along with it.
                        fnr = Val(dgridFields.Item(0, i).Value)
                        For j = 1 To 8
                            NewTabFields(i, j) = CStr(slpOldRecs(fnr, j))	 'Bildschirmzeilennr = Datensatznummer'
                        Next
                    End If
                Next

                ' The server empties the table and keeps its structure. The local database drops
                ' the table and creates it again before the rows are written.
                If GloServerSelected Then
                    Call DBExecuteCommand("TRUNCATE TABLE `" & myTableName & "`;", False, False)
                Else
                    Call Catalog.Tables.Delete(myTableName)
                    Call DBAddNewTable(Catalog, myTableName, 32)
                End If
                Call DBAddNewFieldValues(myTableName, NewTabFields)
            End If
        End If

        ' Key-field settings are read again from the new structure.
        Call KeyFieldsSet()

fehler1:	  'Sprungziel, wenn bereits angelegt'
        Call EnableAll(True)
        Me.myOK.Enabled = False
    End Sub

    ''' <summary>
    ''' One row per column of FieldsTableName in table order: 0 its ordinal (myOK copies the old
    ''' values by it), 1 the name, 2 the type as plain text of the type table, 3 the length of text
    ''' and decimal fields. The fixed rows stay read-only; the others get their marks.
    ''' </summary>
    Private Sub FieldsToGrid()
        Dim rs As New ADODB.Recordset
        Dim FRow As Short
        Dim FTyp, FLen As String

        ' Resets the choice-list panel; a Tag of "-1" means no grid row is open in lisAuswahl.
        dgridFields.Rows.Clear()
        lisAuswahl.Items.Clear()
        lisAuswahl.Tag = "-1"
        groupAuswahl.Enabled = False
        Call DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT * FROM " & FieldsTableName, False)
        For FRow = 0 To rs.Fields.Count - 1
            FTyp = DBFTypeConv("ADOType", "Klartext", CStr(rs.Fields(FRow).Type))
            FLen = ""
            If FTyp = "Text" Then FLen = CStr(rs.Fields(FRow).DefinedSize)
            If FTyp = "Dezimalzahl" Then FLen = CStr(rs.Fields(FRow).Precision)
            dgridFields.Rows.Add(CStr(FRow), rs.Fields(FRow).Name, FTyp, FLen)
            ' Rows of the fixed block become silver and read-only for the whole row, so
            ' SetOneRowFieldProps never has to touch them.
            If FRow < MyFixedRows Then
                dgridFields.Rows(FRow).ReadOnly = True
                dgridFields.Rows(FRow).DefaultCellStyle.BackColor = Color.Silver
            End If
        Next
        rs.Close()
        SetAllFieldProps()
        Me.myOK.Enabled = False
    End Sub

    Private Sub EnableAll(ByVal B As Boolean)
        ' Locks or unlocks every control that can change the grid or start or cancel the rebuild.
        dgridFields.Enabled = B : btnUp.Enabled = B : btnDown.Enabled = B : btnDelete.Enabled = B : btnInsert.Enabled = B
        myOK.Enabled = B : myCancel.Enabled = B
    End Sub

    ''' <summary>
    ''' Key fields with a fixed length, matching the values 27 and 2 that SetOneRowFieldProps writes
    ''' for them.
    ''' </summary>
    Private Function IsKeyFieldsFixLength(ByVal FName As String) As Boolean
        IsKeyFieldsFixLength = False
        If KEYFIELDNAMES(KF_INH) = FName Then IsKeyFieldsFixLength = True
        If KEYFIELDNAMES(KF_LCD) = FName Then IsKeyFieldsFixLength = True
    End Function

    Private Sub SetAllFieldProps()
        ' The SOLL-IST pairing is refreshed first, then every row after the fixed block gets its
        ' marks again.
        SollIstFillBoth(True)
        For FRow As Short = MyFixedRows To dgridFields.Rows.Count - 1
            SetOneRowFieldProps(FRow)
        Next
    End Sub
    Private Sub SetOneRowFieldProps(ByVal FRow As Short)
        Dim ii As Short
        Dim T As DataGridView = dgridFields  'Kürzere Schreibweise'
        ' Trims the name, counts case-insensitive matches among rows from index 1, enforces
        ' key-field types and lengths, recolours the cells, then sets the choice-list state of the
        ' row.
        Dim F As String = Trim(T.Item(1, FRow).Value)
        Dim FTyp As String = T.Item(2, FRow).Value
        Dim Anzahl As Short = 0    'Anzahl gleicher Feldnamen
        T.Item(1, FRow).Value = F		'Blankes entfernen'
        For ii = 1 To T.Rows.Count - 1
            If UCase(T.Item(1, ii).Value) = UCase(F) Then Anzahl += 1
        Next
        If Anzahl > 1 Then
            MessageBox.Show(F & " ist bereits vorhanden", "Feld einfügen", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Str puts a leading space before positive numbers, so a second "Ort" is renamed "Ort
            ' 2".
            F = F & Str(Anzahl)
            T.Item(1, FRow).Value = F	'An Feldname # Schreiben'
        End If

        '###########Schlüsselfelder in der Datenbanktabelle #############
        If KEYFIELDNAMES(KF_KON) = F Then
            T.Item(2, FRow).Value = "Text"
            If T.Item(3, FRow).Value < 10 Then T.Item(3, FRow).Value = 10
        End If
        If KEYFIELDNAMES(KF_BLZ) = F Then
            T.Item(2, FRow).Value = "Text"
            If T.Item(3, FRow).Value < 8 Then T.Item(3, FRow).Value = 8
        End If
        If KEYFIELDNAMES(KF_VER) = F Then
            T.Item(2, FRow).Value = "Text"
            If T.Item(3, FRow).Value > 40 Then MessageBox.Show("Um Platz für Zusätze zu haben, sollten" & vbCrLf & "40 Zeichen nicht überschritten werden.", "Verwendungszweck", MessageBoxButtons.OK)
        End If
        If KEYFIELDNAMES(KF_INH) = F Then
            T.Item(2, FRow).Value = "Text"
            T.Item(3, FRow).Value = 27
        End If
        If KEYFIELDNAMES(KF_LCD) = F Then
            T.Item(2, FRow).Value = "Text"
            T.Item(3, FRow).Value = 2
        End If
        Dim FC As Short
        ' Name, type and length cells go back to white and editable first, so marks left from a
        ' previous name don't stay after a rename.
        For FC = 1 To 3
            T.Item(FC, FRow).Style.BackColor = SystemColors.Window : T.Item(FC, FRow).ReadOnly = False
        Next
        If radMitglieder.Checked Or radGruppen.Checked Then
            ' In Mitglieder or Gruppen, a key field always has its type locked. A mandatory key
            ' field also gets a locked silver name, and an optional one gets a blue name that
            ' triggers warnings.
            If DBIsKeyField(F) Then
                If DBIsKeyFieldsMust(F) Then
                    T.Item(1, FRow).Style.BackColor = Color.Silver : T.Item(1, FRow).ReadOnly = True
                Else
                    T.Item(1, FRow).Style.BackColor = Color.LightSkyBlue
                End If
                If IsKeyFieldsFixLength(F) Then T.Item(3, FRow).Style.BackColor = Color.Silver : T.Item(3, FRow).ReadOnly = True
                T.Item(2, FRow).Style.BackColor = Color.Silver : T.Item(2, FRow).ReadOnly = True
            End If
        End If
        ' A length is only editable for Text and Dezimalzahl rows.
        If FTyp <> "Text" And FTyp <> "Dezimalzahl" Then T.Item(3, FRow).Style.BackColor = Color.Silver : T.Item(3, FRow).ReadOnly = True
        If radMitglieder.Checked Or radGruppen.Checked Then
            Dim NC = KontoFieldColor(F, FieldsTableName)
            ' Any colour other than Window from KontoFieldColor marks the name cell with that
            ' colour and locks the type.
            If NC <> SystemColors.Window Then
                T.Item(1, FRow).Style.BackColor = NC
                T.Item(2, FRow).Style.BackColor = Color.Silver : T.Item(2, FRow).ReadOnly = True
            End If
        End If
        Call SetOneRowComboProp(FRow)
    End Sub

    Private Sub dgridFields_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgridFields.CellBeginEdit
        ' Rows of the fixed block are read-only, so they need no warning.
        If e.RowIndex < MyFixedRows Then Exit Sub
        Dim MSGTitel As String = "Änderung des Datenfeldes: " & dgridFields.Item(1, e.RowIndex).Value
        ' Warnings depend only on the colour of the cell being edited.
        If dgridFields.Item(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.LightSalmon Then
            MessageBox.Show(MSGBeitrag & MSGVerzicht & MSGDoku, MSGTitel, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        If dgridFields.Item(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.LightSkyBlue Then
            MessageBox.Show(MSGSchlüssel & MSGVerzicht & MSGDoku, MSGTitel, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        ' Column 2 is the type; a row with an ordinal already exists in the database, so changing
        ' its type can lose stored data.
        If e.ColumnIndex = 2 Then
            If dgridFields.Item(0, e.RowIndex).Value <> "" Then
                MessageBox.Show("ACHTUNG: Sie ändern den Typ eines vorhandenen Datenfeldes" & vbCrLf & vbCrLf &
                    "Dies kann zum Verlust von darin gespeicherten Daten führen.", "Feldtyp ändern", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    Private Sub dgridFields_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgridFields.CellEndEdit
        ' The row is marked again after every edit, which also catches renamed duplicates and
        ' key-field names.
        SetOneRowFieldProps(e.RowIndex)
        Me.myOK.Enabled = True
    End Sub

    Private Sub dgridFields_SelectionChanged(sender As Object, e As EventArgs) Handles dgridFields.SelectionChanged
        Dim FRow As Short
        If dgridFields.SelectedRows.Count = 0 Then Exit Sub
        With dgridFields.SelectedRows(0).Cells(0)
            FRow = .RowIndex    'Nummer ermitteln'
            ' Rows of the fixed block can't stay selected, so button actions on them get the
            ' NoSelRows message.
            If FRow < MyFixedRows Then dgridFields.ClearSelection()    'Alle Zeilen normal setzen'
            ' Up needs at least one editable row above, and Down isn't available for the last row.
            btnUp.Enabled = FRow >= MyFixedRows + 1
            btnDown.Enabled = FRow >= MyFixedRows And FRow <= dgridFields.RowCount - 2
        End With
    End Sub

    Private Sub dgridFields_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgridFields.CellClick
        ' Only column 4 (the choice-list state) opens the list panel; clicks on other columns
        ' close it.
        If e.ColumnIndex < 4 Then groupAuswahl.Enabled = False : Exit Sub
        If e.RowIndex < 0 Then Exit Sub
        If dgridFields.Item(0, e.RowIndex).Value = "" Then MessageBox.Show("Datenfeld existiert noch nicht.", "Auswahlfeld anlegen") : Exit Sub
        Dim rsz As New ADODB.Recordset
        Dim FLen As Short = dgridFields.Item(3, e.RowIndex).Value
        Dim i As Short
        Dim FL As String
        Dim FT As String
        Dim C As Short = dgridFields.Item(0, e.RowIndex).Value
        ' C is the field's number in the choice-list table, e.g. ordinal 7 is 7 for Mitglieder and
        ' Gruppen and 1007 for Notizen.
        If radNotizen.Checked Then C = C + 1000
        ' Before another row is opened, the state of the previous row is recomputed from the
        ' stored list.
        If Val(lisAuswahl.Tag) <> e.RowIndex Then SetOneRowComboProp(Val(lisAuswahl.Tag))
        FT = dgridFields.Item(4, e.RowIndex).Value
        FL = dgridFields.Item(1, e.RowIndex).Value
        lisAuswahl.Tag = e.RowIndex
        groupAuswahl.Enabled = FT <> ""
        ' "" means no list; "anzeigen" loads the stored texts; "neu" proposes the distinct values
        ' already in the field and moves to "speichern"; "speichern" replaces the stored rows with
        ' the list box contents.
        Select Case FT
            Case ""
                lisAuswahl.Items.Clear()
                lisAuswahl.Tag = "-1"
            Case "anzeigen"
                lisAuswahl.Items.Clear()
                Call DBOpenADODBRecordSet(True, GloADOConn, rsz, "Select * FROM " & CombotableName & " WHERE Datenfeld= " & C, False)
                Do Until rsz.EOF
                    lisAuswahl.Items.Add(rsz.Fields(2).Value)
                    rsz.MoveNext()
                Loop
                rsz.Close()
            Case "neu"
                lisAuswahl.Items.Clear()
                Dim MyTextSQL As String
                If dgridFields.Item(0, e.RowIndex).Value <> "" Then
                    ' A closing bracket is doubled so field names containing ] stay valid inside
                    ' the [...] identifier.
                    FL = Replace(FL, "]", "]]")
                    MyTextSQL = "Select [" & FL & "] FROM " & FieldsTableName & " GROUP BY [" & FL & "] ORDER BY [" & FL & "];"
                    Call DBOpenADODBRecordSet(False, GloADOConn, rsz, MyTextSQL, False)
                    Do Until rsz.EOF()
                        If rsz.Fields(0).Value IsNot System.DBNull.Value Then
                            If rsz.Fields(0).Value <> "" Then lisAuswahl.Items.Add(rsz.Fields(0).Value)
                        End If
                        rsz.MoveNext()
                    Loop
                    rsz.Close()
                End If
                texAuswahl.Text = "hier eintragen"
                texAuswahl.Focus()
                dgridFields.Item(4, e.RowIndex).Value = "speichern"
            Case "speichern"
                ' The stored rows are always deleted first. An empty list therefore ends with
                ' nothing stored and the state back at "neu".
                GloADOConn.Execute("DELETE FROM " & CombotableName & " WHERE Datenfeld =" & C)     'Alte Zeilen löschen'
                If lisAuswahl.Items.Count = 0 Then dgridFields.Item(4, e.RowIndex).Value = "neu" : Exit Sub
                Call DBOpenADODBRecordSet(False, GloADOConn, rsz, "Select * FROM " & CombotableName, False)
                Dim myLength As Short = rsz.Fields(2).DefinedSize
                ' If the field is longer than the text column of the choice table, that table is
                ' rebuilt with the field's length, e.g. FLen 60 against 50. Its rows are copied
                ' over through the temporary TableOLD.
                If FLen > myLength Then ' Combofeldtext'
                    rsz.Close()
                    Dim Cat As New ADOX.Catalog
                    Dim RS1 As New ADODB.Recordset
                    Dim RS2 As New ADODB.Recordset
                    Cat.ActiveConnection = GloADOConn
                    Cat.Tables(CombotableName).Name = "TableOLD"
                    Call DBAddNewTable(Cat, CombotableName, FLen)
                    Call DBOpenADODBRecordSet(False, GloADOConn, RS1, "SELECT * FROM TableOLD", False)
                    Call DBOpenADODBRecordSet(False, GloADOConn, RS2, "SELECT * FROM " & CombotableName, False)
                    Do While Not RS1.EOF
                        RS2.AddNew()
                        For i = 0 To 2
                            RS2.Fields(i).Value = RS1.Fields(i).Value
                        Next
                        RS1.MoveNext()
                    Loop
                    RS2.UpdateBatch()
                    RS2.Close()
                    RS1.Close()
                    Cat.Tables.Delete("TableOLD")
                    Call DBOpenADODBRecordSet(False, GloADOConn, rsz, "Select * FROM " & CombotableName, False)
                End If

                ' Each entry is written with the field number, its position in the list and its
                ' text, and all rows are sent in one batch.
                For i = 0 To lisAuswahl.Items.Count - 1
                    rsz.AddNew()
                    rsz.Fields(0).Value = C
                    rsz.Fields(1).Value = i
                    rsz.Fields(2).Value = lisAuswahl.Items(i)
                Next
                rsz.UpdateBatch()
                rsz.Close()
                dgridFields.Item(4, e.RowIndex).Value = "anzeigen"
        End Select
    End Sub

    Private Sub btnAuswahlEinfügen_CRT(sender As Object, e As KeyEventArgs) Handles texAuswahl.KeyDown
        If e.KeyCode = Keys.Enter Then Me.AuswahlTextSpeichern()
    End Sub

    Private Sub btnAuswahlEinfügen_Click(sender As Object, e As EventArgs) Handles btnAuswahlEinfügen.Click
        Me.AuswahlTextSpeichern()
    End Sub

    Private Sub AuswahlTextSpeichern()
        Dim RS As New ADODB.Recordset
        Dim tL As Short
        Dim NeueZeile As String
        Call DBOpenADODBRecordSet(False, GloADOConn, RS, "Select * FROM " & CombotableName, False)
        tL = RS.Fields(2).DefinedSize
        RS.Close()
        ' Text is cut to the size of the choice table's text column. It is inserted before the
        ' selected entry, or appended when none is selected.
        NeueZeile = Strings.Left(texAuswahl.Text, tL)
        If lisAuswahl.SelectedIndex = -1 Then
            lisAuswahl.Items.Add(NeueZeile)
        Else
            lisAuswahl.Items.Insert(lisAuswahl.SelectedIndex, NeueZeile)
        End If
        ' Marks the open row (lisAuswahl.Tag) as changed, so its next column-4 click saves the
        ' list.
        dgridFields.Item(4, lisAuswahl.Tag).Value = "speichern"
        texAuswahl.Text = ""
        texAuswahl.Focus()
    End Sub

    Private Sub btnAuswahlLöschen_Click(sender As Object, e As EventArgs) Handles btnAuswahlLöschen.Click
        Dim i As Short = lisAuswahl.SelectedIndex
        If i = -1 Then NoSelRows() : Exit Sub
        ' The first selected index is removed once per selected item, because the selection
        ' shrinks after each removal.
        For j As Short = 1 To lisAuswahl.SelectedIndices.Count
            lisAuswahl.Items.RemoveAt(lisAuswahl.SelectedIndices(0))
        Next
        ' The old position stays selected, or the previous one if the last entry was removed, e.g.
        ' removing index 2 of 3 selects index 1.
        If i > lisAuswahl.Items.Count - 1 Then i -= 1
        lisAuswahl.SelectedIndex = i
        dgridFields.Item(4, lisAuswahl.Tag).Value = "speichern"
    End Sub

    Private Sub btnDelAll_Click(sender As Object, e As EventArgs) Handles btnDelAll.Click
        ' Clearing and then saving deletes the stored list of this field.
        lisAuswahl.Items.Clear()
        dgridFields.Item(4, lisAuswahl.Tag).Value = "speichern"
    End Sub

    Private Sub SetOneRowComboProp(ByVal FRow As Short)
        ' Row 0 and the -1 of an unset Tag are skipped. The grid row index is used as the
        ' Datenfeld number, plus 1000 for Notizen.
        If FRow < 1 Then Exit Sub
        Dim C As Short = FRow
        Dim rsz As ADODB.Recordset
        If radNotizen.Checked Then C = C + 1000
        rsz = New ADODB.Recordset
        Call DBOpenADODBRecordSet(True, GloADOConn, rsz, "SELECT * FROM " & CombotableName & " WHERE Datenfeld=" & C, False)
        With dgridFields
            ' A stored list gives "anzeigen", a Text field without a list gives "neu", and any
            ' other type gets a silver cell with no state.
            If rsz.RecordCount > 0 Then
                .Item(4, FRow).Value = "anzeigen"
                .Item(4, FRow).Style.BackColor = SystemColors.ButtonFace
            Else
                If .Item(2, FRow).Value = "Text" Then
                    .Item(4, FRow).Value = "neu"
                    .Item(4, FRow).Style.BackColor = SystemColors.ButtonFace
                Else
                    .Item(4, FRow).Style.BackColor = Color.Silver
                End If
            End If
        End With
        rsz.Close()
    End Sub 'SetOneRowComboProp

    Private Sub rad_CheckedChanged(sender As Object, e As EventArgs) Handles radMitglieder.CheckedChanged, radNotizen.CheckedChanged, radGruppen.CheckedChanged
        ' This handler runs for the radio being cleared as well as the one being set, and each run
        ' reloads the grid for the table selected at that moment.
        radMitglieder.BackColor = SystemColors.Control
        radNotizen.BackColor = SystemColors.Control
        radGruppen.BackColor = SystemColors.Control
        If radMitglieder.Checked Then
            radMitglieder.BackColor = Color.Khaki
            ' The key-field button is shown only for Mitglieder and Gruppen; Gruppen also uses its
            ' own choice-list table.
            btnKeyfield.Visible = True
            FieldsTableName = "Mitglieder"
            CombotableName = "Combotexte"
        End If
        If radNotizen.Checked Then
            radNotizen.BackColor = Color.Khaki
            btnKeyfield.Visible = False
            FieldsTableName = "Notizen"
            CombotableName = "Combotexte"
        End If
        If radGruppen.Checked Then
            radGruppen.BackColor = Color.Khaki
            btnKeyfield.Visible = True
            FieldsTableName = "Gruppen"
            CombotableName = "GruppeCombotexte"
        End If
        FieldsToGrid()
    End Sub
End Class
