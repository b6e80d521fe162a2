' Shows two member recordsets side by side, one grid row per field with name, type, size and
' current value, so a left set read through GloADOConn can be compared with a right set and merged
' into it; the right set comes from a chosen Access file or, when Start gets Gaudeam, from the
' GAUDEAM table. Start opens both recordsets and must run before the form loads, because the Load
' handler builds the rows and maps fields by name into Org2Cmp and Cmp2Org. RNumOrg and RNumCmp
' are kept in step with the ADO cursors by OrgNext, OrgPrev, CmpNext and CmpPrev;
' LoadFieldsToScreen then copies the current records into column 3 and SetDiff marks differing
' values. Cell back colours carry state: ControlDark for fields without a partner, ColorExclude
' for rows the user excluded and LightSalmon for read-only "KTO" fields. The copy,
' difference-search and saving code all test these colours, and changes are committed with
' UpdateBatch or run as DELETE statements.
Imports ADODB

Public Class frmDB_Compare
    ''' <summary>
    ''' Path chosen in the file dialog; it is shown as the right headline and is part of the option
    ''' key for the excluded rows. The Gaudeam path never sets it.
    ''' </summary>
    Dim DBFileCmp As String
    Dim adoRSetOrg As New ADODB.Recordset
    ''' <summary>
    ''' Connection to the chosen file; Start closes it when opening fails, and FormClosing closes
    ''' it.
    ''' </summary>
    Dim ADOConnCmp As New ADODB.Connection
    Dim adoRSetCmp As New ADODB.Recordset
    ''' <summary>
    ''' RNumOrg and RNumCmp are 1-based record positions that must match the cursor position,
    ''' because no code reads the position back from ADO. RCount holds the RecordCount taken in
    ''' Start, adjusted by inserts and deletes, and FCount holds the field count.
    ''' </summary>
    Dim RCountOrg, RCountCmp, FCountOrg, FCountCmp, RNumOrg, RNumCmp As Short
    ''' <summary>
    ''' Field index maps between the sides, with -1 where no field of the same name exists; for
    ''' example, if left field 5 and right field 3 share a name, then Org2Cmp(5) = 3 and Cmp2Org(3)
    ''' = 5. Grid rows use the same indices as fields.
    ''' </summary>
    Dim Org2Cmp(), Cmp2Org() As Short
    ''' <summary>
    ''' Indices of the KEYFIELDNAMES(KF_NAC) and KF_VOR fields on each side; they stay 0 when no
    ''' field has that name. They set bold fonts and build the titles of the confirmation boxes.
    ''' </summary>
    Dim FNumNNOrg, FNumVNOrg, FNumNNCmp, FNumVNCmp As Short
    ''' <summary>
    ''' Back colour that marks a row as excluded from comparison, copying and difference search;
    ''' FormClosing saves these rows.
    ''' </summary>
    Dim ColorExclude As Color = SystemColors.Control

    ''' <summary>
    ''' Opens the left member query, then either GAUDEAM on the same connection or the member query
    ''' of a file the user picks, and only then shows the form. If the dialog is cancelled or
    ''' opening fails, the form is not shown.
    ''' </summary>
    Friend Sub Start(Optional Gaudeam As Boolean = False)
        Dim FInd As Short
        Dim ADOSQL As String : Dim msgres As Integer

        ADOSQL = GetMGSelectedQuery(1, True, "Mitglieder")
        DBOpenADODBRecordSet(False, GloADOConn, adoRSetOrg, ADOSQL, False)
        RCountOrg = adoRSetOrg.RecordCount : laRCountOrg.Text = CStr(RCountOrg)
        FCountOrg = adoRSetOrg.Fields.Count
        ' ReDim gives indices 0..FCountOrg, and every slot starts at -1 so that fields the Load
        ' handler does not match stay marked as partnerless.
        ReDim Org2Cmp(FCountOrg)
        For FInd = 0 To FCountOrg : Org2Cmp(FInd) = -1 : Next

        If Gaudeam Then
            ADOSQL = "SELECT * FROM GAUDEAM"
            DBOpenADODBRecordSet(False, GloADOConn, adoRSetCmp, ADOSQL, False)
            RCountCmp = adoRSetCmp.RecordCount : laRCountCmp.Text = CStr(RCountCmp)
            FCountCmp = adoRSetCmp.Fields.Count
            ReDim Cmp2Org(FCountCmp)
            For FInd = 0 To FCountCmp : Cmp2Org(FInd) = -1 : Next
            ' In Gaudeam mode the right side is read-only for this form: copying left to right,
            ' inserting on the right and deleting on the right are all switched off.
            btnOrg2Cmp.Enabled = False : chNoMsgOrg.Enabled = False
            btnDeleteCmp.Enabled = False : btnNewCmp.Enabled = False
            ' Show raises Load, which reads both recordsets, so both must be open at this point.
            Show()
        Else
            OpenFileDialog1.Filter = "Access 2007(*.accdb)|*.accdb|Access (*.mdb)|*.mdb"
            msgres = OpenFileDialog1.ShowDialog()
            If msgres = Windows.Forms.DialogResult.OK Then
                DBFileCmp = OpenFileDialog1.FileName
                ' Any failure from here on, whether opening the connection, the query or the
                ' counts, jumps to L0.
                On Error GoTo L0
                DBOpenMyADODBConn(ADOConnCmp, DBFileCmp)
                ' The chosen file is read with the same member query in its Access form: the
                ' helpers follow GloServerSelected, which is dropped while the file is read.
                GloServerSelected = False
                DBOpenADODBRecordSet(False, ADOConnCmp, adoRSetCmp, GetMGSelectedQuery(1, True, "Mitglieder"), False)
                GloServerSelected = DBDatabaseOnServer(GloDBLocalOrServer)
                RCountCmp = adoRSetCmp.RecordCount : laRCountCmp.Text = CStr(RCountCmp)
                FCountCmp = adoRSetCmp.Fields.Count
                ReDim Cmp2Org(FCountCmp)
                For FInd = 0 To FCountCmp : Cmp2Org(FInd) = -1 : Next
                Show()
                ' Leaves before the L0 handler, so a successful open does not also show the error
                ' box.
                Exit Sub
' Error path: it reports the file and the error text and closes the connection if it got open, so
' the form is never shown with a half-opened right side.
L0:
                MessageBox.Show("Dateiname:" + vbCrLf + DBFileCmp + vbCrLf + vbCrLf + Err.Description, "Fehler beim Öffnen der Datenbank", MessageBoxButtons.OK, MessageBoxIcon.Error)
                If ADOConnCmp.State <> ObjectStateEnum.adStateClosed Then ADOConnCmp.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds one grid row per field on each side, marks key fields, formats numbers and dates,
    ''' matches fields by name, colours size mismatches, partnerless and "KTO" rows, restores the
    ''' saved exclusions and finally shows the first records.
    ''' </summary>
    Private Sub frmDB_DBCompare_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Col, myCol, FInd As Short, MyFName, MyType, MyText As String

        SetHelpTopic(Me, "MenuMitglieder_Vergleichen")
        laHeadlineOrg.Text = GloDBLocalOrServer
        LaHeadlineCmp.Text = DBFileCmp
        datgridOrg.Font = GloFontRegular
        datgridCmp.Font = GloFontRegular
        Dim myToolTip As New ToolTip
        myToolTip.SetToolTip(btnBothNext, "Datensatz vorwärts links und rechts")
        myToolTip.SetToolTip(btnBothPrev, "Datensatz rückwärts links und rechts")
        myToolTip.SetToolTip(btnCmp2Org, "Datenfelder von rechts nach links kopieren")
        myToolTip.SetToolTip(btnCmpFirst, "Ersten Datensatz rechts")
        myToolTip.SetToolTip(btnCmpNext, "Datensatz vorwärts rechts")
        myToolTip.SetToolTip(btnCmpPrev, "Datensatz rückwärts rechts")
        myToolTip.SetToolTip(btnDeleteCmp, "Rechten Datensatz löschen")
        myToolTip.SetToolTip(btnDeleteOrg, "Linken Datensatz löschen")
        myToolTip.SetToolTip(btnGoBack, "Datensätze rückwärts bis zur nächsten Differenz (=Bild zurück)")
        myToolTip.SetToolTip(btnGoOn, "Datensätze vorwärts bis zur nächsten Differenz (=Bild vor)")
        myToolTip.SetToolTip(btnNewCmp, "Linken Datensatz rechts einfügen")
        myToolTip.SetToolTip(btnNewOrg, "Rechten Datensatz links einfügen")
        myToolTip.SetToolTip(btnOrg2Cmp, "Datenfelder von links nach rechts kopieren")
        myToolTip.SetToolTip(btnOrgFirst, "Ersten Datensatz links")
        myToolTip.SetToolTip(btnOrgNext, "Datensatz vorwärts links")
        myToolTip.SetToolTip(btnOrgPrev, "Datensatz rückwärts links")
        myToolTip.SetToolTip(chRowHeight, "Zeilenhöhe ändern")
        myToolTip.SetToolTip(chRowHeightSilver, "ausgeschlossene Datenfelder ein-/ausblenden")
        myToolTip.SetToolTip(chRowHeightGrey, "nicht gefundene Datenfelder ein-/ausblenden")
        myToolTip.SetToolTip(laRNumOrg, "Nummer des aktuellen Datensatzes")
        myToolTip.SetToolTip(laRNumCmp, "Nummer des aktuellen Datensatzes")
        myToolTip.SetToolTip(laRCountOrg, "Anzahl der Datensätze")
        myToolTip.SetToolTip(laRCountCmp, "Anzahl der Datensätze")

        ' Grid row index equals field index, which later code relies on when it writes
        ' Fields(e.RowIndex) or Fields(Fieldnr) from a row. Column 3 starts empty and is filled by
        ' LoadFieldsToScreen.
        For Col = 0 To FCountOrg - 1
            datgridOrg.Rows.Add(adoRSetOrg.Fields(Col).Name, DBFTypeConv("ADOType", "Klartext", CStr(adoRSetOrg.Fields(Col).Type)), adoRSetOrg.Fields(Col).DefinedSize, "")
            If adoRSetOrg.Fields(Col).Name = KEYFIELDNAMES(KF_NAC) Then FNumNNOrg = Col
            If adoRSetOrg.Fields(Col).Name = KEYFIELDNAMES(KF_VOR) Then FNumVNOrg = Col
        Next Col
        For Col = 0 To FCountCmp - 1
            datgridCmp.Rows.Add(adoRSetCmp.Fields(Col).Name, DBFTypeConv("ADOType", "Klartext", CStr(adoRSetCmp.Fields(Col).Type)), adoRSetCmp.Fields(Col).DefinedSize, "")
            If adoRSetCmp.Fields(Col).Name = KEYFIELDNAMES(KF_NAC) Then FNumNNCmp = Col
            If adoRSetCmp.Fields(Col).Name = KEYFIELDNAMES(KF_VOR) Then FNumVNCmp = Col
        Next Col

        ' Row 0 and the two name fields show their values in bold, so the record can be identified
        ' at a glance.
        datgridOrg.Item(3, 0).Style.Font = GloFontBold
        datgridOrg.Item(3, FNumNNOrg).Style.Font = GloFontBold
        datgridOrg.Item(3, FNumVNOrg).Style.Font = GloFontBold

        datgridCmp.Item(3, 0).Style.Font = GloFontBold
        datgridCmp.Item(3, FNumNNCmp).Style.Font = GloFontBold
        datgridCmp.Item(3, FNumVNCmp).Style.Font = GloFontBold

        ' Currency and decimal fields display as currency, and date fields with a defined size of
        ' 8 display with the "d" format.
        For Col = 0 To FCountOrg - 1
            MyType = datgridOrg.Item(1, Col).Value
            If MyType = "Währung" Or MyType = "Dezimalzahl" Then datgridOrg.Item(3, Col).Style.Format = "c"
            If MyType = "Datum/Uhrzeit" And datgridOrg.Item(2, Col).Value = 8 Then datgridOrg.Item(3, Col).Style.Format = "d"
        Next Col
        For Col = 0 To FCountCmp - 1
            MyType = datgridCmp.Item(1, Col).Value
            If MyType = "Währung" Or MyType = "Dezimalzahl" Then datgridCmp.Item(3, Col).Style.Format = "c"
            If MyType = "Datum/Uhrzeit" And datgridCmp.Item(2, Col).Value = 8 Then datgridCmp.Item(3, Col).Style.Format = "d"
        Next Col

        ' Names are compared exactly, and the first right field with the same name wins. A left
        ' field with no match keeps -1 in Org2Cmp, and so does its unmatched right counterpart in
        ' Cmp2Org.
        For Col = 0 To FCountOrg - 1
            MyFName = adoRSetOrg.Fields(Col).Name
            For myCol = 0 To FCountCmp - 1
                If MyFName = adoRSetCmp.Fields(myCol).Name Then
                    Org2Cmp(Col) = myCol
                    Cmp2Org(myCol) = Col
                    Exit For
                End If
            Next myCol
        Next Col

        ' A matched pair whose defined sizes differ gets a red size on both sides, which warns
        ' that copied Text values may be cut.
        For Col = 0 To FCountOrg - 1
            If Org2Cmp(Col) >= 0 Then
                If datgridOrg.Item(2, Col).Value <> datgridCmp.Item(2, Org2Cmp(Col)).Value Then
                    datgridOrg.Item(2, Col).Style.ForeColor = Color.Red
                    datgridCmp.Item(2, Org2Cmp(Col)).Style.ForeColor = Color.Red
                End If
            End If
        Next Col

        ' Clears column 1 first, because its back colour is the flag that the exclusion, hiding
        ' and difference tests read. "KTO" fields get a salmon, read-only value cell. Partnerless
        ' rows turn ControlDark in columns 1–3, which overrides that salmon.
        For Col = 0 To FCountOrg - 1
            datgridOrg.Item(1, Col).Style.BackColor = Nothing
            If Strings.Right(datgridOrg.Item(0, Col).Value, 3) = "KTO" Then
                datgridOrg.Item(3, Col).Style.BackColor = Color.LightSalmon : datgridOrg.Item(3, Col).ReadOnly = True
            Else
                datgridOrg.Item(3, Col).Style.BackColor = Nothing
            End If
            If Org2Cmp(Col) = -1 Then
                For myCol = 1 To 3
                    datgridOrg.Item(myCol, Col).Style.BackColor = SystemColors.ControlDark
                Next myCol
            End If
        Next Col

        For Col = 0 To FCountCmp - 1
            datgridCmp.Item(1, Col).Style.BackColor = Nothing
            If Strings.Right(datgridCmp.Item(0, Col).Value, 3) = "KTO" Then
                datgridCmp.Item(3, Col).Style.BackColor = Color.LightSalmon : datgridCmp.Item(3, Col).ReadOnly = True
            Else
                datgridCmp.Item(3, Col).Style.BackColor = Nothing
            End If
            If Cmp2Org(Col) = -1 Then
                For myCol = 1 To 3
                    datgridCmp.Item(myCol, Col).Style.BackColor = SystemColors.ControlDark
                Next myCol
            End If
        Next Col

        ' Saved exclusions are a string of two-digit row indices; for example, "0312" gives Col=1
        ' → "03" → row 3 and Col=3 → "12" → row 12. A trailing odd character is skipped because
        ' the loop stops at Len-1. Indices beyond the row count are ignored, and each excluded row
        ' also colours its partner on the right.
        MyText = OptionGet("DBDB" + Mid(DBFileCmp, Len(PathName(DBFileCmp))))
        If MyText <> "" Then
            For Col = 1 To Len(MyText) - 1 Step 2
                FInd = CShort(Val(Mid(MyText, Col, 2)))
                If FInd < datgridOrg.RowCount Then
                    For myCol = 1 To 3
                        datgridOrg.Item(myCol, FInd).Style.BackColor = ColorExclude
                        If Org2Cmp(FInd) >= 0 Then datgridCmp.Item(myCol, Org2Cmp(FInd)).Style.BackColor = ColorExclude
                    Next myCol
                End If
            Next Col
        End If

        OptionGetLocation(Me, "")
        SetColWidth()
        ' Both cursors are taken to be on their first record right after opening, so the positions
        ' start at 1.
        RNumOrg = 1 : RNumCmp = 1
        LoadFieldsToScreen()
    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Me.Close()
    End Sub

#Region "     Löschen    "
    ''' <summary>
    ''' Deletes the left record in two steps. The first click only stamps today into field 2, which
    ''' the message calls the exit date. The click after that, or any click when field 2 is not a
    ''' date, asks and then deletes the record by MNr from field 0.
    ''' </summary>
    Private Sub btnDeleteOrg_Click(sender As Object, e As EventArgs) Handles btnDeleteOrg.Click
        Dim RowNr As Short : Dim DatNew As Boolean = False
        Dim msgres As Integer

        ' DatNew is True when field 2 is not a date or already holds today. An empty date leaves
        ' it False, so the date is stamped first.
        If adoRSetOrg.Fields(2).Type <> DataTypeEnum.adDate Then DatNew = True
        If adoRSetOrg.Fields(2).Value IsNot System.DBNull.Value Then
            If adoRSetOrg.Fields(2).Value = Today Then DatNew = True
        End If
        If DatNew = False Then
            ' The old grid value of row 2 and the new date are logged before the field is
            ' overwritten.
            Call LogbuchWrite("Mitglieder", "K", adoRSetOrg.Fields(0).Value, adoRSetOrg.Fields(GloKeyF(KF_NAC)).Value & ", " & adoRSetOrg.Fields(GloKeyF(KF_VOR)).Value, adoRSetOrg.Fields(2).Name, "" & datgridOrg.Item(3, 2).Value, Today)
            MessageBox.Show("Es wurde das Austrittsdatum eingetragen." + vbCrLf + "Bei erneutem Aufruf wird gelöscht.", "Datensatz löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            datgridOrg.Item(3, 2).Value = Today
            ' The recordset field is set too, so the next click finds today here and moves on to
            ' deleting.
            adoRSetOrg.Fields(2).Value = Today
        Else
            msgres = MessageBox.Show("Den Datensatz der linken Seite löschen?", adoRSetOrg.Fields(FNumVNOrg).Value & " " & adoRSetOrg.Fields(FNumNNOrg).Value, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If msgres = DialogResult.Yes Then
                Try
                    GloADOConn.Execute("DELETE FROM Mitglieder WHERE MNr =" & CLng(adoRSetOrg.Fields(0).Value))
                    Call LogbuchWrite("Mitglieder", "D", adoRSetOrg.Fields(0).Value, adoRSetOrg.Fields(GloKeyF(KF_NAC)).Value & ", " & adoRSetOrg.Fields(GloKeyF(KF_VOR)).Value, "", "", "")
                    ' Requery puts the cursor back on the first record, so the position is clamped
                    ' to the new count and walked forward again. For example, at record 10 of 10
                    ' the count becomes 9, RNumOrg becomes 9, and MoveNext runs 8 times.
                    RCountOrg -= 1 : adoRSetOrg.Requery() : If RNumOrg > RCountOrg Then RNumOrg = RCountOrg
                    For RowNr = 1 To RNumOrg - 1 : adoRSetOrg.MoveNext() : Next RowNr
                    LoadFieldsToScreen()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Datensatz löschen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same two-step delete for the right record on ADOConnCmp; unlike the left side it writes no
    ''' Logbuch entries.
    ''' </summary>
    Private Sub btnDeleteCmp_Click(sender As Object, e As EventArgs) Handles btnDeleteCmp.Click
        Dim RowNr As Short : Dim DatNew As Boolean = False
        Dim msgres As Integer

        If adoRSetCmp.Fields(2).Type <> DataTypeEnum.adDate Then DatNew = True
        If adoRSetCmp.Fields(2).Value IsNot System.DBNull.Value Then
            If adoRSetCmp.Fields(2).Value = Today Then DatNew = True
        End If
        If DatNew = False Then
            MessageBox.Show("Es wurde das Austrittsdatum eingetragen." + vbCrLf + "Bei erneutem Aufruf wird gelöscht.", "Datensatz löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            datgridCmp.Item(3, 2).Value = Today
            adoRSetCmp.Fields(2).Value = Today
        Else
            msgres = MessageBox.Show("Den Datensatz der rechten Seite löschen?", adoRSetCmp.Fields(FNumVNCmp).Value & " " & adoRSetCmp.Fields(FNumNNCmp).Value, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If msgres = DialogResult.Yes Then
                Try
                    ADOConnCmp.Execute("DELETE FROM Mitglieder WHERE MNr =" & CLng(adoRSetCmp.Fields(0).Value))
                    RCountCmp -= 1 : adoRSetCmp.Requery() : If RNumCmp > RCountCmp Then RNumCmp = RCountCmp
                    For RowNr = 1 To RNumCmp - 1 : adoRSetCmp.MoveNext() : Next RowNr
                    LoadFieldsToScreen()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Datensatz löschen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            End If
        End If
    End Sub
#End Region

#Region " Datensatz hinzufügen "
    ''' <summary>
    ''' Appends the current left record to the right recordset, copying every matched, non-null
    ''' field. Afterwards the right side returns to its previous position number, not to the new
    ''' record.
    ''' </summary>
    Private Sub btnNewCmp_Click(sender As Object, e As EventArgs) Handles btnNewCmp.Click
        Dim FName As String : Dim IOrg, ICmp As Short
        Dim msgres As Integer

        FName = adoRSetOrg.Fields(FNumVNOrg).Value & " " & adoRSetOrg.Fields(FNumNNOrg).Value
        msgres = MessageBox.Show("Den Datensatz der linken Seite der rechten Seite hinzufügen?", FName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If msgres = DialogResult.Yes Then
            adoRSetCmp.AddNew()
            For ICmp = 0 To datgridCmp.Rows.Count - 1
                IOrg = Cmp2Org(ICmp)
                If IOrg >= 0 Then
                    If adoRSetOrg.Fields(IOrg).Value IsNot System.DBNull.Value Then
                        If datgridCmp.Item(1, ICmp).Value = "Text" Then
                            ' Text is cut to the target's defined size; for example, a
                            ' 30-character value into a Text field of size 20 keeps its first 20
                            ' characters.
                            adoRSetCmp.Fields(ICmp).Value = Strings.Left(adoRSetOrg.Fields(IOrg).Value, adoRSetCmp.Fields(ICmp).DefinedSize)
                        Else
                            adoRSetCmp.Fields(ICmp).Value = adoRSetOrg.Fields(IOrg).Value
                        End If
                    End If
                End If
            Next ICmp
            Try
                adoRSetCmp.UpdateBatch()
            Catch ex As Exception
                ' Any failure of the first UpdateBatch is treated as a duplicate MNr: field 0 gets
                ' MAX(MNr)+1 from the right database and the batch is sent again.
                MessageBox.Show("Die MNr ist schon vorhanden und wird neu berechnet.", "Datensatz hinzufügen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                adoRSetCmp.Fields(0).Value = GetNextMNrCmp()
                adoRSetCmp.UpdateBatch()
            End Try
            ' Requery and MoveFirst reset the cursor, so the loop below walks it forward to
            ' RNumCmp again so that it matches the shown position.
            adoRSetCmp.Requery(-1) : adoRSetCmp.MoveFirst() : RCountCmp += 1
            For ICmp = 1 To RNumCmp - 1 : adoRSetCmp.MoveNext() : Next ICmp
            LoadFieldsToScreen()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of btnNewCmp_Click for the right-to-left direction. Here ICmp walks the left rows and
    ''' IOrg holds the matching right index, taken from Org2Cmp.
    ''' </summary>
    Private Sub btnNewOrg_Click(sender As Object, e As EventArgs) Handles btnNewOrg.Click
        Dim FName As String : Dim IOrg, ICmp As Short
        Dim msgres As Integer

        FName = adoRSetCmp.Fields(FNumVNCmp).Value & " " & adoRSetCmp.Fields(FNumNNCmp).Value
        msgres = MessageBox.Show("Den Datensatz der rechten Seite der linken Seite hinzufügen?", FName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If msgres = DialogResult.Yes Then
            adoRSetOrg.AddNew()
            For ICmp = 0 To datgridOrg.Rows.Count - 1
                IOrg = Org2Cmp(ICmp)
                If IOrg >= 0 Then
                    If adoRSetCmp.Fields(IOrg).Value IsNot System.DBNull.Value Then
                        If datgridOrg.Item(1, ICmp).Value = "Text" Then
                            adoRSetOrg.Fields(ICmp).Value = Strings.Left(adoRSetCmp.Fields(IOrg).Value, adoRSetOrg.Fields(ICmp).DefinedSize)
                        Else
                            adoRSetOrg.Fields(ICmp).Value = adoRSetCmp.Fields(IOrg).Value
                        End If
                    End If
                End If
            Next ICmp
            ' The entry date field (KEYFIELDNAMES(KF_EIN)) must not be empty on the left side, so
            ' today's date is used when the copy left it empty.
            If adoRSetOrg.Fields(KEYFIELDNAMES(KF_EIN)).Value Is System.DBNull.Value Then
                MessageBox.Show("Es fehlt das Eintrittsdatum." + vbCrLf + "Es wird der " + CStr(Date.Today) + " eingetragen.", "Datensatz hinzufügen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                adoRSetOrg.Fields(KEYFIELDNAMES(KF_EIN)).Value = Date.Today
            End If
            Try
                adoRSetOrg.UpdateBatch()
                ' The log entry is written only when the first UpdateBatch succeeds.
                Call LogbuchWrite("Mitglieder", "N", adoRSetOrg.Fields(0).Value, adoRSetOrg.Fields(GloKeyF(KF_NAC)).Value & ", " & adoRSetOrg.Fields(GloKeyF(KF_VOR)).Value, "", "", "")
            Catch ex As Exception
                ' On failure the user chooses: either a new number from GetNextGMNr on GloADOConn
                ' followed by a retry, or CancelBatch and leave without requerying.
                msgres = MessageBox.Show("Die MNr ist schon vorhanden für:" & vbCrLf & vbCrLf & adoRSetOrg.Fields(GloKeyF(KF_VOR)).Value & " " & adoRSetOrg.Fields(GloKeyF(KF_NAC)).Value & vbCrLf & vbCrLf & "Soll das Mitglied mit neuer MNr eingetragen werden?", "Datensatz hinzufügen", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If msgres = DialogResult.Yes Then
                    adoRSetOrg.Fields(0).Value = GetNextGMNr(GloADOConn, False)
                    adoRSetOrg.UpdateBatch()
                Else
                    adoRSetOrg.CancelBatch()
                    Exit Sub
                End If
            End Try
            ' The position is restored as in btnNewCmp_Click, and RCountOrg grows by one.
            adoRSetOrg.Requery(-1) : adoRSetOrg.MoveFirst() : RCountOrg += 1
            For ICmp = 1 To RNumOrg - 1 : adoRSetOrg.MoveNext() : Next ICmp
            LoadFieldsToScreen()
        End If
    End Sub

    ''' <summary>
    ''' Returns MAX(MNr)+1 from the right database, or 1 when the table is empty and MAX returns
    ''' Null; for example, a maximum of 57 gives 58.
    ''' </summary>
    Private Function GetNextMNrCmp() As Integer
        Dim adoRSetMax As New ADODB.Recordset
        adoRSetMax.Open("Select MAX(MNr) from Mitglieder", ADOConnCmp, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        If adoRSetMax.Fields(0).Value Is System.DBNull.Value Then
            GetNextMNrCmp = 1
        Else
            GetNextMNrCmp = adoRSetMax.Fields(0).Value + 1
        End If
        adoRSetMax.Close()
    End Function
#End Region

#Region "     Code für die Klick-Events  mit Feldern übertragen   -  Kein Satzwechsel! "
    ''' <summary>
    ''' Copies every differing, non-excluded left value into the matching right field of the current
    ''' records, asking per field unless chNoMsgOrg is checked. SetDiff recolours everything at the
    ''' end.
    ''' </summary>
    Private Sub btnOrg2Cmp_Click(sender As Object, e As EventArgs) Handles btnOrg2Cmp.Click
        Dim IOrg, ICmp, Scrollhelp As Short : Dim msgres As DialogResult

        For IOrg = 0 To FCountOrg - 1
            ' A red value with no back colour marks a matched, non-excluded, non-"KTO" field whose
            ' values differ, since only SetDiffFont paints it red and only on matched rows. Row 0
            ' is never painted red, so it is never copied.
            If datgridOrg.Item(3, IOrg).Style.ForeColor = Color.Red And datgridOrg.Item(3, IOrg).Style.BackColor = Nothing Then
                datgridOrg.Rows(IOrg).Selected = True
                ICmp = Org2Cmp(IOrg)
                ' Org2Cmp(IOrg) is valid here because red rows always have a partner.
                datgridCmp.Rows(ICmp).Selected = True
                ' Scrolls so the row sits near the bottom of the view; for example, row 30 with 20
                ' rows shown gives 12 as the first displayed row, so row 30 is the second-to-last
                ' visible row.
                Scrollhelp = IOrg - datgridOrg.DisplayedRowCount(False) + 2
                If Scrollhelp > 0 Then datgridOrg.FirstDisplayedScrollingRowIndex = Scrollhelp
                Scrollhelp = ICmp - datgridCmp.DisplayedRowCount(False) + 2
                If Scrollhelp > 0 Then datgridCmp.FirstDisplayedScrollingRowIndex = Scrollhelp
                If chNoMsgOrg.Checked = False Then
                    msgres = MessageBox.Show(Chr(34) & datgridOrg.Item(3, IOrg).Value & Chr(34) & vbCrLf & vbCrLf & "nach" & vbCrLf & vbCrLf & Chr(34) & datgridCmp.Item(3, ICmp).Value & Chr(34) & vbCrLf & vbCrLf & "kopieren?", "Datenfeld: " & datgridOrg.Item(0, IOrg).Value, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                End If
                ' Cancel drops the pending change and stops the whole pass. Fields already copied
                ' in this pass have been committed by then.
                If msgres = DialogResult.Cancel Then
                    adoRSetCmp.CancelUpdate()
                    datgridOrg.Rows(IOrg).Selected = False
                    datgridCmp.Rows(ICmp).Selected = False
                    Exit For
                End If
                ' With chNoMsgOrg checked no box is shown, so the check box alone allows the copy.
                ' A Null value is copied as Null.
                If msgres = DialogResult.Yes Or chNoMsgOrg.Checked = True Then
                    If adoRSetOrg.Fields(IOrg).Value Is System.DBNull.Value Then
                        adoRSetCmp.Fields(ICmp).Value = System.DBNull.Value
                    Else
                        If datgridCmp.Item(1, ICmp).Value = "Text" Then
                            adoRSetCmp.Fields(ICmp).Value = Strings.Left(adoRSetOrg.Fields(IOrg).Value, adoRSetCmp.Fields(ICmp).DefinedSize)
                        Else
                            adoRSetCmp.Fields(ICmp).Value = adoRSetOrg.Fields(IOrg).Value
                        End If
                    End If
                    datgridCmp.Item(3, ICmp).Value = adoRSetCmp.Fields(ICmp).Value
                End If
                datgridOrg.Rows(IOrg).Selected = False
                datgridCmp.Rows(ICmp).Selected = False
                Try
                    ' Each field is committed right away, so one failing field is rejected by
                    ' UpdateError without undoing the fields before it.
                    adoRSetCmp.UpdateBatch()
                Catch ex As Exception
                    UpdateError(adoRSetCmp, ICmp, ex.Message)
                End Try
            End If
        Next IOrg
        SetDiff()
    End Sub

    ''' <summary>
    ''' Mirror of btnOrg2Cmp_Click from right to left. It also writes a log entry per copied field
    ''' with the old and the new value.
    ''' </summary>
    Private Sub btnCmp2Org_Click(sender As Object, e As EventArgs) Handles btnCmp2Org.Click
        Dim ICmp, IOrg, Scrollhelp As Short : Dim msgres As DialogResult
        Dim EMessage As String = ""

        For ICmp = 0 To FCountCmp - 1
            If datgridCmp.Item(3, ICmp).Style.ForeColor = Color.Red And datgridCmp.Item(3, ICmp).Style.BackColor = Nothing Then
                datgridCmp.Rows(ICmp).Selected = True
                IOrg = Cmp2Org(ICmp)
                datgridOrg.Rows(IOrg).Selected = True

                Scrollhelp = ICmp - datgridCmp.DisplayedRowCount(False) + 2
                If Scrollhelp > 0 Then datgridCmp.FirstDisplayedScrollingRowIndex = Scrollhelp
                Scrollhelp = IOrg - datgridOrg.DisplayedRowCount(False) + 2
                If Scrollhelp > 0 Then datgridOrg.FirstDisplayedScrollingRowIndex = Scrollhelp
                If chNoMsgCmp.Checked = False Then
                    msgres = MessageBox.Show(Chr(34) & datgridCmp.Item(3, ICmp).Value & Chr(34) & vbCrLf & vbCrLf & "nach" & vbCrLf & vbCrLf & Chr(34) & datgridOrg.Item(3, IOrg).Value & Chr(34) & vbCrLf & vbCrLf & "kopieren?", "Datenfeld: " & datgridCmp.Item(0, ICmp).Value, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                End If
                If msgres = DialogResult.Cancel Then
                    adoRSetOrg.CancelUpdate()
                    datgridCmp.Rows(ICmp).Selected = False
                    datgridOrg.Rows(IOrg).Selected = False
                    Exit For
                End If

                If msgres = DialogResult.Yes Or chNoMsgCmp.Checked = True Then
                    EMessage = ""
                    If adoRSetCmp.Fields(ICmp).Value Is System.DBNull.Value Then
                        adoRSetOrg.Fields(IOrg).Value = System.DBNull.Value
                    Else
                        ' EMessage takes the old left value before it is overwritten, for the log
                        ' entry. When Null is copied it stays empty.
                        EMessage &= adoRSetOrg.Fields(IOrg).Value
                        If datgridOrg.Item(1, IOrg).Value = "Text" Then
                            adoRSetOrg.Fields(IOrg).Value = Strings.Left(adoRSetCmp.Fields(ICmp).Value, adoRSetOrg.Fields(IOrg).DefinedSize)
                        Else
                            adoRSetOrg.Fields(IOrg).Value = adoRSetCmp.Fields(ICmp).Value
                        End If
                    End If
                    ' The grid gets a text version, with Null becoming "", so the cell never holds
                    ' DBNull.
                    datgridOrg.Item(3, IOrg).Value = "" & adoRSetOrg.Fields(IOrg).Value

                    Call LogbuchWrite("Mitglieder", "K", adoRSetOrg.Fields(0).Value, adoRSetOrg.Fields(GloKeyF(KF_NAC)).Value & ", " & adoRSetOrg.Fields(GloKeyF(KF_VOR)).Value, adoRSetOrg.Fields(IOrg).Name, EMessage, "" & adoRSetCmp.Fields(ICmp).Value)
                End If
                datgridCmp.Rows(ICmp).Selected = False
                datgridOrg.Rows(IOrg).Selected = False
                Try
                    adoRSetOrg.UpdateBatch()
                Catch ex As Exception
                    UpdateError(adoRSetOrg, IOrg, ex.Message)
                End Try
            End If
        Next ICmp
        SetDiff()
    End Sub

    ''' <summary>
    ''' The edited row index is the field index. The cell value is written to that field and
    ''' committed at once, and a failure shows the reason and discards the change.
    ''' </summary>
    Private Sub datgridOrg_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles datgridOrg.CellEndEdit
        Try
            adoRSetOrg.Fields(e.RowIndex).Value = datgridOrg.Item(3, e.RowIndex).Value
            adoRSetOrg.UpdateBatch()
        Catch ex As Exception
            UpdateError(adoRSetOrg, e.RowIndex, ex.Message)
        End Try
        SetDiff()
    End Sub

    Private Sub datgridcmp_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles datgridCmp.CellEndEdit
        Try
            adoRSetCmp.Fields(e.RowIndex).Value = datgridCmp.Item(3, e.RowIndex).Value
            adoRSetCmp.UpdateBatch()
        Catch ex As Exception
            UpdateError(adoRSetCmp, e.RowIndex, ex.Message)
        End Try
        SetDiff()
    End Sub

    ''' <summary>
    ''' The message title shows the field name with its value at that moment, then CancelUpdate
    ''' drops the pending edit.
    ''' </summary>
    Private Sub UpdateError(adoRSet As ADODB.Recordset, FInd As Short, EText As String)
        MessageBox.Show(EText + vbCrLf + vbCrLf + "Es erfolgt kein Eintrag.", adoRSet.Fields(FInd).Name + " = " & adoRSet.Fields(FInd).Value, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        adoRSet.CancelUpdate()
    End Sub

    ''' <summary>
    ''' Clicking a row header toggles exclusion of that row on both sides. The toggle only runs
    ''' while a selected row is found, always works on the clicked row e.RowIndex, and then clears
    ''' that row's selection.
    ''' </summary>
    Private Sub datgridOrg_RowHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles datgridOrg.RowHeaderMouseClick
        Dim Col As Short : Dim NewColor As Color
        For Each DatGridRow As DataGridViewRow In datgridOrg.Rows
            If DatGridRow.Selected Then
                If datgridOrg.Item(1, e.RowIndex).Style.BackColor = SystemColors.ControlDark Then Exit Sub        'Zeile darf nicht ausgeschlossen werden
                ' Toggling back to Nothing brings the row into comparison again, because
                ' SetDiffFont, FindDiff and the copy loops only act on cells without a back
                ' colour.
                If datgridOrg.Item(1, e.RowIndex).Style.BackColor = ColorExclude Then NewColor = Nothing Else NewColor = ColorExclude
                For Col = 1 To 3
                    datgridOrg.Item(Col, e.RowIndex).Style.BackColor = NewColor
                    If Org2Cmp(e.RowIndex) >= 0 Then datgridCmp.Item(Col, Org2Cmp(e.RowIndex)).Style.BackColor = NewColor
                Next Col
                datgridOrg.Rows(e.RowIndex).Selected = False
            End If
        Next DatGridRow
    End Sub
#End Region

#Region "    Code für die Klick-Events  mit Klick übertragen "
    Private Sub btnGoOn_Click(sender As Object, e As EventArgs) Handles btnGoOn.Click
        GoOn()
    End Sub

    Private Sub btnGoback_Click(sender As Object, e As EventArgs) Handles btnGoBack.Click
        GoBack()
    End Sub

    ''' <summary>
    ''' Steps both sides forward together until a record pair has a difference in a non-excluded
    ''' field or both sides are on their last record. DoEvents lets the position labels repaint
    ''' while the loop runs.
    ''' </summary>
    Private Sub GoOn()
        Do
            OrgNext() : CmpNext() : Application.DoEvents()
            laRNumOrg.Text = CStr(RNumOrg) : laRNumCmp.Text = CStr(RNumCmp)
        Loop Until (FindDiff() = True Or (RNumOrg = RCountOrg And RNumCmp = RCountCmp))
        LoadFieldsToScreen()
    End Sub

    ''' <summary>
    ''' Same as GoOn but backwards; it stops at a difference or when both sides are back at record
    ''' 1.
    ''' </summary>
    Private Sub GoBack()
        Do
            OrgPrev() : CmpPrev() : Application.DoEvents()
            laRNumOrg.Text = CStr(RNumOrg) : laRNumCmp.Text = CStr(RNumCmp)
        Loop Until (FindDiff() = True Or (RNumOrg = 1 And RNumCmp = 1))
        LoadFieldsToScreen()
    End Sub

#Region "      Prev und Next für Org und Cmp     "
    Private Sub btnOrgPrev_Click(sender As Object, e As EventArgs) Handles btnOrgPrev.Click
        OrgPrev() : LoadFieldsToScreen()
    End Sub

    Private Sub btnOrgNext_Click(sender As Object, e As EventArgs) Handles btnOrgNext.Click
        OrgNext() : LoadFieldsToScreen()
    End Sub

    Private Sub btnOrgFirst_Click(sender As Object, e As EventArgs) Handles btnOrgFirst.Click
        adoRSetOrg.MoveFirst() : RNumOrg = 1 : LoadFieldsToScreen()
    End Sub

    Private Sub btnCmpFirst_Click(sender As Object, e As EventArgs) Handles btnCmpFirst.Click
        adoRSetCmp.MoveFirst() : RNumCmp = 1 : LoadFieldsToScreen()
    End Sub

    Private Sub btnCmpPrev_Click(sender As Object, e As EventArgs) Handles btnCmpPrev.Click
        CmpPrev() : LoadFieldsToScreen()
    End Sub

    Private Sub btnCmpNext_Click(sender As Object, e As EventArgs) Handles btnCmpNext.Click
        CmpNext() : LoadFieldsToScreen()
    End Sub

    Private Sub btnBothPrev_Click(sender As Object, e As EventArgs) Handles btnBothPrev.Click
        OrgPrev() : CmpPrev() : LoadFieldsToScreen()
    End Sub

    Private Sub btnBothNext_Click(sender As Object, e As EventArgs) Handles btnBothNext.Click
        OrgNext() : CmpNext() : LoadFieldsToScreen()
    End Sub

    ''' <summary>
    ''' At the first record it only re-anchors the cursor, so the position never drops below 1.
    ''' </summary>
    Private Sub OrgPrev()
        If RNumOrg < 2 Then adoRSetOrg.MoveFirst() : Exit Sub
        adoRSetOrg.MovePrevious() : RNumOrg -= 1
    End Sub

    ''' <summary>
    ''' Past the end it moves back to the last record and pins the position; for example, with 5
    ''' records at position 5, MoveNext hits EOF and RNumOrg returns from 6 to 5.
    ''' </summary>
    Private Sub OrgNext()
        adoRSetOrg.MoveNext() : RNumOrg += 1
        If adoRSetOrg.EOF = True Then adoRSetOrg.MoveLast() : RNumOrg = RCountOrg
    End Sub

    Private Sub CmpPrev()
        If RNumCmp < 2 Then adoRSetCmp.MoveFirst() : Exit Sub
        adoRSetCmp.MovePrevious() : RNumCmp -= 1
    End Sub

    Private Sub CmpNext()
        adoRSetCmp.MoveNext() : RNumCmp += 1
        If adoRSetCmp.EOF = True Then adoRSetCmp.MoveLast() : RNumCmp = RCountCmp
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Checked lets rows grow to fit their content. While it is on, the two hide toggles are
    ''' disabled.
    ''' </summary>
    Private Sub chRowHeight_CheckedChanged(sender As Object, e As EventArgs) Handles chRowHeight.CheckedChanged
        If chRowHeight.Checked = True Then
            datgridOrg.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllHeaders
            datgridCmp.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllHeaders
            chRowHeightSilver.Enabled = False
            chRowHeightGrey.Enabled = False
            chRowHeight.ImageKey = "höher"
        Else
            datgridOrg.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            datgridCmp.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            chRowHeightSilver.Enabled = True
            chRowHeightGrey.Enabled = True
            chRowHeight.ImageKey = "niedriger"
        End If
    End Sub

    ''' <summary>
    ''' Squeezes excluded rows, found by their column 1 colour, to a height of 5 or restores them to
    ''' the column header height.
    ''' </summary>
    Private Sub chRowHeightSilver_CheckedChanged(sender As Object, e As EventArgs) Handles chRowHeightSilver.CheckedChanged
        Dim Row As Short
        For Row = 0 To datgridOrg.Rows.Count - 1
            If datgridOrg.Item(1, Row).Style.BackColor = ColorExclude Then
                If chRowHeightSilver.Checked = True Then
                    datgridOrg.Rows(Row).Height = 5
                Else
                    datgridOrg.Rows(Row).Height = datgridOrg.ColumnHeadersHeight
                End If
            End If
        Next Row
        For Row = 0 To datgridCmp.Rows.Count - 1
            If datgridCmp.Item(1, Row).Style.BackColor = ColorExclude Then
                If chRowHeightSilver.Checked = True Then
                    datgridCmp.Rows(Row).Height = 5
                Else
                    datgridCmp.Rows(Row).Height = datgridOrg.ColumnHeadersHeight
                End If
            End If
        Next Row
        If chRowHeightSilver.Checked = True Then
            chRowHeightSilver.ImageKey = "höher"
        Else
            chRowHeightSilver.ImageKey = "niedriger"
        End If
    End Sub

    ''' <summary>
    ''' Same as the handler above, but for partnerless rows, which are marked ControlDark.
    ''' </summary>
    Private Sub chRowHeightGrey_CheckedChanged(sender As Object, e As EventArgs) Handles chRowHeightGrey.CheckedChanged
        Dim Row As Short
        For Row = 0 To datgridOrg.Rows.Count - 1
            If datgridOrg.Item(1, Row).Style.BackColor = SystemColors.ControlDark Then
                If chRowHeightGrey.Checked = True Then
                    datgridOrg.Rows(Row).Height = 5
                Else
                    datgridOrg.Rows(Row).Height = datgridOrg.ColumnHeadersHeight
                End If
            End If
        Next Row
        For Row = 0 To datgridCmp.Rows.Count - 1
            If datgridCmp.Item(1, Row).Style.BackColor = SystemColors.ControlDark Then
                If chRowHeightGrey.Checked = True Then
                    datgridCmp.Rows(Row).Height = 5
                Else
                    datgridCmp.Rows(Row).Height = datgridOrg.ColumnHeadersHeight
                End If
            End If
        Next Row
        If chRowHeightGrey.Checked = True Then
            chRowHeightGrey.ImageKey = "höher"
        Else
            chRowHeightGrey.ImageKey = "niedriger"
        End If
    End Sub


    ''' <summary>
    ''' Puts the current record of each side into column 3, resets all value colours to black,
    ''' updates the position labels and lets SetDiff mark the differences.
    ''' </summary>
    Private Sub LoadFieldsToScreen()
        Dim Fieldnr, MyCount As Short
        MyCount = datgridOrg.Rows.Count - 1
        For Fieldnr = 0 To MyCount
            datgridOrg.Item(3, Fieldnr).Style.ForeColor = Color.Black
            If RNumOrg > 0 Then datgridOrg.Item(3, Fieldnr).Value = adoRSetOrg.Fields(Fieldnr).Value
        Next Fieldnr
        MyCount = datgridCmp.Rows.Count - 1
        For Fieldnr = 0 To MyCount
            datgridCmp.Item(3, Fieldnr).Style.ForeColor = Color.Black
            If RNumOrg > 0 Then datgridCmp.Item(3, Fieldnr).Value = adoRSetCmp.Fields(Fieldnr).Value
        Next Fieldnr
        laRNumOrg.Text = CStr(RNumOrg) : laRNumCmp.Text = CStr(RNumCmp)
        SetDiff()
    End Sub

    ''' <summary>
    ''' Compares the matched fields as text, so Null and "" count as equal, as do a number 5 and the
    ''' text "5". Both cells of a pair are then styled.
    ''' </summary>
    Private Sub SetDiff()
        Dim FieldnrOrg As Short : Dim WertOrg, WertCmp As String : WertOrg = "" : WertCmp = ""
        For FieldnrOrg = 0 To FCountOrg - 1
            If Org2Cmp(FieldnrOrg) >= 0 Then
                WertOrg = "" & adoRSetOrg.Fields(FieldnrOrg).Value
                WertCmp = "" & adoRSetCmp.Fields(Org2Cmp(FieldnrOrg)).Value
                SetDiffFont(datgridOrg, True, 3, FieldnrOrg, WertOrg = WertCmp)
                SetDiffFont(datgridCmp, False, 3, Org2Cmp(FieldnrOrg), WertOrg = WertCmp)
            End If
        Next FieldnrOrg
    End Sub

    ''' <summary>
    ''' Recolours only cells without a back colour, so excluded, partnerless and "KTO" cells keep
    ''' their look. Row 0 is left alone, and the name rows always end up bold whatever the result.
    ''' </summary>
    Private Sub SetDiffFont(DatGrid As DataGridView, Org As Boolean, Col As Short, Row As Short, eq As Boolean)
        If Row <> 0 Then
            If DatGrid.Item(Col, Row).Style.BackColor = Nothing Then
                If eq Then
                    DatGrid.Item(Col, Row).Style.ForeColor = Color.Black()
                    DatGrid.Item(Col, Row).Style.Font = GloFontRegular
                Else
                    DatGrid.Item(Col, Row).Style.ForeColor = Color.Red()
                    DatGrid.Item(Col, Row).Style.Font = GloFontBold
                End If
            End If
            If (Org And (Row = FNumNNOrg Or Row = FNumVNOrg)) Then DatGrid.Item(Col, Row).Style.Font = GloFontBold
            If (Not Org And (Row = FNumNNCmp Or Row = FNumVNCmp)) Then DatGrid.Item(Col, Row).Style.Font = GloFontBold
        End If
    End Sub

    ''' <summary>
    ''' Returns True at the first matched field whose text differs, unless the left row is marked in
    ''' column 1. "KTO" rows and row 0 do count here, unlike in SetDiffFont and the copy loops.
    ''' </summary>
    Private Function FindDiff() As Boolean
        Dim FInd As Short : Dim WertOrg As String = "" : Dim WertCmp As String = ""
        FindDiff = False
        For FInd = 0 To FCountOrg - 1
            If Org2Cmp(FInd) >= 0 Then
                If RNumOrg > 0 Then WertOrg = "" & adoRSetOrg.Fields(FInd).Value
                If RNumCmp > 0 Then WertCmp = "" & adoRSetCmp.Fields(Org2Cmp(FInd)).Value
                If WertOrg <> WertCmp And datgridOrg.Item(1, FInd).Style.BackColor = Nothing Then
                    FindDiff = True
                    Exit For
                End If
            End If
        Next FInd
    End Function

    Private Sub SplitContainerGrids_Resize(sender As Object, e As EventArgs) Handles SplitContainerGrid.Resize
        SetColWidth()
    End Sub

    Private Sub SplitContainerGrids_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainerGrid.SplitterMoved
        SetColWidth()
    End Sub

    ''' <summary>
    ''' Splits each grid's width minus 70 into tenths for the columns in the ratio 2:2:1:5; for
    ''' example, a width of 1070 gives 200, 200, 100 and 500. Errors, such as those from a very
    ''' narrow grid, are ignored.
    ''' </summary>
    Private Sub SetColWidth()
        Dim ColWidth As Short
        On Error Resume Next
        ColWidth = (datgridOrg.Width - 70) / 10
        datgridOrg.Columns(0).Width = ColWidth * 2 : datgridOrg.Columns(1).Width = ColWidth * 2 : datgridOrg.Columns(2).Width = ColWidth : datgridOrg.Columns(3).Width = ColWidth * 5
        ColWidth = (datgridCmp.Width - 70) / 10
        datgridCmp.Columns(0).Width = ColWidth * 2 : datgridCmp.Columns(1).Width = ColWidth * 2 : datgridCmp.Columns(2).Width = ColWidth : datgridCmp.Columns(3).Width = ColWidth * 5
    End Sub

    ''' <summary>
    ''' Closes both recordsets and the right connection, ignoring errors, and stores the window
    ''' location and the excluded rows.
    ''' </summary>
    Private Sub Me_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim FInd As Short : Dim MyText As String = ""
        On Error Resume Next
        adoRSetOrg.Close() : adoRSetCmp.Close() : ADOConnCmp.Close()
        OptionPutLocation(Me, "")
        ' Builds the same two-digit list that the Load handler reads; for example, rows 3 and 12
        ' give "0312". Cutting it to 80 characters keeps at most 40 rows.
        For FInd = 0 To datgridOrg.RowCount - 1
            If datgridOrg.Item(1, FInd).Style.BackColor = ColorExclude Then MyText = MyText + Format(FInd, "0#")
        Next FInd
        OptionPut("DBDB" + Mid(DBFileCmp, Len(PathName(DBFileCmp))), Strings.Left(MyText, 80))
    End Sub

    ''' <summary>
    ''' PageDown runs GoBack and PageUp runs GoOn.
    ''' </summary>
    Private Sub frmDB_Compare_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.PageDown Then GoBack()
        If e.KeyCode = Keys.PageUp Then GoOn()
    End Sub
End Class
