''' <summary>
''' Edits one record at a time of the Mitglieder or Gruppen table through an ADODB recordset,
''' building a label and a MyTextbox for every table column at runtime, plus a drop-down list for
''' each column that has entries in the combo text table. Start sets the table-dependent names and
''' calls OpenRecordsetIntern, which opens the recordset, lays out the fields once through
''' SetFieldPositions and fills them through SetFieldValues. The scroll bar, the letter keys and the
''' text box navigation events then move AbsolutePosition and refill the fields. An edited field is
''' remembered in LastFNum and written back by FieldUpdate when it loses focus or the record
''' changes, with a log entry. Layout and color changes from dragging, resizing or the color dialog
''' are saved to the parameter table by FieldPosToRSet when the form is cancelled. Start must run
''' first, because it creates adoRSet, which nearly every other member reads.
''' </summary>
Public Class frmMG_Maske

    ''' <summary>
    ''' Set when typing begins in a record and after a paste or delete. Cleared when another record
    ''' is shown by scrolling or letter search. MyKeyPress switches btnCancel to "OK" only while
    ''' this is false.
    ''' </summary>
    Private RSetChanged As Boolean
    ''' <summary>
    ''' Recordset of the current selection. OpenRecordsetIntern replaces it on each new query, and
    ''' its current row is the record shown in the text boxes.
    ''' </summary>
    Private adoRSet As ADODB.Recordset
    ''' <summary>
    ''' Value of field 0 of the record marked with btnCopy. btnPaste reads that row's other columns
    ''' from the table.
    ''' </summary>
    Private CopyMNr As Short
    ''' <summary>
    ''' Used from index 1, so element 0 stays empty. Each combo's Tag holds its field number, and
    ''' that field's TBox Tag holds the combo index.
    ''' </summary>
    Private CoBox() As System.Windows.Forms.ComboBox   'Parameter getrennt, da in Maske auch Co-Controls vorkommen
    Private TableName As String = ""                   'Name der Tabelle, deren Daten in der Maske bearbeitet werden.
    ''' <summary>
    ''' Table whose rows, selected by Datenfeld = field number and ordered by Folge, fill the
    ''' drop-down lists in SetFieldPositions.
    ''' </summary>
    Private ComboTable As String = ""
    ''' <summary>
    ''' Name of the key column, used in Find, DELETE and UPDATE statements. Field 0 of the recordset
    ''' is read as its value throughout the form.
    ''' </summary>
    Private PKey As String = ""
    ''' <summary>
    ''' Table of the stored layout, read in ID order with one row per field. It holds Left, Top,
    ''' Width, Height, FontColor, BackColor, Fontbold, ReadOnly and Hide.
    ''' </summary>
    Private ParaTable As String = ""
    ''' <summary>
    ''' Start switches this to GloKeyFBz for Gruppen. Each entry, indexed by a KF_ constant, is a
    ''' field number in the recordset. The checks below treat values of 0 or less, or -1 for KF_STD,
    ''' as "field not present".
    ''' </summary>
    Private MaskKFlds() As Short = GloKeyF 'Bezeichung in Tabelle für die oben deklarierte Verwendung
    Private GloQuery As String = GloMiQuery
    Private GloFvQuery As String = GloMiFvQuery
    ''' <summary>
    ''' While true, MyKeyPress ignores the change events the text boxes raise as SetFieldValues
    ''' writes into them, so filling a record never marks it as edited.
    ''' </summary>
    Private FirstText As Boolean 'Wird beim Füllen der Textboxen gesetzt.
    Private FieldsAreSet As Boolean 'Flag, um zu verhindern, dass setfieldpositions mehfach ausgeführt wird
    ''' <summary>
    ''' Read by SetFieldRO for the text boxes and combos, and by ShowPicInTBox, which shows pictures
    ''' only while this is true.
    ''' </summary>
    Private TBoxRO As Boolean = True  'Gibt an, daß die Textboxen nicht beschreibbar sind.
    ''' <summary>
    ''' Set by SetFieldValues when MaskKFlds(KF_NAC) is null or "* NEU *". FieldUpdate then writes
    ''' no change log, only the "N" entry.
    ''' </summary>
    Private RSetIsNew As Boolean  'Gibt an, daß der aktuelle Datensatz ein neu angelegter ist.
    ''' <summary>
    ''' Set by automatic ordering, label drags and text box resizing. Together with FColorChanged it
    ''' makes CancelClicked close rather than hide the form, and FieldPosToRSet offer to save.
    ''' </summary>
    Private FPosChanged As Boolean  'Verschiebung der Felder wurde geändert
    ''' <summary>
    ''' Set after an accepted color dialog. It has the same effect on CancelClicked and
    ''' FieldPosToRSet as FPosChanged.
    ''' </summary>
    Private FColorChanged As Boolean  'Farbe der Felder wurde geändert
    'Arrays mit Feldern
    Private TBox() As MyTextbox
    ''' <summary>
    ''' Labels paired with TBox by the same index. Each label shows the column name, which
    ''' DBIsKeyField and the color rules read back.
    ''' </summary>
    Private Label() As Label
    ''' <summary>
    ''' Mouse X inside the label at MouseDown. Label_MouseMoved subtracts it, so the label keeps its
    ''' grab point while it is dragged.
    ''' </summary>
    Private LaXOffs As Short
    Private PicDir As String          'Verzeichnis, in dem die Bilder liegen.
    ''' <summary>
    ''' Field 0 of the record last shown. The tabs read it, and OpenRecordsetIntern reopens at it
    ''' after a new selection or a delete.
    ''' </summary>
    Private LastMNr As Integer
    ''' <summary>
    ''' Number of the field with an edit not yet written, or -1 when nothing is pending. FieldUpdate
    ''' writes only this one field.
    ''' </summary>
    Private LastFNum As Short
    ''' <summary>
    ''' Field currently shown as a picture. 0 means none, since SetFieldValues never shows field 0
    ''' as a picture.
    ''' </summary>
    Private LastPicFNum As Short
    Private ActFieldNr As Short       'Feldnummer des angeklickten Labels


    ''' <summary>
    ''' RunFktnsOnRecord recomputes fields before they are shown. FunctionOfField returns text for a
    ''' computed field, which SetFieldRO then locks. The default member tells FieldUpdate whether
    ''' changing a field requires a refill.
    ''' </summary>
    Private MyFunctions As New clsFunktionen                  'Objekt mit Funktionen auf Felder

    ''' <summary>
    ''' Load runs when Start shows the form, so TableName is already set and the location key
    ''' matches the one CancelClicked stores.
    ''' </summary>
    Private Sub FrmMG_Maske_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetHelpTopic(Me, "MenuMitglieder_Maske")
        Dim TB As New ToolTip
        TB.SetToolTip(btnFldOrder, "Alle Felder automatisch anordnen")
        TB.SetToolTip(btnZählerstände, "Alle Zählerstände und Abrechnungen anzeigen")
        TB.SetToolTip(btnCopy, "Aktuellen Datensatz markieren")
        TB.SetToolTip(btnPaste, "Aktuellen Datensatz mit dem markierten Datensatz überschreiben")
        TB.SetToolTip(btnColor, "Text- und Hintergrundfarben festlegen.")
        TB.SetToolTip(scrollRecordSet, "Blättern funktioniert auch mit Anfangsbuchstaben und Pfeiltasten.")
        TB.SetToolTip(btnBeleg, "Dem Mitglied Dokumente zuordnen")
        TB.SetToolTip(chUpdate, "... für die Eingabe von Daten")

        OptionGetLocation(Me, "Maske" & TableName)
        SetControlFont(Me)
    End Sub

    ''' <summary>
    ''' Esc cancels the form. Otherwise a letter jumps to a record by the first letter of
    ''' MaskKFlds(KF_NAC), stepping one record at a time from the current one. Example with ALT,
    ''' BAUER, MEIER, ZANDER and the cursor on ALT: pressing M steps forward, because "ALT" &lt;
    ''' "M", and stops at MEIER, the first name above "M".
    ''' </summary>
    Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        'Zum raschen Blättern durch den Abfragesatz
        Dim Schritt As Short
        Dim RecNr As Short
        Dim RecMax As Short

        ' Character code 27 is Esc. It runs the same path as the cancel button, which saves the
        ' layout and closes or hides the form.
        If Asc(e.KeyChar) = 27 Then    'Esc 
            CancelClicked()

        ElseIf adoRSet.RecordCount >= 3 Then

            ' Letter search works only while the first tab is visible and the mask is locked. It
            ' is also off for reference values above 3, the value btnQuery sets for a user query.
            If TabControl1.TabPages.Item(0).Visible AndAlso Not (chUpdate.Checked Or MyQSelection.MyRefValue > 3) Then

                Dim KeyChar As String
                KeyChar = UCase(e.KeyChar)
                Dim i As Short
                i = Asc(KeyChar)
                RecMax = adoRSet.RecordCount

                If i >= Asc("A") And i <= Asc("Z") Then
                    RecNr = adoRSet.AbsolutePosition
                    ' The direction follows the current name: below the letter searches forward,
                    ' otherwise backward.
                    If UCase(adoRSet.Fields.Item(MaskKFlds(KF_NAC)).Value) < KeyChar Then
                        Schritt = 1
                    Else
                        Schritt = -1
                    End If

                    Do
                        RecNr = RecNr + Schritt
                        ' Position RecMax is visited too; the loop ends when the counter reaches
                        ' 0 or RecMax.
                        If RecNr > 0 And RecNr <= RecMax Then
                            adoRSet.AbsolutePosition = RecNr
                            If (Schritt = 1) And (UCase(adoRSet.Fields.Item(MaskKFlds(KF_NAC)).Value) > KeyChar) Then
                                Exit Do
                            ElseIf (Schritt = -1) And (UCase(adoRSet.Fields.Item(MaskKFlds(KF_NAC)).Value) < KeyChar) Then
                                ' The backward search stops on the first name below the letter,
                                ' one record before the target, so the cursor moves forward by
                                ' one.
                                adoRSet.AbsolutePosition += 1
                                Exit Do
                            End If
                        End If
                    Loop Until (RecNr <= 0) Or (RecNr >= RecMax)

                    ' The record is shown without calling FieldUpdate, so any pending edit stays
                    ' in LastFNum until SetFieldValues resets it to -1.
                    SetFieldValues()
                    RSetChanged = False
                    scrollRecordSet.Value = adoRSet.AbsolutePosition

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Closes the recordset and replaces the global form variable for this table with a new,
    ''' unshown instance. The next opening therefore builds fields and layout again from the stored
    ''' parameters.
    ''' </summary>
    Private Sub frmEingabeMaske_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        adoRSet.Close()
        If TableName = "Gruppen" Then
            myfrmBZ_Maske = New frmMG_Maske()
        Else
            myfrmDB_Maske = New frmMG_Maske()
        End If

    End Sub
    ''' <summary>
    ''' Keeps the window at least 500 × 300 pixels whenever it is resized.
    ''' </summary>
    Private Sub frmDB_Maske_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Me.Width < 500 Then Me.Width = 500
        If Me.Height < 300 Then Me.Height = 300
    End Sub

    ''' <summary>
    ''' Dialog chooses a modal window. RefValue chooses the selection query through
    ''' GetMGSelectedQuery and is stored in MyQSelection. Update starts in edit mode, and MNr is the
    ''' key value of the record shown first. For a TabName other than Mitglieder or Gruppen, the
    ''' combo, key and parameter table names stay empty.
    ''' </summary>
    Friend Sub Start(ByVal Dialog As Boolean, ByVal RefValue As Short, ByVal Update As Boolean, ByVal MNr As Integer, Optional ByVal TabName As String = "Mitglieder")
        Dim SQL As String

        TableName = TabName
        If TableName = "Mitglieder" Then
            ComboTable = "Combotexte"
            PKey = "MNr"
            ParaTable = "MitgliedParameter"
            MyDatagridLogbuch.MyTableName = "Logbuch"
            MyDatagridNotizen.MyTableName = "Notizen"
        End If
        If TableName = "Gruppen" Then           '    TableName in Maske = Tabelle, in der die Daten liegen
            ComboTable = "GruppeCombotexte"
            ' Gruppen uses its own key field map, so every MaskKFlds(KF_...) below points into the
            ' group table.
            MaskKFlds = GloKeyFBz
            PKey = "GNr"
            ParaTable = "GruppeParameter"
            MyDatagridLogbuch.MyTableName = "GruppeLogbuch"
            MyDatagridNotizen.MyTableName = "GruppeNotizen"
            btnBeleg.Visible = False
            btnZählerstände.Visible = False
        End If
        SQL = GetMGSelectedQuery(RefValue, True, TableName)
        PicDir = PathNameLong(OptionGet("Ordner_Bilder"))

        ' With a KF_BIL field configured, SetFieldValues shows that field as a picture on every
        ' refill.
        If MaskKFlds(KF_BIL) > 0 Then LastPicFNum = MaskKFlds(KF_BIL)
        'Textboxen und Recordset für die Maske erzeugen
        OpenRecordsetIntern(SQL, MNr)

        ' With an empty selection a new record is added at once through NewRecord.
        If adoRSet.RecordCount = 0 Then
            MessageBox.Show("Kein Mitglied gefunden!", "Eingabemaske öffnen", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            NewRecord()
        ElseIf (adoRSet.RecordCount > 0) And adoRSet.EOF Then
            MessageBox.Show(PKey & ": " & MNr & " existiert nicht!", "Eingabemaske öffnen", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            BringToFront()
            ' Setting Checked raises CheckedChanged, which sets TBoxRO, the button states and the
            ' read-only state of the fields.
            chUpdate.Checked = Update
            'Teile des Fensters deaktivieren
            btnZählerstände.Visible = (InStr(GloDatenbankart, "Z") > 0)
            chUpdate.Enabled = Not GloDBFileRO
            btnBeleg.Enabled = Not GloDBFileRO

            MyQSelection.MyTable = TableName
            MyQSelection.MyRefValue = RefValue

            'Elemente der Maske anzeigen
            On Error Resume Next
            ' An already visible form only comes to the front and takes the new record and mode.
            If Not Visible Then
                If Dialog Then
                    'Wieder Modal: CW damit unter Access & in einzelnen Installationen geht
                    ShowDialog()
                Else
                    Show()
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Opens the selection, places the cursor on the record whose key equals MNr, and refreshes
    ''' fields and scroll bar. The field boxes are mapped by column index to "SELECT * FROM" the
    ''' table, so a query that selects named columns is rejected. For example, "SELECT MNr, Name
    ''' FROM Mitglieder" only shows the message.
    ''' </summary>
    Private Sub OpenRecordsetIntern(ByVal SQL As String, Optional ByVal MNr As Integer = 0)
        LaHeadline.Text = GetQueryMG_Analyse(SQL, False)
        SQL = QueryReplaceRefdate(SQL)
        If InStr(SQL, "*") = 0 Then
            MessageBox.Show(GetQueryPart(SQL, "S") & vbCrLf & vbCrLf & "Es lassen sich nur alle Datenfelder anzeigen.", "Anzeige nicht möglich", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        adoRSet = New ADODB.Recordset
        DBOpenADODBRecordSet(False, GloADOConn, adoRSet, SQL, False)

        If adoRSet.RecordCount > 0 Then
            'Wichtig: Wenn leere Datensätze: recordcount=> 1 & keine Fields()
            adoRSet.MoveFirst()
            ' The key is compared as a quoted string. When no record matches, for example MNr 0
            ' from btnQuery, Find leaves EOF and the first record is shown.
            If MNr >= 0 Then adoRSet.Find(PKey & " = '" & CStr(MNr) & "'")
            If adoRSet.EOF Then adoRSet.MoveFirst()
        End If
        ' SetFieldPositions builds the controls only on the first call, because FieldsAreSet is
        ' then true. Later selections only refill values and the scroll bar.
        SetFieldPositions(False)
        SetFieldValues()
        SetScroll()
    End Sub

    ''' <summary>
    ''' Requeries the open selection and refills the fields without rebuilding the layout. Friend,
    ''' so other forms can refresh the mask after they change data.
    ''' </summary>
    Friend Sub RequeryFieldValues()
        adoRSet.Requery()
        SetFieldValues()
    End Sub

    Private Sub btnCancel_MyClick() Handles btnCancel.MyClick

        CancelClicked()
    End Sub
    ''' <summary>
    ''' FieldPosToRSet asks whether to save layout changes, then the window location is stored.
    ''' Grafik "OK" means a value was written, so the data grid is refreshed. Closing runs the
    ''' Closed handler, which swaps in a new instance that rebuilds from the saved layout. Hiding
    ''' keeps this instance and its recordset for reuse.
    ''' </summary>
    Private Sub CancelClicked()
        FieldPosToRSet()
        OptionPutLocation(Me, "Maske" & TableName)
        If (btnCancel.Grafik = "OK") And (myfrmDB_DataGrid IsNot Nothing) Then
            myfrmDB_DataGrid.AdapterFill()
        End If
        If FPosChanged Or FColorChanged Or (btnCancel.Grafik = "OK") Then
            Me.Close()
        Else
            Me.Hide()
        End If
    End Sub

    ' CheckedChanged: Mono raises no CheckStateChanged when Start sets Checked.
    Private Sub chUpdate_CheckStateChanged(sender As Object, e As EventArgs) Handles chUpdate.CheckedChanged

        If chUpdate.Checked Then
            chUpdate.BackColor = SystemColors.ControlLightLight
            btnNew.BackColor = SystemColors.ControlDarkDark
            btnDelete.BackColor = SystemColors.ControlDarkDark
            If adoRSet.RecordCount = 0 Then
                btnDelete.Enabled = False
                TBoxRO = True
            Else
                btnDelete.Enabled = True
                TBoxRO = False
            End If
            chUpdate.Text = "sperren"
        Else
            btnDelete.Enabled = False
            chUpdate.BackColor = SystemColors.Control
            btnDelete.BackColor = SystemColors.Control
            btnNew.BackColor = SystemColors.Control
            TBoxRO = True
            chUpdate.Text = "freigeben"
        End If
        btnNew.Enabled = chUpdate.Checked

        If (Not chUpdate.Checked) And (myfrmDB_DataGrid IsNot Nothing) Then
            myfrmDB_DataGrid.AdapterFill()
        End If
        SetFieldRO()
        btnCopy.Enabled = chUpdate.Checked
    End Sub
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        NewRecord()
    End Sub
    ''' <summary>
    ''' Appends a record with the next key value from GetNextGMNr, using the group numbering for
    ''' Gruppen. It stores today's date in MaskKFlds(KF_EIN) and the marker "* NEU *" in
    ''' MaskKFlds(KF_NAC). SetFieldValues and btnPaste recognise a new record by that marker. The
    ''' boxes are then unlocked for input.
    ''' </summary>
    Private Sub NewRecord()
        'Neuen Satz anlegen & ID ermitteln
        adoRSet.AddNew()
        adoRSet.Fields(0).Value = GetNextGMNr(GloADOConn, (TableName = "Gruppen"))
        adoRSet.Fields(MaskKFlds(KF_EIN)).Value = Today
        adoRSet.Fields(MaskKFlds(KF_NAC)).Value = "* NEU *"
        ' The record is saved and requeried before it is shown, so the scroll bar count and the
        ' key from GetNextGMNr come from the stored row.
        adoRSet.Update()
        adoRSet.Requery()
        SetScroll()
        SetFieldValues()
        btnCancel.Grafik = "CL"
        TBoxRO = False
        SetFieldRO()
    End Sub

    ''' <summary>
    ''' After confirmation, which shows MaskKFlds(KF_VOR) and MaskKFlds(KF_NAC), the deletion is
    ''' logged as "D". Related rows are removed by DBRelationDeleteMitglied, and the record is
    ''' deleted by key. The mask then shows the record before the deleted one.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim MNr As Integer
        Dim arg As String = "" & adoRSet.Fields.Item(MaskKFlds(KF_NAC)).Value
        Dim arg2 As String = "" & adoRSet.Fields.Item(MaskKFlds(KF_VOR)).Value

        If MessageBox.Show("Wollen Sie wirklich" & vbCrLf & vbCrLf & arg2 & " " & arg & vbCrLf & vbCrLf & "löschen?", "Datensatz löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            MNr = adoRSet.Fields(0).Value
            LogbuchWrite(TableName, "D", MNr, arg & ", " & arg2, "", "", "")
            DBRelationDeleteMitglied(MNr)   'in Relationen löschen, relationen im Log speichern, Mitgliedsdatensatz löschen
            DBRelationDeleteMitgliedShowMessage()
            Dim AbsPos As Integer
            ' Deleting at position 5 shows position 4. At position 1, 0 is raised to 1, which
            ' shows the record that moved up into the first place.
            AbsPos = adoRSet.AbsolutePosition - 1
            If AbsPos = 0 Then AbsPos = 1
            GloADOConn.Execute("DELETE FROM " & TableName & " WHERE " & PKey & "=" & CStr(MNr))
            adoRSet.Requery()
            RSetChanged = True

            ' When the selection is now empty, the mask reopens with the base selection of
            ' reference value 0. LastMNr still holds the deleted key, so Find fails and the first
            ' record is shown.
            If adoRSet.BOF Or adoRSet.EOF Then
                MyQSelection.MyRefValue = 0
                OpenRecordsetIntern(GetMGSelectedQuery(0, True, TableName), LastMNr)
            Else
                adoRSet.AbsolutePosition = AbsPos
                SetFieldValues()
                SetScroll()
            End If
            myfrmMain_Start.SetStatusbar(True)
        End If

    End Sub

    ''' <summary>
    ''' MGQueryStart returns true when the user defined a query. Reference value 4 marks a user
    ''' query, which turns off letter search, and key 0 opens on the first record.
    ''' </summary>
    Private Sub btnQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuery.Click

        If MGQueryStart(TableName) Then
            MyQSelection.MyTable = TableName
            MyQSelection.MyRefValue = 4
            OpenRecordsetIntern(GetMGSelectedQuery(MyQSelection.MyRefValue, True, TableName), 0)
        End If

    End Sub

    ''' <summary>
    ''' Only remembers the key of the current record. Paste later copies that record's other columns
    ''' into whichever record is current.
    ''' </summary>
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click

        CopyMNr = adoRSet.Fields(0).Value
        btnPaste.Enabled = True

    End Sub
    ''' <summary>
    ''' Copies every column except field 0, the key, from the record marked by btnCopy into the
    ''' current record. A record still marked "* NEU *" is overwritten without asking. Any other
    ''' record needs a confirmation whose default button is No. Grafik "OK" makes CancelClicked
    ''' refresh the grid and close.
    ''' </summary>
    Private Sub btnPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPaste.Click
        Dim FNum As Short
        Dim adoToRSet As New ADODB.Recordset
        If (Not (adoRSet.Fields.Item(MaskKFlds(KF_NAC)).Value <> "* NEU *")) OrElse (MessageBox.Show("Die Daten von MNr: " & adoRSet.Fields(0).Value & " werden mit" & vbCrLf & "den Daten von MNr: " & Str(CopyMNr) & " überschrieben." & vbCrLf & vbCrLf & "Wollen Sie das?", "Mitgliedsdaten kopieren", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.No) Then
            DBOpenADODBRecordSet(True, GloADOConn, adoToRSet, "SELECT * FROM " & TableName & " WHERE " & PKey & "=" & Str(CopyMNr), False)
            For FNum = 1 To adoRSet.Fields.Count - 1
                adoRSet.Fields(FNum).Value = adoToRSet.Fields(FNum).Value
            Next
            adoRSet.UpdateBatch()
            SetFieldValues()
            adoToRSet.Close()
            btnCancel.Grafik = "OK"
            RSetChanged = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the attachments form for field 0 of the current record and the current table.
    ''' </summary>
    Private Sub btnBeleg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBeleg.Click

        Dim myfrmAnlage As New frmAnlagen()
        myfrmAnlage.Start(adoRSet.Fields(0).Value, TableName)

    End Sub

    ''' <summary>
    ''' Moves to the record given by the scroll bar value, which runs from 1 up to the record count.
    ''' FieldUpdate runs first, so a pending edit is written to the record being left before the
    ''' cursor moves.
    ''' </summary>
    Private Sub scrollRecordSet_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles scrollRecordSet.ValueChanged
        'Behandelt Click oder Tastenanforderung blättern
        ' Mono raises ValueChanged already while InitializeComponent sets Minimum, before any record set.
        If adoRSet Is Nothing OrElse adoRSet.RecordCount = 0 Then Exit Sub
        FieldUpdate()
        adoRSet.AbsolutePosition = scrollRecordSet.Value
        ' The EOF and BOF checks put the cursor back on the last or first record when the position
        ' falls outside the set.
        If adoRSet.EOF Then adoRSet.MoveLast()
        If adoRSet.BOF Then adoRSet.MoveFirst()
        SetFieldValues()
        RSetChanged = False
    End Sub

    ''' <summary>
    ''' A WinForms scroll bar can only reach Maximum - LargeChange + 1, so Maximum is raised by
    ''' LargeChange - 1. Example: 30 records gives LargeChange 5 and Maximum 34, and the highest
    ''' reachable value is 30, the last record.
    ''' </summary>
    Private Sub SetScroll()
        Dim RecCount As Integer

        RecCount = adoRSet.RecordCount
        If RecCount > 0 Then
            If RecCount <= 10 Then
                scrollRecordSet.LargeChange = 1
            ElseIf RecCount <= 50 Then
                scrollRecordSet.LargeChange = 5
            Else
                scrollRecordSet.LargeChange = 10
            End If
            scrollRecordSet.SmallChange = 1
            scrollRecordSet.Maximum = adoRSet.RecordCount + scrollRecordSet.LargeChange - 1
            scrollRecordSet.Value = adoRSet.AbsolutePosition
        End If
        ' The title shows the record count and adds the reference date when it is not today.
        Me.Text = "Anzahl der angezeigten " & TableName & ": " & "" & adoRSet.RecordCount
        If GloRefDateAccess <> DBDateToDBaseNorm(CStr(Today), False) Then Me.Text += "    Referenzdatum: " & DBAccessDateToDatum(GloRefDateAccess)
        myfrmMain_Start.SetStatusbar(True)

    End Sub

    ''' <summary>
    ''' A new reference value from the selection control reopens the mask, staying on the current
    ''' record when it is still in the new selection.
    ''' </summary>
    Private Sub MyQSelection_MyRefChanged() Handles MyQSelection.MyRefChanged

        OpenRecordsetIntern(GetMGSelectedQuery(MyQSelection.MyRefValue, True, TableName), LastMNr)
    End Sub

    ''' <summary>
    ''' Clearing FieldsAreSet forces SetFieldPositions to rebuild every control with automatic
    ''' placement. The rebuilt layout is then offered for saving on close.
    ''' </summary>
    Private Sub btnFldOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFldOrder.Click

        Panel1.AutoScroll = False
        FieldsAreSet = False
        SetFieldPositions(True)
        SetFieldValues()

    End Sub
    Private Sub btnColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnColor.Click

        SetFieldColors()

    End Sub
    Private Sub Panel1_MouseEnter(sender As Object, e As EventArgs)
        Panel1.AutoScroll = True
    End Sub
    Private Sub btnZählerstände_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZählerstände.Click

        ' The meter list is called with a one-element key array holding field 0 of the current
        ' record and today's date.
        Dim myfrmZählerliste As New frmZähler_Abrechnungsliste
        Dim Mnrs(1) As Integer

        Mnrs(0) = adoRSet.Fields(0).Value
        myfrmZählerliste.Show()
        myfrmZählerliste.ShowAbrechnungsliste(1, Today, Mnrs)

    End Sub

    ''' <summary>
    ''' Builds one label and text box per table column, plus a combo for columns with combo texts.
    ''' NormPos true stacks them automatically; false places them from the stored rows of ParaTable.
    ''' It wires the drag, key, click and size events and focuses MaskKFlds(KF_NAC). Column types
    ''' give each box a width in characters and a MyFormat for input checking.
    ''' </summary>
    Private Sub SetFieldPositions(ByVal NormPos As Boolean)
        'NormPos=true: alle Felder untereinander
        Dim TempFieldSize As Integer
        Dim TempLaSize As Short
        Dim TempZeile As Short
        Dim LeftBoxEinzeilig As Boolean
        Dim TempReihe As Short
        Dim i As Short
        Dim fi As Short
        Dim TempBoxSize As System.Drawing.Size
        Dim TempWidth As Short
        Dim WriteBoxEinzeilig As Boolean
        Dim LaFont As System.Drawing.Font
        Dim TempDateType As String = ""
        Dim TempCoID As Short
        Dim TempFieldWidth As Short
        Dim FieldName As String
        Dim adoTempRSet As New ADODB.Recordset
        Dim adoTempRSet2 As New ADODB.Recordset   'für Felder
        Dim adoTempRSet3 As New ADODB.Recordset   'für Combos
        Dim SQL As String

        If FieldsAreSet Then Exit Sub
        'Momentan gesetzte Tabelle auslesen (noch geöffnet)
        SQL = "SELECT * FROM " & TableName
        ' The whole table is opened only for its column names and types. The column count fi sizes
        ' the arrays and the layout loop.
        DBOpenADODBRecordSet(True, GloADOConn, adoTempRSet, SQL, False)
        fi = adoTempRSet.Fields.Count

        ' Hides the controls of an earlier build, recognised by the name prefixes La, Te and Co,
        ' before new ones are created.
        For Each bo As Control In Panel1.Controls
            'Labels sind immer Textboxen oder Memos zugeordnet
            If (Strings.Left(bo.Name, 2) = "La") Or (Strings.Left(bo.Name, 2) = "Te") Or (Strings.Left(bo.Name, 2) = "Co") Then
                bo.Visible = False
            End If
        Next

        'Komplette Positionstabelle auslesen
        DBOpenADODBRecordSet(True, GloADOConn, adoTempRSet2, "Select * FROM " & ParaTable & " ORDER BY ID", False)

        'Mit NormPos: Wenn nicht alle neuen Felder Einträge haben
        If adoTempRSet2.RecordCount < fi Then
            'Neue Datenfelder in Tabelle eingefügt
            NormPos = True
        End If

        ' ReDim to fi gives fi + 1 elements. Only 0 to fi - 1 are filled, which is why later loops
        ' stop at UBound - 1.
        ReDim Label(fi)
        ReDim TBox(fi)
        For i = 0 To fi - 1
            FieldName = adoTempRSet.Fields.Item(i).Name
            ' The labels of MaskKFlds(KF_GNA) and MaskKFlds(KF_NAC) are bold, and their boxes take
            ' the bold setting from the label.
            If (i = MaskKFlds(KF_GNA)) Or (i = MaskKFlds(KF_NAC)) Then
                LaFont = GloFontBold
            Else
                LaFont = GloFontRegular
            End If
            Label(i) = New Label With {
                .Name = "La" & Str(i),
                .Font = LaFont,
                .Text = FieldName,
                .AutoSize = True,
                .ForeColor = System.Drawing.Color.White,
                .Parent = Panel1,
                .Cursor = Cursors.SizeAll
            }
            Label(i).Show()
            ' Maps the ADO column type to a width in characters and the MyFormat used for input
            ' checking. For an unknown type the error is reported and the width and format of the
            ' previous column stay in effect.
            Select Case adoTempRSet.Fields.Item(i).Type
                Case ADODB.DataTypeEnum.adSmallInt
                    TempFieldWidth = 6
                    TempDateType = "Integer"
                Case ADODB.DataTypeEnum.adInteger
                    TempFieldWidth = 11
                    TempDateType = "Integer"
                Case ADODB.DataTypeEnum.adSingle
                    TempFieldWidth = 11
                    TempDateType = "Decimal"
                Case ADODB.DataTypeEnum.adDouble
                    TempFieldWidth = 15
                    TempDateType = "Decimal"
                Case ADODB.DataTypeEnum.adCurrency
                    TempFieldWidth = 12
                    TempDateType = "Currency"
                Case ADODB.DataTypeEnum.adDate
                    TempFieldWidth = 10
                    TempDateType = "Date"
                Case ADODB.DataTypeEnum.adBoolean
                    TempFieldWidth = 4
                    TempDateType = "Boolean"
                Case ADODB.DataTypeEnum.adTinyInt
                    TempFieldWidth = 5
                    TempDateType = "Boolean"
                Case ADODB.DataTypeEnum.adUnsignedTinyInt
                    TempFieldWidth = 5
                    TempDateType = "Integer"
                Case ADODB.DataTypeEnum.adNumeric
                    TempFieldWidth = 12
                    TempDateType = "Currency"
                Case ADODB.DataTypeEnum.adDBDate
                    TempFieldWidth = 10
                    TempDateType = "Date"
                Case ADODB.DataTypeEnum.adDBTimeStamp
                    TempFieldWidth = 10
                    TempDateType = "Date"
                Case ADODB.DataTypeEnum.adLongVarWChar
                    TempFieldWidth = 32000
                    TempDateType = "Memo"
                Case ADODB.DataTypeEnum.adVarWChar
                    TempFieldWidth = adoTempRSet.Fields.Item(i).DefinedSize
                    TempDateType = ""
                Case ADODB.DataTypeEnum.adVarChar
                    TempFieldWidth = adoTempRSet.Fields.Item(i).DefinedSize
                    TempDateType = ""
                Case ADODB.DataTypeEnum.adLongVarChar
                    TempFieldWidth = 32000
                    TempDateType = "Memo"
                Case Else
                    ErrorHandler("Maske -> SetFieldPositions", "Unbekannter Feldtyp: " & adoTempRSet.Fields.Item(i).Type.ToString)
            End Select
            ' MaskKFlds(KF_BLZ) and MaskKFlds(KF_KON) get Integer format whatever their column
            ' type. SetFieldValues can later switch KF_KON to KontoCH.
            If (i = MaskKFlds(KF_BLZ)) Or (i = MaskKFlds(KF_KON)) Then
                TempDateType = "Integer"
            End If
            ' 8 pixels per character plus 40, capped at 400. Example: a text column of size 20
            ' gives 200 pixels, size 50 gives 440 and is capped to 400, and a memo of 32000 is
            ' capped as well.
            TempFieldSize = TempFieldWidth * 8 + 40  'Pixelbreite Textbox
            If TempFieldSize > 400 Then TempFieldSize = 400
            ' One row is the label height plus 1 pixel. Memos in automatic placement get three
            ' rows.
            TempReihe = Label(i).Height + 1

            'Textholen und anordnen
            If (NormPos = False) Then
                ' A layout row with a null Width switches to automatic placement, and that stays
                ' on for all later fields because NormPos is not reset.
                If adoTempRSet2.Fields.Item("Width").Value Is System.DBNull.Value Then
                    NormPos = True
                End If
            End If
            If NormPos Then
                If TempDateType = "Memo" Then TempReihe = TempReihe * 3
                TempBoxSize = New Size(TempFieldSize, TempReihe)
            Else
                'Reihe 1 Textgröße wählen, wenn fester Felder
                If (adoTempRSet2.Fields.Item("Height").Value > 1.5 * TempReihe) Then TempReihe = adoTempRSet2.Fields.Item("Height").Value
                TempWidth = Int((adoTempRSet2.Fields.Item("Width").Value / 5) + 0.5) * 5
                TempBoxSize = New Size(TempWidth, TempReihe)
            End If

            TBox(i) = New MyTextbox With {
                .Name = "Te" & Str(i),
                .MyText = "",
                .MyMultiline = True,
                .MySizable = True,
                .MyFormat = TempDateType,
                .Size = TempBoxSize,
                .MyFontBold = Label(i).Font.Bold
            }
            ' Automatic placement or a row without colors gets the default color scheme. Otherwise
            ' the stored colors, bold, read-only and hide values are applied, and a hidden field
            ' also hides its label.
            If NormPos Then
                SetFieldTaltaNoColors(i)
            ElseIf adoTempRSet2.Fields.Item("FontColor").Value Is System.DBNull.Value Or adoTempRSet2.Fields.Item("BackColor").Value Is System.DBNull.Value Then
                SetFieldTaltaNoColors(i)
            Else
                TBox(i).MyForeColor = System.Drawing.Color.FromArgb(adoTempRSet2.Fields.Item("FontColor").Value)
                TBox(i).MyBackColor = System.Drawing.Color.FromArgb(adoTempRSet2.Fields.Item("BackColor").Value)
                TBox(i).MyFontBold = adoTempRSet2.Fields.Item("Fontbold").Value
                TBox(i).MyReadOnlyTag = (adoTempRSet2.Fields.Item("ReadOnly").Value)
                TBox(i).MyHide = adoTempRSet2.Fields.Item("Hide").Value
                Label(i).Visible = Not adoTempRSet2.Fields.Item("Hide").Value
            End If
            ' The MaskKFlds(KF_STD) field is always read-only, because FieldUpdate writes the
            ' current time into it.
            If i = MaskKFlds(KF_STD) Then TBox(i).MyReadOnlyTag = True

            'Tag "MNr" festlegen bzw. Abschneiden
            FieldName = adoTempRSet.Fields.Item(i).Name
            ' The tags come from the first three characters of the column name and are set only
            ' for names longer than three characters. "MNrPartner" sets MyMNrTag, while a column
            ' named just "MNr" gets neither tag.
            If Len(FieldName) > 3 Then
                FieldName = Strings.Left(FieldName, 3)
                TBox(i).MyMNrTag = (FieldName = "MNr")
                TBox(i).MyGNrTag = (FieldName = "GNr")
            End If

            ' The tooltip shows the type as text from DBFTypeConv and the width in characters.
            TBox(i).MyToolTip = DBFTypeConv("ADOType", "Klartext", CStr(adoTempRSet.Fields.Item(i).Type)) & " max. Länge " & CStr(TempFieldWidth)
            TBox(i).MyAutoComplete = True

            'Gesonderte Behandlung, wenn zu kleiner Feldbreite
            WriteBoxEinzeilig = TBox(i).Width < 150
            TBox(i).Parent = Panel1
            If NormPos Then
                'Box jeweils untereinander schreiben
                'Zwei Bereich ? überlappung L-R: Außer bei ..
                If i < 3 Then WriteBoxEinzeilig = False
                ' A narrow box that follows a narrow box in the left column goes to the right
                ' column at x 510 on the same row. Any other box starts a new row at x 160, 25
                ' pixels per row. Example: narrow fields 3, 4 and 5 give 3 left and 4 right on one
                ' row, and 5 left on the next row.
                If LeftBoxEinzeilig And WriteBoxEinzeilig Then
                    'Rechter Bereich
                    TempLaSize = 510
                Else
                    'Linker Bereich
                    TempLaSize = 160
                    TempZeile += 1
                End If
                Label(i).Location = New System.Drawing.Point(TempLaSize - Label(i).Size.Width - 2, TempZeile * 25)
            Else
                ' The stored Left is the text box position, so the label is placed to its left.
                ' The cursor advances one layout row per field.
                Label(i).Location = New System.Drawing.Point(adoTempRSet2.Fields.Item("Left").Value - Label(i).Size.Width - 2, adoTempRSet2.Fields.Item("Top").Value)
                adoTempRSet2.MoveNext()
            End If
            ' The text box sits 2 pixels to the right of its label, on the same top line.
            TBox(i).Location = New System.Drawing.Point(Label(i).Location.X + Label(i).Size.Width + 2, Label(i).Location.Y)
            If TBox(i).MyHide = False Then
                TBox(i).Show()
            End If

            'Linken Bereich merken, da von NormPos abhängig
            LeftBoxEinzeilig = WriteBoxEinzeilig And (TempLaSize = 160)
            ' For each field with rows in ComboTable, a DropDownList combo is placed over the text
            ' box and filled from the third column of those rows. The combo index counts from 1 in
            ' field order. The combos stay hidden until SetFieldRO shows them in edit mode.
            DBOpenADODBRecordSet(True, GloADOConn, adoTempRSet3, "SELECT * FROM " & ComboTable & " WHERE Datenfeld=" & Str(i) & " ORDER  BY Folge", False)
            If adoTempRSet3.RecordCount > 0 Then
                TempCoID += 1
                ReDim Preserve CoBox(TempCoID)
                CoBox(TempCoID) = New System.Windows.Forms.ComboBox
                CoBox(TempCoID).Parent = Panel1
                CoBox(TempCoID).Name = "Co" & Str(TempCoID)
                CoBox(TempCoID).Location = TBox(i).Location
                CoBox(TempCoID).Size = TBox(i).Size
                CoBox(TempCoID).Font = GloFontRegular
                CoBox(TempCoID).DropDownStyle = ComboBoxStyle.DropDownList
                Do While adoTempRSet3.EOF = False
                    CoBox(TempCoID).Items.Add(adoTempRSet3.Fields.Item(2).Value)
                    adoTempRSet3.MoveNext()
                Loop
                CoBox(TempCoID).Visible = False
                TBox(i).Tag = TempCoID
                CoBox(TempCoID).Tag = i
            End If
            adoTempRSet3.Close()
        Next i
        adoTempRSet2.Close()
        adoTempRSet.Close()

        SetFieldRO()
        'Neue Positionen zum Speichern aufbehalten => FieldPosToRSet()
        FPosChanged = NormPos
        If NormPos Then
            MessageBox.Show("Bitte ziehen Sie die Datenfelder an die passende Position.", "Automatische Anordnung", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        'DragDrop System zum Verschieben und Resizen der Labels & Boxen zuweisen
        For i = 0 To UBound(Label) - 1
            AddHandler Label(i).MouseMove, AddressOf Label_MouseMoved
            AddHandler Label(i).MouseDown, AddressOf Label_MouseDown
        Next
        For i = 0 To UBound(TBox) - 1
            AddHandler TBox(i).MyKeyPress, AddressOf TBox_MyKeyPress
            AddHandler TBox(i).MyKeyUp, AddressOf TBox_MyKeyUp
            AddHandler TBox(i).MyKeyDown, AddressOf TBox_MyKeyDown
            AddHandler TBox(i).MyPageUp, AddressOf TBox_MyPageUp
            AddHandler TBox(i).MyPageDown, AddressOf TBox_MyPageDown
            AddHandler TBox(i).MyPageEnd, AddressOf TBox_MyPageEnd
            AddHandler TBox(i).MyPageHome, AddressOf TBox_MyPageHome
            AddHandler TBox(i).Leave, AddressOf TBox_Leave      'bei DD-Komponente immer .NET-Version
            AddHandler TBox(i).MyClick, AddressOf TBox_MyClick
            AddHandler TBox(i).MyRightClick, AddressOf TBox_MyRightClick
            AddHandler TBox(i).MyDoubleClick, AddressOf TBox_MyDoubleClick
            AddHandler TBox(i).MySizeChanged, AddressOf TBox_MySizeChanged
        Next
        If (Not CoBox Is Nothing) Then
            For i = 1 To UBound(CoBox)
                AddHandler CoBox(i).SelectedValueChanged, AddressOf CoBox_SelectedValueChanged
                AddHandler CoBox(i).Leave, AddressOf CoBox_Leave
            Next
        End If
        FieldsAreSet = True
        ' Errors are ignored for the rest of the method, so a missing or hidden MaskKFlds(KF_NAC)
        ' box does not stop the build.
        On Error Resume Next
        Me.ActiveControl = TBox(MaskKFlds(KF_NAC))

    End Sub

    ''' <summary>
    ''' Default color scheme for field i: black text, and a silver background for required key
    ''' fields, light sky blue for other key fields, and the window color otherwise. Names starting
    ''' with MNr turn violet and GNr yellow. A color from KontoFieldColor other than the window
    ''' color overrides all of these.
    ''' </summary>
    Private Sub SetFieldTaltaNoColors(ByVal i As Short)

        '2016 Zunächst alle Farben verteilen
        TBox(i).MyForeColor = System.Drawing.Color.Black
        If DBIsKeyField(Label(i).Text) Then
            If DBIsKeyFieldsMust(Label(i).Text) Then
                TBox(i).MyBackColor = System.Drawing.Color.Silver
            Else
                TBox(i).MyBackColor = System.Drawing.Color.LightSkyBlue
            End If
        Else
            TBox(i).MyBackColor = System.Drawing.SystemColors.Window
        End If
        If Strings.Left(Label(i).Text, 3) = "MNr" Then
            TBox(i).MyBackColor = System.Drawing.Color.Violet
        End If
        If Strings.Left(Label(i).Text, 3) = "GNr" Then
            TBox(i).MyBackColor = System.Drawing.Color.Yellow
        End If
        Dim FCol As System.Drawing.Color
        FCol = KontoFieldColor(Label(i).Text, TableName)
        If FCol <> System.Drawing.SystemColors.Window Then
            TBox(i).MyBackColor = FCol
        End If
    End Sub
    ''' <summary>
    ''' Resets field i to black text on the system window color.
    ''' </summary>
    Private Sub SetFieldWindowsColors(ByVal i As Short)
        TBox(i).MyForeColor = System.Drawing.Color.Black
        TBox(i).MyBackColor = System.Drawing.SystemColors.Window
    End Sub

    ''' <summary>
    ''' Copies the current record into the text boxes and combos, shows a picture field and marks
    ''' the attachment button. It sets RSetIsNew and LastMNr, clears any pending edit and refreshes
    ''' the open tab. FirstText is true throughout, so the text changes made here are not taken as
    ''' edits.
    ''' </summary>
    Private Sub SetFieldValues()
        'Textboxen mit Recordset füllen
        Dim FNum As Short
        Dim CoNR As Short
        Dim opCHLNo As String

        If adoRSet.RecordCount = 0 Then Exit Sub 'Sonst wird in FillFunktionen noch der Wert zurückgeschrieben
        FirstText = True
        ' The account field MaskKFlds(KF_KON) is formatted KontoCH for country code CH. The code comes
        ' from the record's field 15 when that exists, otherwise from the program option.
        If MaskKFlds(KF_KON) > 0 Then
            If MaskKFlds(KF_LCD) > 0 Then
                opCHLNo = "" & adoRSet.Fields(MaskKFlds(KF_LCD)).Value
            Else
                opCHLNo = OptionGet("Landescode")
            End If
            If opCHLNo = "CH" Then
                TBox(MaskKFlds(KF_KON)).MyFormat = "KontoCH"
            Else
                TBox(MaskKFlds(KF_KON)).MyFormat = "Integer"
            End If
        End If

        ' For Mitglieder, computed fields are recalculated on the record before it is shown.
        If TableName = "Mitglieder" Then MyFunctions.RunFktnsOnRecord(adoRSet, True)
        For FNum = 0 To adoRSet.Fields.Count - 1
            If IsDBNull(adoRSet.Fields.Item(FNum).Value) Then
                TBox(FNum).MyText = ""
            Else
                TBox(FNum).MyText = adoRSet.Fields.Item(FNum).Value
                ' A non-null value that turns into empty text is written back as NULL directly in
                ' the table, by key. Example: a column holding "" is set to NULL for this record,
                ' while adoRSet still holds "".
                If (TBox(FNum).MyText = "") Then
                    DBExecuteCommand("UPDATE " & TableName & " SET [" & adoRSet.Fields.Item(FNum).Name & "]=NULL" & " WHERE [" & PKey & "]=" & adoRSet.Fields.Item(0).Value, False, False)
                End If
            End If
            ' Field 0 is never shown as a picture. LastPicFNum is the picture field from
            ' MaskKFlds(KF_BIL) or the last picture field shown.
            If FNum > 0 And FNum = LastPicFNum Then ShowPicInTBox(FNum)
            'TBox values  ==> CoBox values
            CoNR = Val(TBox(FNum).Tag)
            If CoNR > 0 Then CoBox(CoNR).SelectedIndex = CoBox(CoNR).FindStringExact(TBox(FNum).MyText)
        Next

        If TableName = "Mitglieder" Then
            Dim adoRSetAnl As New ADODB.Recordset
            DBOpenADODBRecordSet(False, GloADOConn, adoRSetAnl, "SELECT COUNT(Anlage) FROM AnlMitglieder WHERE RelaID=" & adoRSet.Fields(0).Value & ";", False)

            ' Any attachment for the record switches the button to image 5 and a yellow
            ' background.
            If adoRSetAnl.Fields(0).Value > 0 Then
                btnBeleg.ImageIndex = 5
                btnBeleg.BackColor = Color.Yellow
            Else
                btnBeleg.ImageIndex = 4
                btnBeleg.BackColor = SystemColors.Control
            End If
            adoRSetAnl.Close()
        End If


        If (adoRSet.Fields(MaskKFlds(KF_NAC)).Value Is System.DBNull.Value) Then
            RSetIsNew = True
        ElseIf adoRSet.Fields.Item(MaskKFlds(KF_NAC)).Value = "* NEU *" Then
            RSetIsNew = True
        Else
            RSetIsNew = False
        End If
        ' A combo selection made during the refill in edit mode sets LastFNum, and this reset
        ' keeps it from being written back.
        LastFNum = -1
        ' LastMNr feeds the notes, cash book, direct debit and log tabs; the open one is refilled
        ' for it. It is also the record reopened after a new selection or a delete.
        LastMNr = adoRSet.Fields.Item(0).Value
        FirstText = False
        ' The cancel button shows "CL" after each refill until the next edit or write.
        btnCancel.Grafik = "CL"
        ' The tab handler is called directly, so the open tab and all tab captions follow the
        ' newly shown record.
        TabControl1_SelectedIndexChanged(TabControl1, EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' Saves the layout of all fields to ParaTable after the user confirms, and only when positions
    ''' or colors changed. Each field gives one row of 11 values. ParaTable is emptied and written
    ''' again in full, with row IDs equal to field numbers, which matches the order
    ''' SetFieldPositions reads it in.
    ''' </summary>
    Friend Sub FieldPosToRSet()
        Dim i As Short
        Dim adoTempRSet As New ADODB.Recordset
        Dim SaveText(,) As String

        If Not FPosChanged And Not FColorChanged Then Exit Sub 'keine Änderung

        ReDim SaveText(UBound(Label) - 1, 10)

        If MessageBox.Show("Sie haben Eigenschaften von Datenfeldern geändert" & vbCrLf & "Sollen die Änderungen gespeichert werden?", "Fenster schließen", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
            For i = 0 To UBound(Label) - 1
                SaveText(i, 0) = CStr(i)
                DBOpenADODBRecordSet(False, GloADOConn, adoTempRSet, "SELECT * FROM " & ParaTable & " WHERE ID=" & CStr(i), False)
                If adoTempRSet.RecordCount = 0 Then
                    ' The second column of the existing row is carried over, and 100 is used when
                    ' the field has no row yet.
                    SaveText(i, 1) = 100
                Else
                    SaveText(i, 1) = adoTempRSet.Fields.Item(1).Value
                End If
                adoTempRSet.Close()
                ' AutoScrollPosition is negative when the panel is scrolled, so subtracting it
                ' stores panel coordinates. Example: scrolled down 120 pixels with the box at Top
                ' 30, AutoScrollPosition.Y is -120 and 150 is stored.
                SaveText(i, 2) = CStr(TBox(i).Left - Panel1.AutoScrollPosition.X)
                SaveText(i, 3) = CStr(TBox(i).Top - Panel1.AutoScrollPosition.Y)
                SaveText(i, 4) = CStr(TBox(i).Width)
                SaveText(i, 5) = CStr(TBox(i).Height)
                SaveText(i, 6) = CStr(TBox(i).MyForeColor.ToArgb)
                SaveText(i, 7) = CStr(TBox(i).MyBackColor.ToArgb)
                SaveText(i, 8) = CStr(TBox(i).MyFontBold)
                SaveText(i, 9) = CStr(TBox(i).MyReadOnlyTag)
                SaveText(i, 10) = CStr(Not Label(i).Visible)
            Next
            DBExecuteCommand("DELETE FROM " & ParaTable, False, False)
            DBAddNewFieldValues(ParaTable, SaveText)
        End If

    End Sub

    ''' <summary>
    ''' Opens the color dialog for the field in ActFieldNr, only while the mask is locked. The
    ''' dialog is blocked when GloFunctionReduc contains the FieldOrder flag. The bulk options apply
    ''' to every field; otherwise colors, bold, read-only and hide are set for that one field. An
    ''' accepted dialog sets FColorChanged so the change can be saved.
    ''' </summary>
    Private Sub SetFieldColors()
        Dim myfrmMaskeColor As frmDB_MaskeColor

        '2010.01.05 abbrechen wenn Feldanordnung arretiert
        If Not chUpdate.Checked Then
            If (GloFunctionReduc And enumFunctionReduc.FieldOrder) = enumFunctionReduc.FieldOrder Then
                MessageBox.Show("Funktion ausgeschaltet", "Aussehen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            myfrmMaskeColor = New frmDB_MaskeColor
            myfrmMaskeColor.MyForeColor = TBox(ActFieldNr).MyForeColor
            myfrmMaskeColor.MyBackColor = TBox(ActFieldNr).MyBackColor
            myfrmMaskeColor.MyActField = Label(ActFieldNr).Text
            myfrmMaskeColor.MyFontBold = TBox(ActFieldNr).MyFontBold
            myfrmMaskeColor.MyReadOnly = TBox(ActFieldNr).MyReadOnlyTag
            myfrmMaskeColor.MyHide = TBox(ActFieldNr).MyHide
            If myfrmMaskeColor.ShowDialog = DialogResult.OK Then 'ShowDialog()= modal, dann .result auswerten
                If myfrmMaskeColor.MyTaltaNo Or myfrmMaskeColor.MyWindows Or myfrmMaskeColor.MyActColor Or myfrmMaskeColor.MyFontBoldAll Or myfrmMaskeColor.MyShowAll Then
                    'Schleife über alle Felder
                    For i As Integer = 0 To UBound(TBox) - 1
                        If myfrmMaskeColor.MyTaltaNo Then SetFieldTaltaNoColors(i)
                        If myfrmMaskeColor.MyWindows Then SetFieldWindowsColors(i)
                        If myfrmMaskeColor.MyActColor Then
                            TBox(i).MyForeColor = myfrmMaskeColor.MyForeColor
                            TBox(i).MyBackColor = myfrmMaskeColor.MyBackColor
                        End If
                        ' Every bulk action resets bold on all fields and keeps only the key field
                        ' MaskKFlds(KF_NAC) bold, unless all fields are set bold.
                        TBox(i).MyFontBold = False
                        If i = MaskKFlds(KF_NAC) Then TBox(i).MyFontBold = True
                        If myfrmMaskeColor.MyFontBoldAll Then TBox(i).MyFontBold = True
                        If myfrmMaskeColor.MyShowAll Then
                            TBox(i).MyHide = False
                            Label(i).Visible = True
                        End If
                    Next
                Else
                    TBox(ActFieldNr).MyForeColor = myfrmMaskeColor.MyForeColor
                    TBox(ActFieldNr).MyBackColor = myfrmMaskeColor.MyBackColor
                    TBox(ActFieldNr).MyFontBold = myfrmMaskeColor.MyFontBold
                    TBox(ActFieldNr).MyReadOnlyTag = myfrmMaskeColor.MyReadOnly
                    TBox(ActFieldNr).MyHide = myfrmMaskeColor.MyHide
                    Label(ActFieldNr).Visible = Not myfrmMaskeColor.MyHide
                End If
                FColorChanged = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Applies TBoxRO to the boxes, limited to the recordset field count. In edit mode, computed
    ''' fields stay locked and show their function as tooltip, and so does the MaskKFlds(KF_STD)
    ''' field. A combo is visible exactly when editing, with its text box hidden in that case. The
    ''' picture of MaskKFlds(KF_BIL) is shown or hidden to match.
    ''' </summary>
    Friend Sub SetFieldRO()
        Dim FNum As Short
        Dim MaxFNum As Short
        Dim newToolTipInfo As String = ""
        If Not TBox Is Nothing Then

            Dim TB As New ToolTip

            'Nur die Tboxen existieren immer
            MaxFNum = UBound(TBox)
            If MaxFNum > adoRSet.Fields.Count Then
                MaxFNum = adoRSet.Fields.Count
            End If
            For FNum = 0 To MaxFNum - 1
                TBox(FNum).MyReadOnly = TBoxRO
                If TBoxRO = False Then
                    newToolTipInfo = MyFunctions.FunctionOfField(adoRSet.Fields.Item(FNum).Name)
                    If newToolTipInfo <> "" Then
                        TBox(FNum).MyReadOnly = True
                        TBox(FNum).MyToolTip = newToolTipInfo
                    End If
                    If FNum = MaskKFlds(KF_STD) Then TBox(FNum).MyReadOnly = True
                End If

            Next FNum

            'CoBox & TBox Checken
            If CoBox Is Nothing Then
                MaxFNum = 0
            Else
                MaxFNum = UBound(CoBox)
            End If
            For FNum = 1 To MaxFNum
                CoBox(FNum).Visible = Not TBoxRO
                TBox(CInt(CoBox(FNum).Tag)).Visible = TBoxRO

            Next FNum

            ' A KF_BIL value below 0 makes ShowPicInTBox return at once.
            ShowPicInTBox(MaskKFlds(KF_BIL))

        End If
    End Sub
    ''' <summary>
    ''' Str puts a leading space before a positive number, so box 5 is named "Te 5". Mid from
    ''' position 3 gives " 5", and Val gives 5. The label, combo and click handlers decode "La" and
    ''' "Co" names the same way.
    ''' </summary>
    Private Sub TBox_MyKeyPress(ByVal sender As Object)
        MyKeyPress(CInt(Val(Mid(CType(sender, System.Windows.Forms.Control).Name, 3))))
    End Sub

    ''' <summary>
    ''' Marks the field as pending for FieldUpdate. The first edit in a record switches the cancel
    ''' button to "OK".
    ''' </summary>
    Private Sub MyKeyPress(ByVal FNum As Integer)
        If Not FirstText Then
            LastFNum = FNum
            If Not RSetChanged Then
                btnCancel.Grafik = "OK"
                RSetChanged = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves one record forward, but not beyond the highest value the scroll bar can reach.
    ''' </summary>
    Private Sub TBox_MyKeyUp()
        If scrollRecordSet.Value < scrollRecordSet.Maximum - scrollRecordSet.LargeChange + 1 Then
            scrollRecordSet.Value += 1
        End If
    End Sub

    ''' <summary>
    ''' Moves one record back, but not below the first record.
    ''' </summary>
    Private Sub TBox_MyKeyDown()
        If scrollRecordSet.Value > scrollRecordSet.Minimum Then
            scrollRecordSet.Value -= 1
        End If
    End Sub

    Private Sub TBox_MyPageUp()
        ' Moves 10 records only if all 10 fit; at Value 95 with 100 records nothing happens.
        If scrollRecordSet.Value < (scrollRecordSet.Maximum - scrollRecordSet.LargeChange + 1 - 10) Then
            scrollRecordSet.Value += 10
        End If
    End Sub

    ''' <summary>
    ''' Moves back 10 records only while more than 10 lie before the current one.
    ''' </summary>
    Private Sub TBox_MyPageDown()
        If scrollRecordSet.Value > (scrollRecordSet.Minimum + 10) Then
            scrollRecordSet.Value -= 10
        End If
    End Sub

    Private Sub TBox_MyPageEnd()
        ' Maximum can exceed the record count by LargeChange - 1 (see SetScroll), so the last
        ' value the scroll bar can reach is used.
        scrollRecordSet.Value = scrollRecordSet.Maximum - scrollRecordSet.LargeChange + 1
    End Sub

    ''' <summary>
    ''' Jumps to the first record.
    ''' </summary>
    Private Sub TBox_MyPageHome()
        scrollRecordSet.Value = scrollRecordSet.Minimum
    End Sub

    ''' <summary>
    ''' Leaving a box writes its pending edit through FieldUpdate.
    ''' </summary>
    Private Sub TBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        FieldUpdate()
    End Sub

    ''' <summary>
    ''' Records the clicked field for the color dialog. In edit mode a locked field explains how to
    ''' unlock it: a ":=" in its tooltip marks a computed field, other fields are unlocked through
    ''' the right-click dialog. IsUrlOrMailOrFile decides whether the text is opened as a link (1),
    ''' as a mail with subject and body from EMail_Read for the current record (2), or as a file
    ''' (3).
    ''' </summary>
    Private Sub TBox_MyClick(ByVal sender As Object)

        Dim TempToolTip As String
        Dim ErrInfo As String
        ActFieldNr = CShort(Val(Mid(CType(sender, System.Windows.Forms.Control).Name, 3)))  'da Control keine TBox ist
        If Not TBoxRO And TBox(ActFieldNr).MyReadOnly Then 'Nur der Eigner darf das ReadOnly wieder ausschalten
            ErrInfo = ""
            TempToolTip = TBox(ActFieldNr).MyToolTip
            If InStr(TempToolTip, ":=") > 0 Then
                ErrInfo = "Zum Ändern:" & vbCrLf & "1. Fenster zur Feldberechnung öffnen. Markieren der Zeile:" & vbCrLf & TempToolTip & vbCrLf & "2. Automatische Berechnung für das Feld deaktivieren."
            Else
                ErrInfo = "Zum Ändern:" & vbCrLf & "1. Eingabemaske sperren (Knopf unten)." & vbCrLf & "2. Datenfeld mit der rechten Maustaste anklicken."
            End If
            MessageBox.Show(ErrInfo, Label(ActFieldNr).Text & " ist gegen Eingabe gesperrt", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Dim type As Integer = IsUrlOrMailOrFile(TBox(ActFieldNr).MyText)
        If type = 1 Then
            SendLink(TBox(ActFieldNr).MyText)
        ElseIf type = 2 Then
            Dim ListSubj As String = ""
            Dim ListBody As String = ""
            Dim ListName As String = ""
            Dim NoHeader As Boolean = False
            Dim DefaultText As String = ""
            Dim DefaultSignatur As String = ""
            Call EMail_Read(ListName, NoHeader, DefaultText, ListSubj, DefaultSignatur, ListBody, adoRSet, True)
            SendLink("mailto:" & TBox(ActFieldNr).MyText & "?Subject=" & ListSubj & "&Body=" & ListBody)
        ElseIf type = 3 Then
            SendExplorer(TBox(ActFieldNr).MyText)
        End If
        ' In edit mode a click on an MNr or GNr tagged field marks it as pending, so leaving it
        ' runs FieldUpdate even without typing.
        If chUpdate.Checked AndAlso (TBox(ActFieldNr).MyGNrTag Or TBox(ActFieldNr).MyMNrTag) Then
            LastFNum = ActFieldNr
        End If

    End Sub
    ''' <summary>
    ''' A right click selects the field and opens the color dialog for it.
    ''' </summary>
    Private Sub TBox_MyRightClick(ByVal sender As Object)
        ActFieldNr = CShort(Val(Mid(CType(sender, System.Windows.Forms.Control).Name, 3)))
        SetFieldColors()  'Rechtsclick => Color change def.
    End Sub
    ''' <summary>
    ''' A double click shows the field's content as a picture from PicDir, or offers a file choice
    ''' when it is empty.
    ''' </summary>
    Private Sub TBox_MyDoubleClick(ByVal sender As Object)

        'Diverse Tasks, Doubleclick
        Dim ActIndex As Short
        ActIndex = CShort(Val(Mid(CType(sender, System.Windows.Forms.Control).Name, 3)))
        ShowPicInTBox(ActIndex)

    End Sub
    Private Sub CoBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        FieldUpdate()
    End Sub

    ''' <summary>
    ''' Copies the chosen entry into the combo's text box and marks that field as pending, only in
    ''' edit mode.
    ''' </summary>
    Private Sub CoBox_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'Zuordnung TBox / selectedvalue
        Dim ActIndex As Short
        If Not TBoxRO Then
            ActIndex = CShort(Val(Mid(CType(sender, System.Windows.Forms.Control).Name, 3)))
            TBox(CInt(Val(CoBox(ActIndex).Tag))).MyText = CoBox(ActIndex).Text
            LastFNum = CShort(Val(CoBox(ActIndex).Tag))
        End If

    End Sub

    ''' <summary>
    ''' Shows the picture named in field Index over its text box, but only while locked and only for
    ''' adVarWChar fields. An empty name opens a file dialog when the box has focus; otherwise the
    ''' text box stays visible. In edit mode the text box is always shown instead of the picture.
    ''' </summary>
    Private Sub ShowPicInTBox(ByVal Index As Short)
        Dim Faktor As Single
        Dim PicPath As String
        Dim ActPicName As String
        Dim NewPicName As String

        If Index < 0 Then Exit Sub
        ' Any error, such as an unreadable image file, ends the method and leaves the current
        ' display as it is.
        On Error GoTo ExitSub
        If TBoxRO Then
            If adoRSet.Fields(Index).Type = ADODB.DataTypeEnum.adVarWChar Then
                'Bildnamen überprüfen
                ActPicName = Trim(StripCrLf(TBox(Index).MyText))
                If ActPicName = "" Then
                    If Me.ActiveControl Is TBox(Index) Then
                        OpenFileDialog1.InitialDirectory = PicDir
                        OpenFileDialog1.Filter = "Alle Bildformate|*.bmp;*.dib;*.gif;*.jpg;*.ico;*.cur;*.wmf;*.emf|Bitmaps (*.bmp;*.dib)|*.bmp;*.dib|GIF Bilder (*.gif)|*.gif|JPEG Bilder (*.jpg)|*.jpg|Metafiles (*.wmf;*.emf)|*.wmf;*.emf|Icons (*.ico;*.cur)|*.ico;*.cur|Alle Dateien (*.*)|*.*"
                        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            NewPicName = OpenFileDialog1.FileName
                        Else
                            NewPicName = ""
                        End If
                        ' Only files inside PicDir are accepted, stored relative to it without
                        ' leading separators. Example: PicDir\x\a.jpg is stored as x\a.jpg, and a
                        ' file outside PicDir is ignored.
                        If Len(NewPicName) > Len(PicDir) Then
                            If Strings.Left(NewPicName, Len(PicDir)) = PicDir Then
                                ActPicName = Mid(NewPicName, Len(PicDir) + 1).TrimStart("\"c, "/"c)
                                TBox(Index).MyText = ActPicName
                                LastPicFNum = Index
                                LastFNum = Index
                                FieldUpdate()
                            End If
                        End If
                    Else
                        picBox.Visible = False
                        TBox(Index).Visible = True
                        Exit Sub
                    End If
                End If
                ' When the named file does not exist, the text box with the name stays visible.
                If (Dir(System.IO.Path.Combine(PicDir, ActPicName), FileAttribute.Normal) = "") Then
                    picBox.Visible = False
                    TBox(Index).Visible = True
                Else
                    PicPath = System.IO.Path.Combine(PicDir, ActPicName)
                    picBox.Visible = False
                    picBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
                    Dim OldImage As System.Drawing.Image = picBox.Image
                    ' AutoSize first gives picBox the image's own size, so the width-to-height
                    ' ratio can be computed before the image is stretched into the box.
                    picBox.Image = System.Drawing.Image.FromFile(PicPath)  'Wichtig: Versucht Größe einzulesen
                    ' The image replaced here is disposed so its file is released.
                    If OldImage IsNot Nothing Then OldImage.Dispose()
                    With TBox(Index)  'Faktor=Bildbreite zur Bildhöhe
                        Faktor = picBox.Width / picBox.Height
                        ' The picture fills the box's height or width, keeping its ratio. Example:
                        ' a 200 × 100 box with a square image (ratio 1) gives 100 × 100; an image
                        ' of ratio 4 gives 200 × 50.
                        If (.Width / .Height) > Faktor Then
                            picBox.Location = New System.Drawing.Point(.Left, .Top)
                            picBox.Size = New System.Drawing.Size(CInt(Faktor * .Height), .Height)
                        Else
                            picBox.Location = New System.Drawing.Point(.Left, .Top)
                            picBox.Size = New System.Drawing.Size(.Width, CInt(.Width / Faktor))
                        End If
                        .Visible = False
                        'Picsize to TBoxsize, li&top
                        'JPG: Smooth on Resize    BMP: top left??
                    End With
                    picBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
                    picBox.Visible = True
                    LastPicFNum = Index
                End If
            End If
        Else
            picBox.Visible = False
            TBox(Index).Visible = True
        End If
ExitSub:
    End Sub
    ''' <summary>
    ''' Writes the pending field LastFNum to the recordset with type checking, refreshes dependent
    ''' boxes and saves with UpdateBatch. It then logs the change and clears the pending mark. A
    ''' failed write shows the error, puts the focus back on the field and discards the change.
    ''' </summary>
    Private Sub FieldUpdate()
        Dim LastValue As String

        If LastFNum = -1 Then Exit Sub 'Keine Feldmarkierung
        On Error GoTo F_Fehler
        ' The old value is kept as text for the change log.
        LastValue = "" & adoRSet.Fields(LastFNum).Value

        ' A change of field 0, the key, is passed to DBRelationUpdatePKeyValue with the old and
        ' new number, and the recordset is not updated. The user is therefore asked to close the
        ' mask.
        If LastFNum = 0 Then
            'Wenn wert in textbox anders als Ausgangswert: Satz updaten
            DBRelationUpdatePKeyValue(Label(0).Text, CInt(LastValue), CInt(TBox(0).MyText), True)
            MessageBox.Show("Bitte schließen Sie die Eingabemaske.", "Änderung des Primärschlüssels", MessageBoxButtons.OK, MessageBoxIcon.Information)
            LastFNum = -1
            Exit Sub
        End If

        ' MaskKFlds(KF_BIC) is stored in upper case.
        If LastFNum = MaskKFlds(KF_BIC) Then TBox(MaskKFlds(KF_BIC)).MyText = UCase(TBox(MaskKFlds(KF_BIC)).MyText)
        DBSetFieldValue_TypeChecked(TableName, adoRSet, LastFNum, TBox(LastFNum).MyText)
        ' After the write, dependent fields are shown again from the recordset: KF_ORT after
        ' KF_PLZ, KF_BAN and KF_BIC after KF_BLZ, and KF_IBA after KF_BLZ or KF_KON. All three are
        ' refreshed after KF_IBA.
        If (LastFNum = MaskKFlds(KF_PLZ)) And (MaskKFlds(KF_ORT) > 0) Then TBox(MaskKFlds(KF_ORT)).MyText = "" & adoRSet.Fields(MaskKFlds(KF_ORT)).Value
        If LastFNum = MaskKFlds(KF_BLZ) Then
            If MaskKFlds(KF_BAN) > 0 Then TBox(MaskKFlds(KF_BAN)).MyText = "" & adoRSet.Fields(MaskKFlds(KF_BAN)).Value
            If MaskKFlds(KF_BIC) > 0 Then TBox(MaskKFlds(KF_BIC)).MyText = "" & adoRSet.Fields(MaskKFlds(KF_BIC)).Value
        End If
        If (LastFNum = MaskKFlds(KF_BLZ) Or LastFNum = MaskKFlds(KF_KON)) AndAlso MaskKFlds(KF_IBA) > 0 Then TBox(MaskKFlds(KF_IBA)).MyText = "" & adoRSet.Fields(MaskKFlds(KF_IBA)).Value
        If LastFNum = MaskKFlds(KF_IBA) Then
            If MaskKFlds(KF_IBA) > 0 Then TBox(MaskKFlds(KF_IBA)).MyText = "" & adoRSet.Fields(MaskKFlds(KF_IBA)).Value
            If MaskKFlds(KF_BAN) > 0 Then TBox(MaskKFlds(KF_BAN)).MyText = "" & adoRSet.Fields(MaskKFlds(KF_BAN)).Value
            If MaskKFlds(KF_BIC) > 0 Then TBox(MaskKFlds(KF_BIC)).MyText = "" & adoRSet.Fields(MaskKFlds(KF_BIC)).Value
        End If

        ' When a MaskKFlds(KF_STD) field exists, every write also stores the current time there.
        If MaskKFlds(KF_STD) <> -1 Then DBSetFieldValue_TypeChecked(TableName, adoRSet, MaskKFlds(KF_STD), CStr(Date.Now))
        adoRSet.UpdateBatch()
        'Logbuch: Mitgliedsnummer - Mitgliedsname
        Dim LogbuchName As String
        If TableName = "Mitglieder" Then
            LogbuchName = adoRSet.Fields.Item(MaskKFlds(KF_NAC)).Value & ", " & adoRSet.Fields.Item(MaskKFlds(KF_VOR)).Value   'für MNr: Verein, Name & Vorname
        Else
            LogbuchName = "" & adoRSet.Fields.Item(MaskKFlds(KF_GNA)).Value                                                    'für GNr: Bezeichnung ("" &: a new group has none yet)
        End If
        ' An existing record logs "K" with the field name and the old and new value. A new record
        ' logs a single "N" entry when MaskKFlds(KF_VOR) is written.
        If Not RSetIsNew Then
            LogbuchWrite(TableName, "K", adoRSet.Fields.Item(0).Value, LogbuchName, adoRSet.Fields.Item(LastFNum).Name, LastValue, "" & adoRSet.Fields.Item(LastFNum).Value)
        End If
        If RSetIsNew And LastFNum = MaskKFlds(KF_VOR) Then
            LogbuchWrite(TableName, "N", adoRSet.Fields.Item(0).Value, LogbuchName, "", "", "")
        End If

        LogbuchWrite(TableName, "X", 400, Nothing, "", "", "")
        ' When the changed field affects computed fields, the whole record is refilled to show
        ' their new values.
        If (MyFunctions(adoRSet.Fields.Item(LastFNum).Name)) Then SetFieldValues()
        LastFNum = -1
        ' "OK" tells CancelClicked that data was written, so it refreshes the grid and closes the
        ' form.
        btnCancel.Grafik = "OK"

        Exit Sub

F_Fehler:
        If LastFNum <> -1 Then
            MessageBox.Show("Das Feld: " & adoRSet.Fields.Item(LastFNum).Name & vbCr & "hat einen falschen Inhalt." & vbCrLf & vbCrLf & Err.Description, "Datenfehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TBox(LastFNum).Focus()
        End If
        ' CancelUpdate drops the failed change from the recordset, and clearing LastFNum stops a
        ' retry on the next Leave.
        adoRSet.CancelUpdate()
        LastFNum = -1

    End Sub

    Private Sub Label_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        LaXOffs = e.X
    End Sub
    ''' <summary>
    ''' Dragging a label with the left button moves it and its text box on a 5-pixel grid; the combo
    ''' follows. Example: label at X 100, 50 wide, grabbed at 10 and moved to e.X 37 gives 100 + 50
    ''' + 2 + 27 = 179, snapped to 175. Moves leaving the window are ignored, and dragging is off
    ''' when GloFunctionReduc contains FieldOrder.
    ''' </summary>
    Public Sub Label_MouseMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Const Faktor As Short = 5
        Dim NewX As Short
        Dim NewY As Short
        Dim ActIndex As Short

        If (GloFunctionReduc And enumFunctionReduc.FieldOrder) = enumFunctionReduc.FieldOrder Then Exit Sub

        ActIndex = CShort(Val(Mid(CType(sender, System.Windows.Forms.Control).Name, 3)))
        If e.Button = Windows.Forms.MouseButtons.Left Then
            NewX = Label(ActIndex).Location.X + Label(ActIndex).Width + 2 + (e.X - LaXOffs)
            NewX = Int((NewX / Faktor)) * Faktor
            NewY = (TBox(ActIndex).Location.Y) + e.Y - Faktor
            NewY = Int((NewY / Faktor)) * Faktor
            If ((NewX > 40) And (NewY > 0) And (NewX < Me.Width) And (NewY < (Me.Height - 20))) Then
                Label(ActIndex).Location = New System.Drawing.Point(NewX - Label(ActIndex).Width - 2, NewY)
                TBox(ActIndex).Location = New System.Drawing.Point(NewX, NewY)
                If Val(TBox(ActIndex).Tag) > 0 Then
                    CoBox(CInt(TBox(ActIndex).Tag)).Location = TBox(ActIndex).Location
                End If
                FPosChanged = True 'Für Speicherung
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resizing a box marks the layout as changed, so it is offered for saving on close.
    ''' </summary>
    Public Sub TBox_MySizeChanged()
        FPosChanged = True
    End Sub
    ''' <summary>
    ''' Shows the text box again instead of the picture and sets LastPicFNum to 0, the no-picture
    ''' value.
    ''' </summary>
    Private Sub picBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TBox(LastPicFNum).Visible = True
        picBox.Visible = False
        LastPicFNum = 0
    End Sub

    ''' <summary>
    ''' Refills the grid of the selected tab for the record in LastMNr and uses the member tab's
    ''' caption, the record's name, as its headline. Then the tab captions are updated.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Dim StuffName As String

        StuffName = TabControl1.TabPages.Item("TabMember").Text
        Select Case TabControl1.SelectedTab.Name
            Case "TabNotizen"
                MyDatagridNotizen.MyHeadline = StuffName
                MyDatagridNotizen.MyMitgliednummer = LastMNr
                MyDatagridNotizen.MyGridFill()
            Case "TabKassenbuch"
                MyDatagridKassenbuch.MyHeadline = StuffName
                MyDatagridKassenbuch.MyMitgliednummer = LastMNr
                MyDatagridKassenbuch.MyGridFill()
            Case "TabEinzüge"
                MyDatagridEinzüge.MyHeadline = StuffName
                MyDatagridEinzüge.MyMitgliednummer = LastMNr
                MyDatagridEinzüge.MyGridFill()
            Case "TabLogbuch"
                MyDatagridLogbuch.MyHeadline = StuffName
                MyDatagridLogbuch.MyMitgliednummer = LastMNr
                MyDatagridLogbuch.MyGridFill()
        End Select
        SetTabText()
    End Sub
    ''' <summary>
    ''' Cancel in any of the four grids returns to the first tab, the field mask.
    ''' </summary>
    Private Sub MyDatagridNotes_MyCancelClicked() Handles MyDatagridLogbuch.MyCancelClicked, MyDatagridNotizen.MyCancelClicked, MyDatagridKassenbuch.MyCancelClicked, MyDatagridEinzüge.MyCancelClicked
        TabControl1.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Sets the tab captions from the grids for LastMNr, using the group tables for Gruppen, which
    ''' have no direct debit tab. The first tab shows MaskKFlds(KF_NAC), followed by
    ''' MaskKFlds(KF_VOR) when that field exists.
    ''' </summary>
    Private Sub SetTabText()
        'Contents tabtabelle to taptext
        Dim NewName As String

        MyDatagridKassenbuch.MyMitgliedTable = TableName
        If TableName = "Mitglieder" Then
            TabControl1.TabPages("TabLogbuch").Text = MyDatagridLogbuch.MyNewTabName("Logbuch", LastMNr)
            TabControl1.TabPages("TabNotizen").Text = MyDatagridNotizen.MyNewTabName("Notizen", LastMNr)
            TabControl1.TabPages("TabKassenbuch").Text = MyDatagridKassenbuch.MyNewTabName("Kassenbuch", LastMNr)
            TabControl1.TabPages("TabEinzüge").Text = MyDatagridEinzüge.MyNewTabName("Einzugsdaten", LastMNr)
        Else
            TabControl1.TabPages("TabLogbuch").Text = MyDatagridLogbuch.MyNewTabName("GruppeLogbuch", LastMNr)
            TabControl1.TabPages("TabNotizen").Text = MyDatagridNotizen.MyNewTabName("GruppeNotizen", LastMNr)
            TabControl1.TabPages("TabKassenbuch").Text = MyDatagridKassenbuch.MyNewTabName("Kassenbuch", LastMNr)
            TabControl1.TabPages("TabEinzüge").Text = "-"
        End If

        NewName = "" & adoRSet.Fields.Item(MaskKFlds(KF_NAC)).Value
        If MaskKFlds(KF_VOR) > 0 Then
            NewName = NewName & ", " & adoRSet.Fields.Item(MaskKFlds(KF_VOR)).Value & " "
        End If
        TabControl1.TabPages.Item("TabMember").Text = NewName

    End Sub

End Class
