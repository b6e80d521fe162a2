''' <summary>
''' Dialog for building, testing, saving and applying a SQL selection query over the "Mitglieder"
''' table or another table passed to Start. Start fills the combos, loads the column list and stored
''' queries, puts the current global query into texSQL and blocks in ShowDialog. The query is held
''' as four parts labelled S, R, A and O. GetQueryPart splits them out of texSQL, the BuildPart_*
''' functions make replacement parts from the controls, and QuerySyntheseDB joins them again. Every
''' change to texSQL runs QueryTest, which sets the window title and the OK button. myOK_MyClick
''' then either runs an action query or writes the query back to GloMiQuery or GloGuQuery.
''' </summary>
Public Class frmMG_Query
    ' Passt den Operanden- Prozessor an den Feldtyp an
    Private FieldType() As String
    ''' <summary>
    ''' Bound to GloADOConn in Start. It is used to read stored views and procedures and to add
    ''' sample views when no server is selected.
    ''' </summary>
    Private adoxCatalog As New ADOX.Catalog
    ''' <summary>
    ''' Set once by Start. It picks the source table, which global query is read and written, and
    ''' the "G" postfix for favourites when it is "Gruppen".
    ''' </summary>
    Private TableName As String = ""

    ''' <summary>
    ''' Entry point for the form: it must be called instead of Show, because it fills every combo
    ''' and returns only after the modal dialog closes.
    ''' </summary>
    Friend Sub Start(Optional ByVal TName As String = "Mitglieder")
        TableName = TName
        Me.Text = TableName & " auswählen"

        'Operator-Combo füllen
        coxOperator.Items.Add("=")
        coxOperator.Items.Add("<>")
        coxOperator.Items.Add("<")
        coxOperator.Items.Add(">")
        coxOperator.Items.Add("<=")
        coxOperator.Items.Add(">=")
        coxOperator.Items.Add("LIKE")
        coxOperator.Items.Add("IS NULL")
        coxOperator.Items.Add("IS NOT NULL")
        coxOperator.SelectedIndex = 0
        'Combo für Datumsbestandteil(e) im Formel-Modus
        coxFieldDatePart.Items.Add("Datum")
        coxFieldDatePart.Items.Add("Tag")
        coxFieldDatePart.Items.Add("Monat")
        coxFieldDatePart.Items.Add("Jahr")
        coxFieldDatePart.SelectedIndex = 0
        'Combo für Datumsbestandteil(e) im Formel-Modus (sort)
        coxSort1DatePart.Items.Add("Datum")
        coxSort1DatePart.Items.Add("Tag")
        coxSort1DatePart.Items.Add("Monat")
        coxSort1DatePart.Items.Add("Jahr")
        coxSort1DatePart.SelectedIndex = 0
        coxSort2DatePart.Items.Add("Datum")
        coxSort2DatePart.Items.Add("Tag")
        coxSort2DatePart.Items.Add("Monat")
        coxSort2DatePart.Items.Add("Jahr")
        coxSort2DatePart.SelectedIndex = 0
        coxSort3DatePart.Items.Add("Datum")
        coxSort3DatePart.Items.Add("Tag")
        coxSort3DatePart.Items.Add("Monat")
        coxSort3DatePart.Items.Add("Jahr")
        coxSort3DatePart.SelectedIndex = 0

        ' The catalog needs the connection before lisStoredQueries_Click or btnMuster_Click can
        ' use it.
        adoxCatalog.ActiveConnection = GloADOConn
        lisStoredQueries_Fill()
        ' Selecting item 0 inside coxFields_Fill raises coxField_SelectedIndexChanged, so
        ' FieldType is already filled by the time that handler reads it.
        coxFields_Fill()

        ' 3: Soll- und Ist-SEPA, 4: nur Ist-SEPA
        SollIstFillCombo(Me.coxBtgKto, 3, "Mitglieder")
        ' The account group is usable only when the combo offers something other than the "- leer
        ' -" placeholder.
        groupKonten.Enabled = (Me.coxBtgKto.Text <> "- leer -")

        ' Abfrage setzen
        If TableName = "Mitglieder" Then
            ' Setting the text raises TextChanged, which runs QueryTest, so the dialog opens with
            ' the count of the current query already in its title.
            Me.texSQL.Text = GloMiQuery
        Else
            Me.texSQL.Text = GloGuQuery
        End If
        ' Referenz-Datum setzen
        Me.dtpDatum.Value = CDate(DBAccessDateToDatum(GloRefDateAccess))
        ' Buttons für Sonder-Auswahl und Formeln
        Me.btnKto5.Enabled = (GloKeyF(KF_ZHL) > 0)
        ' The radio buttons are set in code here, which does not raise their Click handlers, so
        ' the query text is not rebuilt.
        radMitgl_Set()

        ' Start does not return until the dialog is closed; callers read the result from
        ' DialogResult and the global query strings.
        Me.ShowDialog()
    End Sub

    ' Form Schließen/ laden / enable Escape
    Private Sub frmDB_Query_FormClosing(ByVal sender As Object, _
                                        ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Positionierung speichern
        If ((GloFunctionReduc And 1) <> 1) Then OptionPutLocation(Me, "")

    End Sub
    ''' <summary>
    ''' In reduced mode (bit 0 of GloFunctionReduc set), the builder groups are hidden and the SQL
    ''' box, buttons and query list are moved to fixed positions in a smaller fixed-size window.
    ''' Otherwise the saved window position is restored, and FormClosing saves it again under the
    ''' same condition.
    ''' </summary>
    Private Sub frmDB_Query_Load(ByVal sender As Object, _
                      ByVal e As System.EventArgs) _
                                       Handles MyBase.Load

        ' Left edge shared by the moved SQL label, SQL box and button group in reduced mode.
        Const IntervalLeft As Int16 = 278
        Dim AnchorCode As AnchorStyles

        Call SetHelpTopic(Me, "MenuMitglieder_Query")

        'Groß-BIG-Fonts
        Call SetControlFont(Me)

        'bool Funktionen
        If (GloFunctionReduc And 1) = 1 Then

            GroupBox1.Visible = False
            groupKonten.Visible = False
            GroupBox4.Visible = False

            LabSQL.Top = 10
            LabSQL.Left = IntervalLeft
            texSQL.Top = 35
            texSQL.Left = IntervalLeft

            AnchorCode = AnchorStyles.Top Or AnchorStyles.Left

            texSQL.Anchor = AnchorCode
            groupButtons.Top = 170
            groupButtons.Left = IntervalLeft
            groupButtons.Anchor = AnchorCode
            groupQueries.Top = 10
            groupQueries.Width = 258
            groupQueries.Anchor = AnchorCode
            groupQueries.Text = "Gespeicherte Abfragen:"

            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            Me.Height = 300
            Me.Width = 670
        Else
            Call OptionGetLocation(Me, "")
        End If

    End Sub
    ''' <summary>
    ''' Escape (character 27) typed into the field combo closes the form.
    ''' </summary>
    Private Sub coxField_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles coxField.KeyPress
        If Asc(e.KeyChar) = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Reads the R part of the current query and checks the matching radio button: "0" all, "1"
    ''' active, "2" old, "3" new. Any other value leaves the radios unchanged.
    ''' BuildPart_WHERE_Refdate produces the same codes in the other direction.
    ''' </summary>
    Private Sub radMitgl_Set()
        ' Mitglieder-Auswahl setzen
        Select Case GetQueryPart(Me.texSQL.Text, "R")
            Case "0" : Me.radMitglAll.Checked = True
            Case "1" : Me.radMitglAct.Checked = True
            Case "2" : Me.radMitglOld.Checked = True
            Case "3" : Me.radMitglNew.Checked = True
        End Select
    End Sub
    ''' <summary>
    ''' FieldType is indexed by the selected position, so the type label always matches the chosen
    ''' column. For a yes/no column the operator and operand are preset to "= TRUE", and the
    ''' keyboard handler then toggles the value.
    ''' </summary>
    Private Sub coxField_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles coxField.SelectedIndexChanged
        ' Set "Wert als ..."
        labOperandHelp.Text = FieldType(coxField.SelectedIndex)
        ' Operand-Text löschen
        Me.texOperand.Text = ""
        If (Me.labOperandHelp.Text = "Ja/Nein") Then
            Me.coxOperator.Text = "="
            Me.texOperand.Text = "TRUE"
        End If
        ' The date part combo appears only for date/time columns; FieldForm uses it only while it
        ' is visible.
        coxFieldDatePart.Visible = (FieldType(coxField.SelectedIndex) = "Datum/Uhrzeit")
        If coxFieldDatePart.Visible Then
            ' When the index is already 0, setting it again does not raise the change event, so
            ' the label keeps the column type text "Datum/Uhrzeit". BuildPart_WHERE still treats
            ' it as a date, because it tests only the first five characters.
            coxFieldDatePart.SelectedIndex = 0
        End If
        ' Ausblenden des Operanden und Options-Button wenn notwendig
        CheckSetting()
    End Sub
    ''' <summary>
    ''' The label text chosen here also drives BuildPart_WHERE: only "Datum" starts with "Datum" and
    ''' gets date conversion, while day, month and year operands are passed on as plain numbers.
    ''' </summary>
    Private Sub coxFieldDatePart_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles coxFieldDatePart.SelectedIndexChanged
        Select Case coxFieldDatePart.SelectedIndex
            Case 0 : labOperandHelp.Text = "Datum"
            Case 1 : labOperandHelp.Text = "Nummer des Tages"
            Case 2 : labOperandHelp.Text = "Nummer des Monats"
            Case 3 : labOperandHelp.Text = "Jahr"
        End Select
    End Sub
    ''' <summary>
    ''' For "Ganze Zahl", a key that is not a digit or backspace is not suppressed; instead a
    ''' backspace is queued with SendKeys to remove it after it arrives. The check is skipped while
    ''' the box is empty, so the first character is never removed. For "Ja/Nein", any key toggles
    ''' between TRUE and FALSE and the typed key itself is swallowed.
    ''' </summary>
    Private Sub texOperand_KeyPress(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                    Handles texOperand.KeyPress
        ' Prüfen auf gültige Integer-Werte
        If (labOperandHelp.Text = "Ganze Zahl") AndAlso _
               InStr("0123456789", CStr(e.KeyChar)) = 0 AndAlso _
               e.KeyChar <> ChrW(8) AndAlso _
                      (Me.texOperand.Text <> "") Then '8 = BackSpace = delete one character
            SendKeys.Send(ChrW(8))
        End If
        If (Me.labOperandHelp.Text = "Ja/Nein") Then
            'Ja/Nein umschalten
            If (Me.texOperand.Text = "FALSE") Then
                Me.texOperand.Text = "TRUE"
                e.Handled = True
            Else
                Me.texOperand.Text = "FALSE"
                e.Handled = True
            End If
        End If
        ' Ausblenden des Operanden und Options-Button wenn notwendig
        CheckSetting()
    End Sub
    ''' <summary>
    ''' Runs the base query from GetMGSelectedQuery only to read its column names and types, then
    ''' closes the recordset again. The field combo and all three sort combos are cleared and
    ''' refilled, and FieldType is resized to the column count.
    ''' </summary>
    Private Sub coxFields_Fill()

        ' coxField mit Feldern von Mitglieder
        'Verbindung öffnen, Recordset aufbauen, coxfield füllen, Recordset schließen
        Dim FieldCount As Int16, I As Int16
        Dim SQLAdo As String
        Dim AdoRecordset As New ADODB.Recordset


        Call DBOpenMyADODBConn(GloADOConn, GloDBLocalOrServer)

        SQLAdo = GetMGSelectedQuery(0, False, TableName)
        AdoRecordset.Open(SQLAdo, GloADOConn, _
                        ADODB.CursorTypeEnum.adOpenDynamic, _
                        ADODB.LockTypeEnum.adLockUnspecified)
        FieldCount = AdoRecordset.Fields.Count
        coxField.Items.Clear()
        coxSort1.Items.Clear()
        coxSort2.Items.Clear()
        coxSort3.Items.Clear()
        ' Upper bound FieldCount - 1 gives one slot per column; for example, 12 columns give
        ' indexes 0 to 11, matching the combo item indexes.
        ReDim FieldType(FieldCount - 1)
        For I = 0 To FieldCount - 1
            ' Feldname-Combo-Konternfilter
            coxField.Items.Add(AdoRecordset.Fields(I).Name)
            coxSort1.Items.Add(AdoRecordset.Fields(I).Name)
            coxSort2.Items.Add(AdoRecordset.Fields(I).Name)
            coxSort3.Items.Add(AdoRecordset.Fields(I).Name)

            ' The ADO type number is passed as text to DBFTypeConv, and the readable name returned
            ' is what the operand checks compare against, such as "Text", "Ganze Zahl", "Ja/Nein"
            ' or "Datum/Uhrzeit".
            FieldType(I) = DBFTypeConv("ADOType", "Klartext", CStr(AdoRecordset.Fields(I).Type))
        Next
        ' Raises coxField_SelectedIndexChanged for the first column, which sets the type label and
        ' runs CheckSetting.
        coxField.SelectedIndex = 0
        ' The sort combos start empty, so BuildPart_ORDER returns "keine" until a sort field is
        ' picked.
        coxSort1.Text = ""
        coxSort2.Text = ""
        coxSort3.Text = ""
        AdoRecordset.Close()

    End Sub
    ''' <summary>
    ''' Only the first sort combo re-runs CheckSetting, because radSort is enabled by coxSort1
    ''' alone; the second and third sort fields only toggle their date part combos.
    ''' </summary>
    Private Sub coxSort1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles coxSort1.SelectedIndexChanged
        coxSort1DatePart.Visible = (FieldType(coxSort1.SelectedIndex) = "Datum/Uhrzeit")
        CheckSetting()
    End Sub
    Private Sub coxSort2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles coxSort2.SelectedIndexChanged
        coxSort2DatePart.Visible = (FieldType(coxSort2.SelectedIndex) = "Datum/Uhrzeit")
    End Sub
    Private Sub coxSort3_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles coxSort3.SelectedIndexChanged
        coxSort3DatePart.Visible = (FieldType(coxSort3.SelectedIndex) = "Datum/Uhrzeit")
    End Sub
    ''' <summary>
    ''' These radio handlers act only on Click, so checking a radio button in code does not rebuild
    ''' the query.
    ''' </summary>
    Private Sub radNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radNew.Click
        If radNew.Checked Then BuildSQL_New()
    End Sub
    Private Sub radAND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radAND.Click
        If radAND.Checked Then BuildSQL_AND_OR(False)
    End Sub
    Private Sub radOR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radOR.Click
        If radOR.Checked Then BuildSQL_AND_OR(True)
    End Sub
    Private Sub radSort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSort.Click
        If radSort.Checked Then BuildSQL_Sort()
    End Sub
    ''' <summary>
    ''' A change of member filter rewrites only the R part, and only when there is already a query
    ''' to rewrite.
    ''' </summary>
    Private Sub radMitglRef_Click(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) _
                                  Handles radMitglOld.Click, _
                                          radMitglAct.Click, _
                                          radMitglAll.Click, _
                                          radMitglNew.Click
        If Me.texSQL.Text <> "" Then BuildSQL_Refdate()
    End Sub

    ''' <summary>
    ''' Keeps the S, R and O parts and combines the old A part with the new condition from
    ''' BuildPart_WHERE. If A is empty, the new condition replaces it. If there is no new condition
    ''' ("keine"), the old A part is kept. Otherwise both are wrapped, for example old "([X] = 1)"
    ''' and new "([Y] &gt; 2)" with O = True give "(([X] = 1) OR ([Y] &gt; 2))". Repeated clicks
    ''' nest further parentheses.
    ''' </summary>
    Private Sub BuildSQL_AND_OR(ByVal O As Boolean)
        Dim SQLS As String, SQLR As String, SQLA As String, SQLO As String, _
            PartA As String, SQLNeu As String
        SQLS = GetQueryPart(Me.texSQL.Text, "S")
        SQLR = GetQueryPart(Me.texSQL.Text, "R")
        SQLA = GetQueryPart(Me.texSQL.Text, "A")
        SQLO = GetQueryPart(Me.texSQL.Text, "O")

        PartA = BuildPart_WHERE()

        ' Verknüpfung
        If SQLA = "" Then
            SQLNeu = PartA
        ElseIf PartA = "keine" Then
            SQLNeu = SQLA
        Else
            SQLNeu = "(" & SQLA
            If O Then SQLNeu = SQLNeu & " OR " Else SQLNeu = SQLNeu & " AND "
            SQLNeu = SQLNeu & PartA & ")"
        End If
        ' CShort needs the R part to be numeric text; the trailing semicolon is added here and not
        ' by QuerySyntheseDB.
        Me.texSQL.Text = QuerySyntheseDB(SQLS, CShort(SQLR), _
                                        SQLNeu, SQLO) & ";"

    End Sub
    ''' <summary>
    ''' Replaces only the O part with the sort order from the three sort combos and keeps S, R and A
    ''' from the current text.
    ''' </summary>
    Private Sub BuildSQL_Sort()
        Dim SQLS As String, SQLR As String, SQLA As String, SQLO As String, _
            SQLNeu As String
        SQLS = GetQueryPart(Me.texSQL.Text, "S")
        SQLR = GetQueryPart(Me.texSQL.Text, "R")
        SQLA = GetQueryPart(Me.texSQL.Text, "A")
        SQLO = GetQueryPart(Me.texSQL.Text, "O")

        ' The O value read from the text just above is discarded; the new order fully replaces it,
        ' or becomes "keine" when coxSort1 to coxSort3 are all empty.
        SQLO = BuildPart_ORDER()

        ' Verknüpfung
        SQLNeu = QuerySyntheseDB(SQLS, CShort(SQLR), _
                                        SQLA, SQLO) & ";"
        Me.texSQL.Text = SQLNeu
    End Sub
    ''' <summary>
    ''' Replaces only the R part with the code of the checked member radio button.
    ''' </summary>
    Private Sub BuildSQL_Refdate()
        Dim SQLS As String, SQLR As String, SQLA As String, SQLO As String
        SQLS = GetQueryPart(Me.texSQL.Text, "S")
        SQLR = GetQueryPart(Me.texSQL.Text, "R")
        SQLA = GetQueryPart(Me.texSQL.Text, "A")
        SQLO = GetQueryPart(Me.texSQL.Text, "O")

        SQLR = BuildPart_WHERE_Refdate()

        ' Verknüpfung
        Me.texSQL.Text = QuerySyntheseDB(SQLS, CShort(SQLR), _
                                        SQLA, SQLO) & ";"
    End Sub
    ''' <summary>
    ''' Starts a fresh query on TableName from the current condition, member filter and sort
    ''' controls, ignoring whatever texSQL held before.
    ''' </summary>
    Private Sub BuildSQL_New()
        Dim PartA As String, PartO As String, SQLR As String
        PartA = BuildPart_WHERE()
        SQLR = BuildPart_WHERE_Refdate()
        PartO = BuildPart_ORDER()

        Me.texSQL.Text = QuerySyntheseDB("SELECT * FROM " & TableName, _
                                        CShort(SQLR), _
                                        PartA, PartO) & ";"
    End Sub
    ''' <summary>
    ''' Returns "0" to "3" for the checked member radio button, which is the same code radMitgl_Set
    ''' reads back. With none checked the result stays empty.
    ''' </summary>
    Private Function BuildPart_WHERE_Refdate() As String
        BuildPart_WHERE_Refdate = ""
        ' Filterung "aktiv / inaktiv"
        If radMitglAll.Checked Then BuildPart_WHERE_Refdate = CStr(0)
        If radMitglAct.Checked Then BuildPart_WHERE_Refdate = CStr(1)
        If radMitglOld.Checked Then BuildPart_WHERE_Refdate = CStr(2)
        If radMitglNew.Checked Then BuildPart_WHERE_Refdate = CStr(3)
    End Function
    ''' <summary>
    ''' Builds one bracketed condition from the field, operator and operand controls, or returns
    ''' "keine" when the operand ends up empty. IS NULL and IS NOT NULL ignore the operand. For a
    ''' text field "N" with LIKE and operand "Mei", the value becomes "%Mei%" and then "'%Mei%'",
    ''' giving "([N] LIKE '%Mei%')". With "Mei*" the star is turned into "%", giving "([N] LIKE
    ''' 'Mei%')".
    ''' </summary>
    Private Function BuildPart_WHERE() As String
        'String für Part AWHERE bilden, übergeben wird nur Verknüpfungsart
        Dim OperandValue As String, PartA As String = "keine"

        If coxOperator.Text = "IS NULL" Or coxOperator.Text = "IS NOT NULL" Then
            PartA = "(" & FieldForm(coxField.Name, coxField.Text) & " " & coxOperator.Text & ")"
        Else
            'Übernahme-Konvertierung des 'Operanden 2' in einen SQL-gerechten Wert
            If Strings.Left(Me.labOperandHelp.Text, 5) = "Datum" Then
                OperandValue = DBDateToDBaseNorm(Me.texOperand.Text, GloServerSelected)
                ' The normalised date is quoted only for the server; in the other mode it is used
                ' as DBDateToDBaseNorm returns it.
                If GloServerSelected Then
                    OperandValue = "'" & OperandValue & "'"
                End If
            Else
                OperandValue = texOperand.Text
            End If
            'Sonderbehandlung bei LIKE, kann "*" bedeuten, muss in "%" übersetzt werden, wenn jedoch
            'kein "*" in der Eingabe, dann automatiusch "*"-Trennung suchen lassen
            If Me.coxOperator.Text = "LIKE" And _
                   InStr(Me.texOperand.Text, "*") = 0 Then
                OperandValue = "%" & OperandValue & "%"
            ElseIf Me.coxOperator.Text = "LIKE" Then
                OperandValue = OperandValue.Replace("*", "%")
            End If
            ' Text bei Text-Operanden inklusive '
            If Me.labOperandHelp.Text = "Text" Then OperandValue = "'" & OperandValue & "'"
            If OperandValue <> "" Then
                PartA = "(" & FieldForm(coxField.Name, coxField.Text) & _
                                        " " & coxOperator.Text & " " & _
                                        OperandValue & ")"
            End If
        End If
        BuildPart_WHERE = PartA
    End Function
    ''' <summary>
    ''' Joins up to three sort fields with commas, each with an optional " DESC"; empty combos are
    ''' skipped. For example, coxSort1 = A with DESC checked, coxSort2 empty and coxSort3 = C give
    ''' "[A] DESC, [C]". The result is "keine" when every sort combo is empty.
    ''' </summary>
    Private Function BuildPart_ORDER() As String
        Dim PartO As String = "keine"
        If coxSort1.Text <> "" Then
            PartO = FieldForm(coxSort1.Name, coxSort1.Text)
            If Me.checkSort1.Checked Then PartO = PartO & " DESC"
        End If
        If coxSort2.Text <> "" Then
            If PartO = "keine" Then PartO = FieldForm(coxSort2.Name, coxSort2.Text) Else PartO = PartO & ", " & FieldForm(coxSort2.Name, coxSort2.Text)
            If Me.checkSort2.Checked Then PartO = PartO & " DESC"
        End If
        If coxSort3.Text <> "" Then
            If PartO = "keine" Then PartO = FieldForm(coxSort3.Name, coxSort3.Text) Else PartO = PartO & ", " & FieldForm(coxSort3.Name, coxSort3.Text)
            If Me.checkSort3.Checked Then PartO = PartO & " DESC"
        End If
        BuildPart_ORDER = PartO
    End Function

    ''' <summary>
    ''' Resets the member filter to active and loads the default query from GetMGSelectedQuery. The
    ''' same default is what myOK_MyClick turns into an empty global query.
    ''' </summary>
    Private Sub btnNormQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNormQuery.Click
        radMitglAct.Checked = True
        Me.texSQL.Text = GetMGSelectedQuery(1, True, TableName)
    End Sub
    ''' <summary>
    ''' Every change to the SQL text, whether typed or built, runs QueryTest, which updates the
    ''' title, the save buttons and OK.
    ''' </summary>
    Private Sub texSQL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles texSQL.TextChanged
        QueryTest()
    End Sub
    Private Sub btnTEST_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTEST.Click
        QueryTest()
    End Sub
    ''' <summary>
    ''' Returns the SQL text with every "?" replaced by one parameter value; texSQL itself is left
    ''' unchanged. The value is asked for only while texSQL.Tag is empty and is then cached there,
    ''' so later tests and OK reuse it without asking. An empty answer leaves Tag empty, so the next
    ''' call asks again.
    ''' </summary>
    Private Function SetParameter() As String
        Dim QT As String, SQLParameter As String
        QT = Me.texSQL.Text
        SQLParameter = CStr(Me.texSQL.Tag)
        ' Abfrageparameter ermitteln, falls vorhanden
        If (InStr(Me.texSQL.Text, "?") <> 0) Then
            If SQLParameter = "" Then
                SQLParameter = GetInput("SQL_Para", "", "", "")
                Me.texSQL.Tag = SQLParameter
            End If
            QT = QT.Replace("?", SQLParameter)
        End If
        Return QT
    End Function
    ''' <summary>
    ''' TestQuery returns -2 for an action query, -1 for an error, and otherwise the row count. The
    ''' window title shows which case applies, and myOK_MyClick reads that title back. OK stays
    ''' enabled only for an action query or a count above zero.
    ''' </summary>
    Private Sub QueryTest()
        Dim Querycount As Int16, QT As String

        Me.btnQuerySave.Enabled = (Me.texSQL.Text <> "")
        Me.btnFavorSave.Enabled = (Me.texSQL.Text <> "")
        QT = SetParameter()
        Me.LabSQL.Text = "Abfrage in SQL-Darstellung (? = "
        ' The label shows the cached parameter value, or the word "Parameter" while none has been
        ' entered.
        If Me.texSQL.Tag = "" Then
            Me.LabSQL.Text = Me.LabSQL.Text & "Parameter)"
        Else
            Me.LabSQL.Text = Me.LabSQL.Text & Me.texSQL.Tag & "):"
        End If
        myOK.Enabled = Me.btnQuerySave.Enabled
        Querycount = TestQuery(QT)
        Select Case Querycount
            Case -2 : Me.Text = "ACHTUNG: Aktionsabfrage!"
            Case -1 : Me.Text = "Die Abfrage ist fehlerhaft."
            Case Else
                Me.Text = "Anzahl der ausgewählten Mitglieder: " & CStr(Querycount)
                System.Media.SystemSounds.Exclamation.Play()
        End Select
        myOK.Enabled = (Querycount > 0) Or (Querycount = -2)

    End Sub
    ''' <summary>
    ''' The parameter is substituted first, so both the executed action query and the saved global
    ''' query contain the value and not "?".
    ''' </summary>
    Private Sub myOK_MyClick() Handles myOK.MyClick
        Dim QT As String

        QT = SetParameter()
        'Aktionsabfrage!! kann ggf. ausgeführt werden.
        If Strings.Left(Me.Text, 7) = "ACHTUNG" Then

            If MessageBox.Show("Wollen Sie diese Aktionsabfrage wirklich ausführen?", _
                               "ACHTUNG: Aktionsabfrage!", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Warning, _
                               MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Try
                    ' After a confirmed run, an open data grid form is closed. The dialog itself
                    ' stays open, because DialogResult is not set on this path.
                    GloADOConn.Execute(QT)
                    If (Not (myfrmDB_DataGrid Is Nothing)) Then myfrmDB_DataGrid.Close()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, _
                                    "Fehlerhafte Aktionsabfrage", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error)

                End Try
            End If

            Exit Sub
        End If


        ' Gemachte Abfrage-Änderung löschen und Form im OK-Status verlassen
        If QT = GetMGSelectedQuery(1, True, TableName) Then QT = ""
        If Me.TableName = "Mitglieder" Then GloMiQuery = QT Else GloGuQuery = QT
        Me.DialogResult = DialogResult.OK
        ' The data grid form, when one is open, is told to pick up the new global query after the
        ' result is set.
        If (Not (myfrmDB_DataGrid Is Nothing)) Then myfrmDB_DataGrid.SetGloQuery()

    End Sub
    Private Sub myCancel_MyClick() Handles myCancel.MyClick
        Me.DialogResult = DialogResult.Cancel
    End Sub
    Private Sub btnQuerySave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuerySave.Click
        MGQuerySave()
    End Sub
    ''' <summary>
    ''' Saves texSQL under the name in texStoredQName and refreshes the list. If QuerySave raises an
    ''' error, the message is shown with an offer to delete the stored query of that name. On OK it
    ''' is deleted and Resume runs QuerySave again; on Cancel nothing is saved.
    ''' </summary>
    Private Sub MGQuerySave()
        If Me.texStoredQName.Text = "" Then
            MessageBox.Show("Unter welchem Namen?", _
                            "Abfrage speichern", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Question)
            Exit Sub
        End If
        On Error GoTo DBError
        QuerySave(Me.texStoredQName.Text, Me.texSQL.Text)
        lisStoredQueries_Fill()
        Exit Sub
DBError:
        If MessageBox.Show(Err.Description & ControlChars.CrLf & ControlChars.CrLf & _
                       "Gespeicherte Abfrage löschen?", _
                        "Abfrage speichern", _
                        MessageBoxButtons.OKCancel, _
                        MessageBoxIcon.Question) <> DialogResult.OK Then Exit Sub
        QueryDelete(Me.texStoredQName.Text)
        ' Resume goes back to the QuerySave call, not past it, so the save is retried after the
        ' delete.
        Resume
    End Sub

    ''' <summary>
    ''' On the server, MySQLQueryShow supplies the text, and the name box and radio buttons are left
    ''' as they are. Otherwise the name is looked up first as a view and then as a procedure. Under
    ''' Resume Next a failed lookup leaves the earlier result in place, so a view keeps its command.
    ''' If neither lookup succeeds, AdoCommand stays Nothing and the text assignment is skipped,
    ''' leaving texSQL unchanged.
    ''' </summary>
    Private Sub lisStoredQueries_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lisStoredQueries.Click
        Dim ViewQueryN As String, AdoCommand As ADODB.Command
        ViewQueryN = CStr(Me.lisStoredQueries.SelectedItem)
        If GloServerSelected Then
            Me.texSQL.Text = MySQLQueryShow(ViewQueryN)
            Exit Sub
        End If
        On Error Resume Next
        AdoCommand = Me.adoxCatalog.Views(ViewQueryN).Command
        AdoCommand = Me.adoxCatalog.Procedures(ViewQueryN).Command

        Me.texStoredQName.Text = CStr(Me.lisStoredQueries.SelectedItem)
        Me.texSQL.Text = AdoCommand.CommandText
        radMitgl_Set()

    End Sub
    ''' <summary>
    ''' Row 0 of the two-dimensional array holds the names, and the second dimension runs over the
    ''' entries. Entries with empty names are skipped. The list and the delete button are disabled
    ''' when nothing remains.
    ''' </summary>
    Private Sub lisStoredQueries_Fill()
        Dim I As Int16, QueryNames(,) As String

        QueryNames = ViewsAndQueries(TableName)

        Me.lisStoredQueries.Items.Clear()
        Me.texStoredQName.Text = ""
        For I = 0 To UBound(QueryNames, 2)
            If QueryNames(0, I) <> "" Then
                Me.lisStoredQueries.Items.Add(QueryNames(0, I))
            End If
        Next
        Me.lisStoredQueries.Enabled = (Me.lisStoredQueries.Items.Count > 0)
        If Me.lisStoredQueries.Items.Count > 0 Then
            ' Selecting in code raises SelectedIndexChanged, not Click, so the loading handler
            ' above does not overwrite texSQL here.
            Me.lisStoredQueries.SelectedIndex = 0
        End If
        btnQueryDelete.Enabled = Me.lisStoredQueries.Enabled
    End Sub

    Private Sub btnQueryDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQueryDelete.Click
        If MessageBox.Show("Wirklich?", "Abfrage löschen", _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            QueryDelete(CStr(Me.lisStoredQueries.SelectedItem))
            lisStoredQueries_Fill()
        End If
    End Sub
    ''' <summary>
    ''' Sample views go to the server or into the catalog, depending on the connection mode, and the
    ''' list is reloaded afterwards.
    ''' </summary>
    Private Sub btnMuster_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMuster.Click
        If GloServerSelected Then
            MySQLViewsCreateSample()
        Else
            DBViewsAddSample(adoxCatalog)
        End If
        lisStoredQueries_Fill()
    End Sub
    ''' <summary>
    ''' Each table has one favourite, "MeinFavorit" or "MeinFavoritG" for "Gruppen";
    ''' btnFavorSave_Click uses the same naming.
    ''' </summary>
    Private Sub btnFavorDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFavorDelete.Click
        Dim SavePostfix As String

        If MessageBox.Show("Wirklich?", "Favoriten löschen", _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            SavePostfix = ""
            If TableName = "Gruppen" Then SavePostfix = "G"
            QueryDelete("MeinFavorit" & SavePostfix)
            lisStoredQueries_Fill()
        End If

    End Sub

    Private Sub btnFavorSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFavorSave.Click
        Dim SavePostfix As String
        SavePostfix = ""
        If TableName = "Gruppen" Then SavePostfix = "G"

        ' Saving goes through MGQuerySave, so overwriting an existing favourite uses its
        ' delete-and-retry prompt.
        Me.texStoredQName.Text = "MeinFavorit" & SavePostfix
        MGQuerySave()
    End Sub
    ''' <summary>
    ''' Draws two dark grey separator lines across the full group width, each 5 pixels above Lab2
    ''' and above Group3, and disposes the pen after drawing.
    ''' </summary>
    Private Sub GroupBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles GroupBox1.Paint
        ' Frame um Abfrage-Automatik-Gruppe ziehen
        Dim Feder As New Pen(Color.DarkGray, 1)
        Feder.DashStyle = Drawing2D.DashStyle.Solid
        e.Graphics.DrawLine(Feder, 0, _
                                Lab2.Top - 5, _
                                GroupBox1.Width, _
                                Lab2.Top - 5)
        e.Graphics.DrawLine(Feder, 0, _
                                Group3.Top - 5, _
                                GroupBox1.Width, _
                                Group3.Top - 5)
        Feder.Dispose()


    End Sub

    ''' <summary>
    ''' The operand box and type label are hidden for IS NULL and IS NOT NULL, since BuildPart_WHERE
    ''' ignores the operand for those. AND and OR need an existing query to extend, and Sort needs
    ''' at least the first sort field.
    ''' </summary>
    Private Sub CheckSetting()
        ' Ausblenden des Operanden wenn notwendig
        Me.texOperand.Visible = True

        ' Ausblenden "Wert als", Operanden und Options-Button wenn notwendig
        Me.labOperandHelp.Visible = True
        If Me.coxOperator.Text = "IS NULL" Or _
            Me.coxOperator.Text = "IS NOT NULL" Then
            Me.texOperand.Visible = False
            Me.labOperandHelp.Visible = False
        End If

        Me.radAND.Enabled = (Me.texSQL.Text <> "")
        Me.radOR.Enabled = (Me.texSQL.Text <> "")
        Me.radSort.Enabled = (Me.coxSort1.Text <> "")

    End Sub
    ''' <summary>
    ''' The combo's control name decides which date part combo applies, and that combo counts only
    ''' while visible. Day, month and year wrap the column in a function; "Datum" or no date part
    ''' give the plain bracketed name. For example, column F with "Monat" gives "MONTH([F])", and
    ''' with "Datum" it gives "[F]".
    ''' </summary>
    Private Function FieldForm(ByVal CtrlName As String, _
                               ByVal FName As String) As String

        'Liefert den Feldnamen entsprechend der datePart
        Dim DateP As String = "", DBPart As String = ""
        Select Case CtrlName
            Case "coxField"
                If coxFieldDatePart.Visible Then DateP = coxFieldDatePart.Text
            Case "coxSort1"
                If coxSort1DatePart.Visible Then DateP = coxSort1DatePart.Text
            Case "coxSort2"
                If coxSort2DatePart.Visible Then DateP = coxSort2DatePart.Text
            Case "coxSort3"
                If coxSort3DatePart.Visible Then DateP = coxSort3DatePart.Text
        End Select
        If (DateP <> "") Then
            Select Case DateP
                Case "Tag" : DBPart = "DAY(["
                Case "Monat" : DBPart = "MONTH(["
                Case "Jahr" : DBPart = "YEAR(["
            End Select
        End If
        If DBPart = "" Then
            DBPart = "[" & FName & "]"
        Else
            DBPart = DBPart & FName & "])"
        End If

        FieldForm = DBPart

    End Function

    Private Sub btnKto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKto0.Click, btnKto1.Click, btnKto2.Click, btnKto3.Click, btnKto5.Click
        ' Konto-Buttons anklicken: Abfrage einsetzen
        Dim KTONummer As Int16
        ' The last character of the clicked button's name is the account number, for example
        ' "btnKto5" gives 5. It is passed with the payment type and amount account to
        ' GetQuerySEPA.
        KTONummer = CShort(Val(Strings.Right(DirectCast(sender, Control).Name, 1)))
        Me.texSQL.Text = GetQuerySEPA(KTONummer, Me.teZArt.Text, Me.coxBtgKto.Text, Me.TableName)
    End Sub
    ''' <summary>
    ''' Stores the picked date in both global formats, Access and MySQL. On the server the date
    ''' function is rebuilt. The first failure only marks Tag with "E"; a later failure reports
    ''' missing rights and disables the picker. The icon is shown whenever the reference date is not
    ''' today. The status bar of the main form is refreshed at the end.
    ''' </summary>
    Private Sub dtpDatum_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDatum.ValueChanged
        GloRefDateAccess = DBDateToDBaseNorm(dtpDatum.Value.ToShortDateString, False)
        GloRefDateMySql = DBDateToDBaseNorm(dtpDatum.Value.ToShortDateString, True)

        'MySQL-Server angemeldet, Referenz-Datum umbauen
        If GloServerSelected Then
            Try
                MySQLCreateFunct(True)
            Catch ex As Exception
                If dtpDatum.Tag = "E" Then
                    MessageBox.Show("Es fehlt die Berechtigung auf dem Server.", _
                                    "Änderung des Referenzdatums", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error)
                    dtpDatum.Enabled = False
                Else
                    dtpDatum.Tag = "E"
                End If
            End Try
        End If
        If GloRefDateAccess = DBDateToDBaseNorm(CStr(Today), False) Then
            picRefDate.Image = Nothing
        Else
            picRefDate.Image = Me.ImageList1.Images(0)
        End If
        myfrmMain_Start.SetStatusbar(False)
    End Sub

    ''' <summary>
    ''' For "Gruppen" the name picker is switched to groups before it opens; its query replaces
    ''' texSQL only when the picker closes with OK.
    ''' </summary>
    Private Sub btnFreeSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFreeSelect.Click
        Dim FormSelName As New frm_NamenWahl
        If TableName = "Gruppen" Then FormSelName.ShowGruppen()

        If FormSelName.ShowDialog() = Windows.Forms.DialogResult.OK Then
            texSQL.Text = FormSelName.MyQuery
        End If

    End Sub

    ''' <summary>
    ''' With the box checked, the payment type field is locked. When unchecked it is unlocked and
    ''' reset to "1".
    ''' </summary>
    Private Sub checkKonto_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles checkKTO.CheckStateChanged
        If Me.checkKTO.Checked Then
            ' 4: nur Ist-SEPA
            SollIstFillCombo(Me.coxBtgKto, 4, "Mitglieder")
            Me.teZArt.Enabled = False
        Else
            ' 3: Soll- und Ist-SEPA
            SollIstFillCombo(Me.coxBtgKto, 3, "Mitglieder")
            Me.teZArt.Enabled = True
            Me.teZArt.Text = "1"
        End If
    End Sub

    ''' <summary>
    ''' The result of QueryReplaceRefdate replaces the whole text, which in turn runs QueryTest.
    ''' </summary>
    Private Sub btnRefdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefdate.Click
        ' Setzt Referenzdatum auf die Abfrage
        texSQL.Text = QueryReplaceRefdate(texSQL.Text)
    End Sub
End Class
