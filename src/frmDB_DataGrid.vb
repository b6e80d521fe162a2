Option Explicit On

Imports System.Data.OleDb
Imports MySql.Data.MySqlClient

''' <summary>
''' Grid window over the Mitglieder or Gruppen table. Every cell change is written to the Logbuch,
''' and changes go to the database only when OK is pressed.
''' </summary>
Public Class frmDB_DataGrid
    'Internal falls das Formular bei der Anzeige aller Mitglieder per Diagramm aufgerufen wird

    'datentabelle und datensätze
    Private OleDbAdapter As New OleDbDataAdapter
    Private MySqlAdapter As New MySqlDataAdapter
    Private DataViewObject As DataView
    Private MyDataSet As New DataSet
    Private OleDbConn As New OleDbConnection
    Private RowCount As Integer
    Private ColCount As Integer
    Private GridBody As Boolean       'Für editierbare Datenfelder (nicht Index) nur Grid->Body setzen, nicht -> Header
    Private RSetIsNew As Boolean      'zentrale Variable für RowEnter und RowLeave
    Private WriteLogbuch As Boolean = True
    Private ColumnWidthChanged As Boolean

    'werte von eingaben aus dem grid
    Private myItemRow As Integer
    Private myItemCol As Integer
    Private CellValueOld As String
    Private StoredQueryName As String
    'sonstiges
    Private LastUpdate As DateTime
    Private OldRowNum As Short      'Für das Überspringen von Spalten im Grid
    'per call übergebene steuerwerte
    Friend TableName As String = "Mitglieder"
    'per call steuerwerte
    Private ComboTable As String = "Combotexte"
    Private PKey As String = "MNr"
    Private ParaTable As String = "MitgliedParameter"
    Private GridKFlds As Short() = GloKeyF
    Private GloQuery As String = GloMiQuery
    Private GloFvQuery As String = GloMiFvQuery
    Private MyFunctions As New clsFunktionen
    Friend ErrorCancel As Boolean = False

    'Per Call
    Friend Sub Start(TabName As String)

        TableName = TabName
        ' Only "Gruppen" switches the combo, key, parameter and key-field settings; any other name
        ' keeps the member defaults.
        If TabName = "Gruppen" Then
            ComboTable = "BezirkCombotexte"
            GridKFlds = GloKeyFBz
            PKey = "GNr"
            ParaTable = "GruppeParameter"
            'Nur für der Übersicht halber darf für Gruppen kein Beleg angezeigt bzw. versendet werden
            checkBelege.Visible = False
        End If

        ' Show raises Load, which fills the grid from TableName, PKey, ParaTable and GridKFlds, so
        ' those must be set before this call.
        Me.Show()
        Me.Text = TableName

    End Sub

    Private Sub frmDB_Tabelle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetHelpTopic(Me, "MenuMitglieder_Tabelle")

        Dim ToolTip1 = New System.Windows.Forms.ToolTip
        ToolTip1.SetToolTip(btnColVal, "Allen Feldern einer Tabellenspalte einen neuen Inhalt zuweisen")
        ToolTip1.SetToolTip(btnColWiCont, "Spalten in optimaler Breite zum Inhalt")
        ToolTip1.SetToolTip(btnColWiHead, "Spalten in optimaler Breite zu Inhalt und Kopf")
        ToolTip1.SetToolTip(btnColWiStored, "Spalten in der gespeicherten Breite")
        ToolTip1.SetToolTip(chFreeze, "Ansicht bis zur angeklickten Spalte fixieren/freigeben")
        ToolTip1.SetToolTip(btnBreiter, "Alle Tabellenspalten breiter")
        ToolTip1.SetToolTip(btnSchmaler, "Alle Tabellenspalten schmaler")
        ToolTip1.SetToolTip(chRowHeight, "Zeilenhöhe ändern")
        ToolTip1.SetToolTip(btnEdit, "Eingabemaske öffnen")
        ToolTip1.SetToolTip(btnQuery, "Mitglieder auswählen")

        'Formularelemente

        DGridDB.Font = GloFontRegular

        If GloManipuliert Then Me.Close()

        ' The grid stays hidden while it is filled and the stored widths are applied.
        Me.DGridDB.Visible = False

        If Not GloServerSelected Then DBOpenMyOleDBConn(OleDbConn, GloDBLocalOrServer)
        DGridFill()
        myfrmMain_Start.SetStatusbar(True)

        ' Stored widths are applied after DGridFill, because ColWidthToGrid loops over ColCount,
        ' which DGridFill sets.
        ColWidthToGrid(0)

        DGridDB.Visible = True

        'Im Read only Modus Schaltelemente deaktivieren
        DGridDB.ReadOnly = GloDBFileRO
        btnDelete.Enabled = Not GloDBFileRO
        btnEdit.Enabled = Not GloDBFileRO
        btnColVal.Enabled = Not GloDBFileRO

        myOK.Enabled = False
        MyQSelection.MyTable = TableName

    End Sub

    Friend Sub SetGloQuery()
        'setzt die GlobQuery aufgrund des Auswahlbuttons
        'per Call aus Module
        MyQSelection.MyTable = TableName
    End Sub


    Friend Sub AdapterFill()

        'Data adapter für alle Mitglieder
        'Aufgerufen von Start
        'Aufgerufen von MitgliedSelection
        'Synchronisierung des Datasets mit der Anzeige
        'also nicht ohne Adapter.update ausführen, weil sonst Updates
        'Fehlermeldungen auswerfen, Änderungen werden auch nicht synchronisiert.

        Dim QueryText As String
        Dim FirstRow As Integer
        Dim CurrentRow As Integer

        'Adresszeile des Grids (wo liegt der Cursor?) temporär speichern
        If DGridDB.Rows.Count > 0 Then CurrentRow = DGridDB.CurrentCell.RowIndex

        'Sicht oben im Grid retten
        FirstRow = DGridDB.FirstDisplayedScrollingRowIndex

        ' The headline and the stored-query lookup use the query text before the reference date is
        ' substituted further down, so the lookup matches the saved text.
        QueryText = GetMGSelectedQuery(MyQSelection.MyRefValue, True, TableName)
        LaHeadline1.Text() = GetQueryMG_Analyse(QueryText, False)

        Dim intArr As String(,) = ViewsAndQueries("")
        Dim intC As Integer

        'Name der Abfrage erkennen - zum speichern - Kopfkorrektur!!
        If intArr.Length > 0 Then
            For intC = 0 To UBound(intArr, 2)
                ' The second index holds the query text and the first holds its name; if several
                ' entries match, the last one wins.
                If intArr(1, intC) = QueryText Then StoredQueryName = intArr(0, intC)
            Next
        End If

        'Anlageninfo 1 2 oder 3 geändert - dann Datenset leeren, es werden immer alle angezeigt!

        'Daten mehrerer Tabellen adaptiert, hier ist nur Mitglieder relevant
        MyDataSet.Clear()

        QueryText = QueryReplaceRefdate(QueryText)

        If GloServerSelected Then
            SetMySqlAdapter(MySqlAdapter, MyDataSet, QueryText, TableName, PKey, True)
        Else
            SetOleDbAdapter(OleDbAdapter, MyDataSet, QueryText, TableName, PKey, True)
        End If

        RowCounter()

        ' From here to the end, errors are ignored. The new result may have fewer rows than the
        ' old scroll position or cursor row.
        On Error Resume Next

        'Die sicht oben auf die oberste Zeile
        DGridDB.FirstDisplayedScrollingRowIndex = FirstRow
        'Den Cursor auf die letzte aktuelle Zeile setzen
        If CurrentRow > 0 Then
            DGridDB.Rows(CurrentRow).Selected = True
        End If

    End Sub

    Friend Property ItemValue() As String
        Get
            If myItemCol < 0 Then
                Return ""
            End If

            ' A DBNull cell and a negative column both read as an empty string.
            If DGridDB.Item(myItemCol, myItemRow).Value Is DBNull.Value Then
                Return ""
            Else
                Return (CStr(DGridDB.Item(myItemCol, myItemRow).Value))
            End If
        End Get

        Set(ByVal NewValue As String)

            ' Logging runs before the assignment, so the old cell value is recorded. Swapping the
            ' order would log the new value twice.
            If WriteLogbuch Then

                Dim K As String = CStr(DGridDB.Item(GridKFlds(KF_NAC), myItemRow).Value & ", " & DGridDB.Item(GridKFlds(KF_VOR), myItemRow).Value)

                LogbuchWrite(TableName, "K", CInt(DGridDB.Item(0, myItemRow).Value), K, DGridDB.Columns(myItemCol).HeaderText, CStr("" & DGridDB.Item(
                myItemCol, myItemRow).Value), NewValue)
            End If

            If myItemRow = 0 Then DGridDB.Focus()
            ' An empty input stores Nothing in string columns and DBNull in all other columns.
            If NewValue = "" Then
                'Felder ohne Inhalt, die als String deklariert sind erhalten einen Leerstring, alle anderen Datentypen Null.
                '20170509 Neuere Version: Felder die als String definiert sind, erhalten einen NULLValue und keine leere zelle
                'also mit value = nothing
                If Me.MyDataSet.Tables(TableName).Columns(myItemCol).DataType.ToString = "System.String" Then
                    DGridDB.Item(myItemCol, myItemRow).Value = Nothing
                Else
                    DGridDB.Item(myItemCol, myItemRow).Value = DBNull.Value
                End If

            Else
                DGridDB.Item(myItemCol, myItemRow).Value = NewValue
            End If

            myOK.Enabled = True

        End Set

    End Property


    ''' <summary>
    ''' ItemRow is 1-based for callers and myItemRow is 0-based. For example, ItemRow = 1 selects
    ''' grid row 0.
    ''' </summary>
    Friend Property ItemRow() As Integer
        'Nummer der letzten geänderten Zeile speichern
        '20150524
        Get
            Return myItemRow + 1
        End Get

        Set(ByVal NewValue As Integer)
            ' Values outside 1 to RowCount are ignored, and the selection stays where it was.
            If NewValue <= RowCount And NewValue > 0 Then
                DGridDB.Rows(myItemRow).Selected = False
                myItemRow = NewValue - 1
                DGridDB.Rows(myItemRow).Selected = True
            End If
        End Set
    End Property

    Friend WriteOnly Property ItemCol() As Integer
        Set(ByVal NewValue As Integer)
            myItemCol = NewValue
        End Set

    End Property

    Friend ReadOnly Property ItemRowCount() As Integer
        'rückmeldung von RowCount
        '20150524
        Get
            Return RowCount
        End Get

    End Property

    Friend WriteOnly Property ItemWriteLog() As Boolean
        'logbuch einträge bei K schreiben yes/no
        Set(ByVal Value As Boolean)
            WriteLogbuch = Value
        End Set
    End Property

    Private Sub DGridFill()

        'Fülle die DataGridView.

        AdapterFill()
        DataViewObject = New DataView(MyDataSet.Tables(TableName))

        DGridDB.DataSource = DataViewObject

        ColCount = MyDataSet.Tables(TableName).Columns.Count

        'Spalteninhalte formatieren
        Dim Koli As Short
        For Koli = 0 To ColCount - 1

            'Kopf als nicht editierbar einstellen
            '20170510 Es müssen alle Spalten als ReadOnly eingestellt werden,
            'Die zu korrigierende Spalte wird nur durch DoubleClick aufgerufen
            If ColCount > 127 Then
                DGridDB.Columns(Koli).ReadOnly = True

                'Berechnete Felder (z.B. Alter, Ort)als nicht editierbar anzeigen
            ElseIf MyFunctions.FunctionOfField(MyDataSet.Tables(TableName).Columns(Koli).ColumnName) <> "" Then
                DGridDB.Columns(Koli).ReadOnly = True
                DGridDB.Columns(Koli).DefaultCellStyle.ForeColor = Color.Gray
            End If

            Select Case MyDataSet.Tables(TableName).Columns(Koli).DataType.ToString
                Case "System.String"
                    'Stringfelder
                    DGridDB.Columns(Koli).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                Case "System.Decimal"
                    'Währung
                    DGridDB.Columns(Koli).DefaultCellStyle.Format = "c"
                    DGridDB.Columns(Koli).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Case "System.Integer", "System.Int16", "System.Int32"
                    'Integer
                    DGridDB.Columns(Koli).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                Case "System.DateTime"
                    'Datum und Uhrzeit
                    DGridDB.Columns(Koli).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End Select
        Next

        ' Column 0 holds the key and is always read-only.
        DGridDB.Columns(0).ReadOnly = True
        LastUpdate = Date.Now
        myOK.Enabled = False

    End Sub

    Private Sub AdapterUpdate(ShowMessage As Boolean)

        'Data adapter für alle Mitglieder
        Dim UpdateMeld As String = ""
        Dim AnzGeaenderteDS As Integer
        Dim DelKey As String

        'Fehler werden ohne Meldung, jedoch mit status auf dem Bildschirm gecancelt.

        AnzGeaenderteDS = 0

        ' Errors from Update jump to the handler below, which either retries or discards the
        ' pending changes.
        On Error GoTo ConcurrencyVerletzung
        'Wenn ein Datensatz gelöscht wird, der noch in anderen
        'Tabellen in Beziehung steht, wird eine Msgbox ausgegeben, 
        'abhängig vom Datenbanktyp MySQL oder MSAccess.

        If GloServerSelected Then
            AnzGeaenderteDS = AnzGeaenderteDS + MySqlAdapter.Update(MyDataSet, TableName)
        Else
            AnzGeaenderteDS = AnzGeaenderteDS + OleDbAdapter.Update(MyDataSet, TableName)
        End If

        If AnzGeaenderteDS > 0 Then UpdateMeld = "Die Tabellenänderungen wurden in die Datenbank übernommen."

        'wenn eine Tabellenänderung vorliegt.
        If ShowMessage Then

            If UpdateMeld = "" Then
                'Nix
            Else

                'The message box has an icon for - Asterisk -
                MessageBox.Show(UpdateMeld, "Update der Datenbank", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

        RowCounter()
        myOK.Enabled = False

        Exit Sub

ConcurrencyVerletzung:

        ' The text test covers both back ends: Access reports "in Beziehung" and MySQL reports
        ' "FOREIGN KEY".
        If InStr(Err.Description, "in Beziehung") > 0 Or InStr(Err.Description, "FOREIGN KEY") > 0 Then

            If GloServerSelected Then
                ' The first delete parameter is read as the key of the row whose delete failed; it
                ' must convert to an integer.
                DelKey = CStr(MySqlAdapter.DeleteCommand.Parameters(0).Value)
            Else
                DelKey = CStr(OleDbAdapter.DeleteCommand.Parameters(0).Value)
            End If
            DBRelationDeleteMitglied(CInt(DelKey))
            DBRelationDeleteMitgliedShowMessage()
            ' Resume re-executes the Update that raised the error, after the related records have
            ' been handled.
            Resume

        End If

        'Andere Fehlermeldung: Zeile kann nicht aufgelöst werden
        UpdateMeld = UpdateMeld & Err.Description & vbNewLine & vbNewLine & "Update fehlgeschlagen!"

        ' RejectChanges discards every pending change in the dataset, not only the row that
        ' failed.
        MyDataSet.RejectChanges()

        ' Execution continues after the failed Update. The count stays 0, so the error text is
        ' what the message box shows.
        Resume Next

    End Sub


    Private Sub MyQSelection_MyRefChanged() Handles MyQSelection.MyRefChanged
        'Aufgerufen bei veränderungen in MyQSelection.MyRefValue
        AdapterFill()
    End Sub

    'Einstellung Buttons/Checkboxen
    Private Sub chFreeze_CheckedChanged(sender As Object, e As EventArgs) Handles chFreeze.CheckedChanged
        Dim KoLi As Short
        With chFreeze
            ' While Freeze is checked, columns cannot be sorted, so a header click freezes instead
            ' of sorting.
            If .Checked Then
                .ImageIndex = 10
                .BackColor = Color.Yellow
                For KoLi = 0 To DGridDB.Columns.Count - 1
                    DGridDB.Columns(KoLi).SortMode = DataGridViewColumnSortMode.NotSortable
                Next
            Else
                .ImageIndex = 9
                .BackColor = SystemColors.Control
                For KoLi = 0 To DGridDB.Columns.Count - 1
                    ' Unchecking releases every frozen column.
                    DGridDB.Columns(KoLi).Frozen = False
                Next
            End If
        End With
    End Sub

    Private Sub chRowHeight_CheckedChanged(sender As Object, e As EventArgs) Handles chRowHeight.CheckedChanged

        If chRowHeight.Checked Then
            DGridDB.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllHeaders
            chRowHeight.ImageIndex = 6
        Else
            DGridDB.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
            chRowHeight.ImageIndex = 5
        End If

    End Sub

    'Belegfunktion
    Private Sub checkBelege_CheckStateChanged(sender As Object, e As EventArgs) Handles checkBelege.CheckStateChanged
        Dim KoLi As Short
        DGridDB.ClearSelection()
        If checkBelege.Checked Then
            checkBelege.ImageIndex = 12
            checkBelege.BackColor = Color.Yellow
            For KoLi = 0 To DGridDB.RowCount - 1
                Dim rst As New ADODB.Recordset
                ' One count query runs per grid row, keyed by the column 0 value; a non-numeric
                ' key becomes 0 through Val.
                DBOpenADODBRecordSet(False, GloADOConn, rst, "SELECT COUNT(Anlage) " & "FROM AnlMitglieder WHERE RelaID=" & CLng(Val("" & DGridDB.Item(0, KoLi).Value)) & ";", False)
                If rst.Fields.Item(0).Value > 0 Then
                    DGridDB.Rows(KoLi).DefaultCellStyle.BackColor = Color.Yellow

                End If
                rst.Close()
            Next
        Else
            checkBelege.ImageIndex = 11
            checkBelege.BackColor = SystemColors.Control
            For KoLi = 0 To DGridDB.RowCount - 1
                ' Color.Empty removes the row's own color, so the grid's default and alternating
                ' colors show again.
                DGridDB.Rows(KoLi).DefaultCellStyle.BackColor = Color.Empty
            Next

        End If

    End Sub

    Private Sub btnEdit_Click(sender As Object, e As EventArgs) Handles btnEdit.Click

        ShowDBMaske(True)

    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        If DGridDB.SelectedRows.Count = 0 Then Exit Sub

        'Wenn eine markierte Zeile keinen Wert in MNr hat, soll eine Meldung erscheinen und
        'Deletefunktion ausgesetzt werden.20170207
        If DGridDB.SelectedRows(0).Cells(0).Value Is DBNull.Value Then
            MessageBox.Show("Wegen fehlender MNr nicht möglich.", "Zeile löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If DataGridView_SelRowsDelete(DGridDB, True, TableName) Then
            Me.Text = TableName
        End If

        myfrmMain_Start.SetStatusbar(True)

    End Sub


    Private Sub myOK_MyClick() Handles myOK.MyClick

        'wenn die buttonroutine angehalten wird, bleibt die routine im 
        'loop, egal, ob messagebox ausgeführt wird oder nicht.
        AdapterUpdate(True)
        LastUpdate = Date.Now

    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick

        ' Widths are stored before the connection is closed.
        ColWidthToDB()

        If Not GloServerSelected Then
            OleDbConn.Close()
        End If
        'Wenn datenbank file ro oder file locked ist, wird kein logeintrag gemacht
        'gloadoconn existiert in DBread nach erstcall
        If Not GloDBFileRO Then
            'Am Ende wird das Logbuch bereinigt.
            Dim delquery As String
            ' K entries newer than LastUpdate are deleted. These are the cell changes logged since
            ' the last fill or OK. The deletion runs only for Access, not for the server.
            delquery = "(Art='K' AND Datum > " & DBDateToDBaseNorm(CStr(LastUpdate), False) & ");"
            If Not GloServerSelected Then GloADOConn.Execute("DELETE FROM Logbuch WHERE " & delquery)
        End If

        Me.Close()

    End Sub

    Private Sub btnQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuery.Click

        ' After a custom query, the selection is set to reference value 4, which RowEnter treats
        ' specially.
        If MGQueryStart(TableName) Then
            MyQSelection.MyTable = TableName
            MyQSelection.MyRefValue = 4
            AdapterFill()
        End If

    End Sub

    ''' <summary>
    ''' This is set by any width change, including the autosize buttons and width assignments in
    ''' code.
    ''' </summary>
    Private Sub DGridDB_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles DGridDB.ColumnWidthChanged

        'Wenn neu angezeigt wird darf nur wenn eine neu Anzeige stattgefunden hat, die Spaltenbreite korrigiert werden.
        ColumnWidthChanged = True

    End Sub

    Private Sub DGridDB_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DGridDB.DataError
        ' ErrorCancel records whether the user chose Cancel; the grid does not rethrow the error.
        ErrorCancel = MessageBox.Show(e.Exception.Message, "Datenfehler", MessageBoxButtons.OKCancel, MessageBoxIcon.Error) = DialogResult.Cancel
    End Sub

    Private Sub DGridDB_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DGridDB.RowEnter
        'RowEnter wird hier nur für RSetIsNew benötigt
        If MyQSelection.MyRefValue = 4 Then Exit Sub

        If DGridDB.Item(GridKFlds(KF_NAC), e.RowIndex).Value Is DBNull.Value Then
            RSetIsNew = True
        ElseIf DGridDB.Item(GridKFlds(KF_NAC), e.RowIndex).Value = "* NEU *" Then
            RSetIsNew = True
        Else
            RSetIsNew = False
        End If

    End Sub

    Private Sub DGridDB_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DGridDB.RowLeave
        ' New rows get a single N entry when the row is left. Their cell edits get no K entry,
        ' because CellEndEdit skips them.
        If RSetIsNew Then
            Dim K As String = ""
            K = K & DGridDB.Item(GridKFlds(KF_NAC), e.RowIndex).Value & ", " & DGridDB.Item(GridKFlds(KF_VOR), e.RowIndex).Value
            LogbuchWrite(TableName, "N", CInt(DGridDB.Item(0, e.RowIndex).Value), K, "", "", "")
        End If
    End Sub

    Private Sub DGridDB_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DGridDB.CellBeginEdit
        'Den aktuellen Wert speichern, weil der e.Value im onCellEndEdit bereits geändert ist

        CellValueOld = CStr("" & DGridDB.Item(e.ColumnIndex, e.RowIndex).Value)

    End Sub

    Private Sub DGridDB_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DGridDB.CellEndEdit
        myOK.Enabled = True
        If Not RSetIsNew Then

            Dim K As String = ""
            K = K & DGridDB.Item(GridKFlds(KF_NAC), e.RowIndex).Value & ", " & DGridDB.Item(GridKFlds(KF_VOR), e.RowIndex).Value
            LogbuchWrite(TableName, "K", CInt(DGridDB.Item(0, e.RowIndex).Value), K, DGridDB.Columns(e.ColumnIndex).HeaderText, CellValueOld, CStr("" & DGridDB.Item(e.ColumnIndex, e.RowIndex).Value))

            CellValueOld = ""
        End If

    End Sub

    Private Sub dgridDB_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGridDB.ColumnHeaderMouseClick
        'Wenn keine Spalten fixiert sind wird die Kopfzeile bei sort-Click korrigiert.
        Dim Koli As Short
        If chFreeze.Checked Then
            ' Freezing a column also freezes every column to its left; sorting is then enabled
            ' again.
            DGridDB.Columns(e.ColumnIndex).Frozen = True
            For Koli = 0 To DGridDB.Columns.Count - 1
                DGridDB.Columns(Koli).SortMode = DataGridViewColumnSortMode.Automatic
            Next
        Else
            ' A header click re-sorts the grid, so the query's sort description is cut off. If
            ' "Sortierung:" starts at position 30, the first 29 characters remain.
            Koli = CShort(InStr(LaHeadline1.Text, "Sortierung:", CompareMethod.Binary))
            If Koli > 0 Then LaHeadline1.Text = Strings.Left(LaHeadline1.Text, Koli - 1)
        End If
    End Sub

    Private Sub DGridDB_DoubleClick(sender As Object, e As EventArgs) Handles DGridDB.DoubleClick
        '20170510
        If ColCount > 127 Then MessageBox.Show("Bei mehr als 127 Datenfeldern ist eine Korrektur in der Tabelle nicht möglich.", "Datenfeld ändern", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub DGridDB_RowHeaderMouseDoubleClick1(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DGridDB.RowHeaderMouseDoubleClick
        ShowDBMaske(False)
    End Sub

    Public Sub ShowDBMaske(UDate As Boolean)

        Dim GridRowNum As Integer
        Dim SelMitNum As Integer

        ' Exactly one selected row is required, and its column 0 must hold the key.
        If DGridDB.SelectedRows.Count <> 1 Then Exit Sub

        'Wenn eine markierte Zeile keinen Wert in MNr hat, soll eine Meldung erscheinen und
        'Dbmaskestart für diese Zeile ausgesetzt werden. 20170207
        If DGridDB.SelectedRows(0).Cells(0).Value Is DBNull.Value Then
            MessageBox.Show("Wegen fehlender MNr nicht möglich.", "Eingabemaske anzeigen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        'Adresszeile des Grids (wo liegt der Cursor?) temporär speichern
        GridRowNum = DGridDB.SelectedRows(0).Cells(0).RowIndex

        'MitgliedNummer aus der markierten Zeile suchen
        SelMitNum = CInt(DGridDB.SelectedRows(0).Cells(0).Value)

        'Eingabemaske einer Mitgliedsnummer (Datensatz) aufrufen
        If checkBelege.Checked Then
            Dim FrmAnl As New frmAnlagen
            FrmAnl.Start(SelMitNum, TableName)
        Else
            DBMaskeStart(True, MyQSelection.MyRefValue, UDate, SelMitNum, TableName)
        End If


        DGridDB.ClearSelection()
        ' Ausnahme
        On Error Resume Next
        DGridDB.Rows(GridRowNum).Selected = True
        RowCounter()

    End Sub

    Private Sub RowCounter()

        'Zählt die Zeilen, im Grid sichtbar

        RowCount = MyDataSet.Tables(TableName).Rows.Count

        laHeadline2.Text = "Anzahl der angezeigten " & TableName & ": " & CStr(RowCount)

        ' The reference date is shown only when it differs from today's date in database form.
        If GloRefDateAccess <> DBDateToDBaseNorm(CStr(Today), False) Then
            laHeadline2.Text = laHeadline2.Text & Space(10) & "Referenzdatum: " & DBAccessDateToDatum(GloRefDateAccess)
        End If

        If StoredQueryName <> "" Then
            laHeadline2.Text = laHeadline2.Text & Space(20) & "Name der Abfrage: " & StoredQueryName
        End If

    End Sub

    Private Sub ColWidthToDB()

        'Neue Anzeigebreite für eine Spalte wird in KennzName = "ColWidth speichern
        Dim rst As New ADODB.Recordset

        'Wenn die Tabelle im viewmodus ist oder carewert auf 2 steht, wird nur readmodus ausgeführt.20180511
        If GloDBFileRO Then Exit Sub
        'Wenn keine Veränderung durchgeführt wurde soll auch nicht geschrieben werden
        If Not ColumnWidthChanged Then Exit Sub

        ' Parameter rows in ID order map to grid columns by position. Missing rows are appended,
        ' and field 0 gets the column index.
        DBOpenADODBRecordSet(False, GloADOConn, rst, "SELECT * FROM " & ParaTable & " ORDER BY ID", False)
        If Not rst.EOF Then rst.MoveFirst()

        Dim I As Short

        For I = 0 To ColCount - 1

            If rst.EOF Then
                rst.AddNew()
            End If
            rst.Fields(0).Value = I
            rst.Fields("ColWidth").Value = DGridDB.Columns(I).Width
            rst.Update()

            rst.MoveNext()

        Next

        rst.Close()
        ColumnWidthChanged = False

    End Sub

    Private Sub ColWidthToGrid(Delta As Short)

        'Wenn delta gefüllt ist wird die Breite um delta geändert
        'Durch delta = 0 wird die gespeicherte Breite angezeigt
        Dim rst As New ADODB.Recordset
        Dim KoLi As Short

        'Anzahl der Einträge in der Datenbank muss (sollte) mit Columnanzahl übereinstimmen.
        DBOpenADODBRecordSet(False, GloADOConn, rst, "SELECT * FROM " & ParaTable & " ORDER BY ID", False)
        ' With fewer stored rows than columns, every column is autosized, and the stored ReadOnly
        ' and Hide flags are not applied.
        If rst.RecordCount < ColCount Then
            ColWidthAutoSize()
        Else

            'von 0 bis sichtbare spaltenanzahl
            For KoLi = 0 To ColCount - 1

                With DGridDB.Columns(KoLi)

                    'delta fehlt wenn ein button gedrückt wird
                    If Delta <> 0 Then
                        ' Widths do not go below 0. For example, width 3 with Delta -4 becomes 0.
                        If .Width + Delta < 0 Then
                            .Width = 0
                        Else
                            .Width += Delta
                        End If


                    Else
                        ' A missing stored width is taken from autosizing and written back.
                        If rst.Fields("ColWidth").Value Is DBNull.Value Then
                            DGridDB.AutoResizeColumn(KoLi)
                            rst.Fields("ColWidth").Value = .Width
                            rst.Update()
                        End If
                        .Width = CInt(rst.Fields("ColWidth").Value)

                    End If

                    ' Columns that are already read-only (key, computed, or more than 127 columns)
                    ' stay read-only whatever is stored.
                    If .ReadOnly Then
                        'Nix
                    Else
                        If rst.Fields("ReadOnly").Value Is DBNull.Value Then
                            .ReadOnly = False
                        Else
                            .ReadOnly = CBool(rst.Fields("ReadOnly").Value)
                        End If
                    End If

                    If rst.Fields("Hide").Value Is DBNull.Value Then
                        .Visible = True
                    Else
                        .Visible = Not rst.Fields("Hide").Value
                    End If

                    rst.MoveNext()

                End With

            Next
        End If

        rst.Close()
        ' Width assignments above raise ColumnWidthChanged, so the flag is reset. As a result,
        ' widths set by the wider and narrower buttons are written on close only if another width
        ' change follows.
        ColumnWidthChanged = False

    End Sub

    Private Sub ColWidthAutoSize()

        DGridDB.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)

    End Sub

    Private Sub btnColWiCont_Click(sender As Object, e As EventArgs) Handles btnColWiCont.Click

        DGridDB.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCellsExceptHeader)

    End Sub

    Private Sub btnColWiHead_Click(sender As Object, e As EventArgs) Handles btnColWiHead.Click

        ColWidthAutoSize()

    End Sub

    Private Sub btnColWiStored_Click(sender As Object, e As EventArgs) Handles btnColWiStored.Click

        ColWidthToGrid(0)

    End Sub

    Private Sub btnSchmaler_Click(sender As Object, e As EventArgs) Handles btnSchmaler.Click

        ColWidthToGrid(-4)

    End Sub

    Private Sub btnBreiter_Click(sender As Object, e As EventArgs) Handles btnBreiter.Click

        ColWidthToGrid(4)

    End Sub

    'Neuen Inhalt für Felder, angezeigt in einer Spalte definieren
    Private Sub btnColVal_Click(sender As Object, e As EventArgs) Handles btnColVal.Click

        ' Only the first row's key is checked.
        If DGridDB(0, 0).Value Is DBNull.Value Then
            MessageBox.Show("Wegen fehlender MNr nicht möglich.", "Neuer Spalteninhalt", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim FrmMy As New frmMG_ColVal

        If GloServerSelected Then
            ' The column-value form receives the current select statement and reruns it itself.
            FrmMy.Start(MySqlAdapter.SelectCommand.CommandText, KEYFIELDNAMES(KF_NAC))
        Else
            FrmMy.Start(OleDbAdapter.SelectCommand.CommandText, KEYFIELDNAMES(KF_NAC))
        End If
    End Sub

End Class
