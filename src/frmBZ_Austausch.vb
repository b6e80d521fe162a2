''' <summary>
''' Manages saved transfer tasks in the Verknüpfungen table and runs them between Gruppen and
''' Mitglieder records. A task names a reference field and a content field on each side, optional
''' extra conditions, a mode code (SUM, COUNT, INS, or RL/LR with an optional ADD suffix) and an
''' optional field sequence stored joined by "|". Picking a task in lisAufgaben loads it through
''' FieldCombosFill into the combos and option controls. Saving replaces any task of the same name,
''' and Verarbeitung walks every group row, opens the members whose reference matches and either
''' only shows the outcome (test) or writes it back in batches. The two class-level recordsets are
''' opened and closed again inside FieldCombosFill and Verarbeitung.
''' </summary>
Public Class frmBZ_Austausch
    ''' <summary>
    ''' Shared by FieldCombosFill (only to read column names) and Verarbeitung (to iterate and
    ''' update the group rows).
    ''' </summary>
    Private adoRSetGruppen As New ADODB.Recordset
    ''' <summary>
    ''' Reopened once per group in Verarbeitung with that group's reference value appended to the
    ''' member query.
    ''' </summary>
    Private adoRSetMitgl As New ADODB.Recordset
    Private FieldBezRef As String
    Private FieldMitRef As String
    Private FieldBezInh As String
    Private FieldMitInh As String
    ''' <summary>
    ''' Reset to 0 at the start of each run and driven negative by TestMessage when the user
    ''' declines further test output.
    ''' </summary>
    Private TestMessageCount As Integer

    ''' <summary>
    ''' Selecting index 0 raises SelectedIndexChanged, which loads the first task; with no saved
    ''' tasks the combos are still filled directly, just without a preselected field.
    ''' </summary>
    Private Sub frmVBKGruppen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetHelpTopic(Me, "MenuGruppen_Mitglieder")
        ListFill()
        If lisAufgaben.Items.Count = 0 Then
            FieldCombosFill()
        Else
            lisAufgaben.SelectedIndex = 0
        End If

        groupFRText()

    End Sub


    ''' <summary>
    ''' Column 1 of each Verknüpfungen row holds the task name; clearing first keeps the list from
    ''' doubling when this is called again after a save or delete.
    ''' </summary>
    Private Sub ListFill()
        lisAufgaben.Items.Clear()
        Dim adoRSet As New ADODB.Recordset
        DBOpenADODBRecordSet(False, GloADOConn, adoRSet, "SELECT * FROM Verknüpfungen", False)

        Do While adoRSet.EOF = False
            lisAufgaben.Items.Add(adoRSet.Fields(1).Value)
            adoRSet.MoveNext()
        Loop

        adoRSet.Close()

    End Sub

    Private Sub MyCL_MyClick() Handles MyCL.MyClick
        Me.Close()

    End Sub

    ''' <summary>
    ''' Lists every column name of RSet, selects the first, then selects FName if some name equals
    ''' it exactly; for example an empty FName matches nothing and leaves the first column selected.
    ''' </summary>
    Friend Sub FillFieldNames(ByVal RSet As ADODB.Recordset, ByRef CoBox As ComboBox, ByVal FName As String)
        Dim i As Int16
        CoBox.Items.Clear()
        For i = 0 To RSet.Fields.Count - 1
            CoBox.Items.Add(RSet.Fields(i).Name)
        Next
        CoBox.SelectedIndex = 0
        For i = 0 To CoBox.Items.Count - 1
            If CoBox.Items(i) = FName Then CoBox.SelectedItem = FName
        Next
    End Sub

    Private Sub lisAufgaben_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lisAufgaben.SelectedIndexChanged
        FieldCombosFill()

    End Sub

    ''' <summary>
    ''' Loads the task named by the current list text; columns 2 to 5 hold the four field names, 6
    ''' and 7 the extra conditions, 8 the mode code and 9 the field sequence.
    ''' </summary>
    Private Sub FieldCombosFill()
        Dim i As Integer
        Dim adoRSet As New ADODB.Recordset
        ' Doubling apostrophes keeps a task name such as O'Neil inside the quoted SQL literal.
        DBOpenADODBRecordSet(False, GloADOConn, adoRSet, "SELECT * FROM Verknüpfungen WHERE Aufgabe='" & lisAufgaben.Text.Replace("'", "''") & "'", False)
        Try
            ' Only the open of Mitglieder is guarded; if it fails, both recordsets are closed
            ' before leaving so the next call can reopen them.
            DBOpenADODBRecordSet(False, GloADOConn, adoRSetMitgl, "SELECT * FROM [Mitglieder]", True)
        Catch ex As Exception
            MessageBox.Show("Die Verknüpfung ist falsch", "Tabelle 'Mitglieder' lesen", MessageBoxButtons.OK, MessageBoxIcon.Error)
            If adoRSetMitgl.State <> ADODB.ObjectStateEnum.adStateClosed Then adoRSetMitgl.Close()
            adoRSet.Close()
            Exit Sub
        End Try
        DBOpenADODBRecordSet(False, GloADOConn, adoRSetGruppen, "SELECT * FROM Gruppen", False)
        ' Exactly one matching row is treated as a stored task; zero or several matches fall
        ' through to combos with no preselection.
        If adoRSet.RecordCount = 1 Then
            FillFieldNames(adoRSetGruppen, coxFld_Bez_Ref, adoRSet.Fields(2).Value)
            FillFieldNames(adoRSetMitgl, coxFld_Mit_Ref, adoRSet.Fields(3).Value)
            FillFieldNames(adoRSetGruppen, coxFld_Bez_Inh, adoRSet.Fields(4).Value)
            ' Concatenating with "" turns a null column into an empty string instead of passing
            ' DBNull on.
            FillFieldNames(adoRSetMitgl, coxFld_Mit_Inh, "" & adoRSet.Fields(5).Value)
            teBed_Bez.Text = "" & adoRSet.Fields(6).Value
            teBed_Mit.Text = "" & adoRSet.Fields(7).Value
            ' Index 0 of btnRichtung means Mitglieder to Gruppen and 1 means Gruppen to
            ' Mitglieder, as TestMessage shows; a code matching no case leaves the option buttons
            ' as they were.
            Select Case adoRSet.Fields(8).Value
                Case "SUM"
                    radSUM.Checked = True
                Case "COUNT"
                    radCount.Checked = True
                Case "INS"
                    radINS.Checked = True
                Case "RL"
                    radInhalt.Checked = True
                    btnRichtung.ImageIndex = 0 : checkADD.Checked = False
                Case "LR"
                    radInhalt.Checked = True
                    btnRichtung.ImageIndex = 1 : checkADD.Checked = False
                Case "RLADD"
                    radInhalt.Checked = True
                    btnRichtung.ImageIndex = 0 : checkADD.Checked = True
                Case "LRADD"
                    radInhalt.Checked = True
                    btnRichtung.ImageIndex = 1 : checkADD.Checked = True
            End Select
            lisFeldreihe.Items.Clear()
            ' Both null and empty text leave the sequence list empty; otherwise "A|B|C" becomes
            ' the three rows A, B and C.
            If Not adoRSet.Fields(9).Value Is System.DBNull.Value Then
                If adoRSet.Fields(9).Value <> "" Then
                    Dim stra() As String = Split(adoRSet.Fields(9).Value, "|")
                    For i = 0 To UBound(stra)
                        lisFeldreihe.Items.Add(stra(i))
                    Next i
                End If
            End If
            texAufgaben.Text = lisAufgaben.Text

        Else
            FillFieldNames(adoRSetGruppen, coxFld_Bez_Ref, "")
            FillFieldNames(adoRSetMitgl, coxFld_Mit_Ref, "")
            FillFieldNames(adoRSetGruppen, coxFld_Bez_Inh, "")
            FillFieldNames(adoRSetMitgl, coxFld_Mit_Inh, "")
        End If

        adoRSetGruppen.Close()
        adoRSetMitgl.Close()
        adoRSet.Close()

    End Sub

    ''' <summary>
    ''' An existing task of the same name is deleted after confirmation and then re-added as a new
    ''' row; Cancel leaves the table untouched.
    ''' </summary>
    Private Sub btnQuerySave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim adoRSet As New ADODB.Recordset
        DBOpenADODBRecordSet(False, GloADOConn, adoRSet, "SELECT * FROM Verknüpfungen WHERE AUFGABE='" & texAufgaben.Text.Replace("'", "''") & "'", False)
        If adoRSet.RecordCount > 0 Then
            If MessageBox.Show("Aufgabe überschreiben?", "Speichern", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                adoRSet.Delete()
            Else
                adoRSet.Close()
                Exit Sub
            End If
        End If
        adoRSet.Close()
        DBOpenADODBRecordSet(False, GloADOConn, adoRSet, "SELECT * FROM Verknüpfungen", False)
        adoRSet.AddNew()
        ' The name is cut to the column's defined size, so a 60-character name in a 50-character
        ' column keeps its first 50 characters.
        adoRSet.Fields(1).Value = Strings.Left(texAufgaben.Text, adoRSet.Fields(1).DefinedSize)
        adoRSet.Fields(2).Value = coxFld_Bez_Ref.Text
        adoRSet.Fields(3).Value = coxFld_Mit_Ref.Text
        adoRSet.Fields(4).Value = coxFld_Bez_Inh.Text
        adoRSet.Fields(5).Value = coxFld_Mit_Inh.Text
        adoRSet.Fields(6).Value = teBed_Bez.Text
        adoRSet.Fields(7).Value = teBed_Mit.Text

        Dim tmp As String

        ' SUM is the default and later checks override it; for a content copy with direction 1 and
        ' ADD checked the code becomes "LRADD", one of the values FieldCombosFill reads back.
        tmp = "SUM"
        If radCount.Checked Then tmp = "COUNT"
        If radINS.Checked Then tmp = "INS"
        If radInhalt.Checked Then
            If btnRichtung.ImageIndex = 0 Then tmp = "RL" Else tmp = "LR"
            If checkADD.Checked Then tmp += "ADD"
        End If
        adoRSet.Fields(8).Value = tmp

        ' Joins the sequence with "|" separators, for example rows A, B, C give "A|B|C" and an
        ' empty list gives "".
        Dim i As Int16 = 0
        tmp = ""
        For i = 1 To lisFeldreihe.Items.Count
            If i > 1 Then tmp += "|"
            tmp &= lisFeldreihe.Items(i - 1)

        Next

        adoRSet.Fields(9).Value = tmp

        adoRSet.Update()
        adoRSet.Close()
        ' Refreshing the list does not reselect the saved task.
        ListFill()
    End Sub

    ''' <summary>
    ''' Deletes the row named by the list selection; when no row matches, only the list is
    ''' refreshed.
    ''' </summary>
    Private Sub btnQueryDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQueryDelete.Click
        Dim adoRSet As New ADODB.Recordset
        DBOpenADODBRecordSet(False, GloADOConn, adoRSet, "SELECT * FROM Verknüpfungen WHERE Aufgabe='" & lisAufgaben.Text.Replace("'", "''") & "'", False)
        If adoRSet.RecordCount > 0 Then adoRSet.Delete()
        adoRSet.Close()
        ListFill()

    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Verarbeitung(False)

    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Verarbeitung(True)

    End Sub

    ''' <summary>
    ''' Edit False is the test run: the same queries and loops run, but every field assignment and
    ''' batch update is skipped and per-record messages are shown instead.
    ''' </summary>
    Private Sub Verarbeitung(ByVal Edit As Boolean)
        Dim i As Int16
        Dim sql As String
        Dim Qpart As String
        Dim sqlMitgl As String
        Dim TestString As String = ""
        Dim SuSum As Decimal
        Dim SuCount As Integer
        Dim NewInh As String
        TestMessageCount = 0

        sqlMitgl = ""

        If radINS.Checked Or radInhalt.Checked Then
            sqlMitgl = "SELECT * FROM [Mitglieder]"
        Else
            ' SUM and COUNT need only one aggregate row per group, so the member query sums and
            ' counts the content field instead of returning members.
            sqlMitgl = "SELECT SUM(" & coxFld_Mit_Inh.Text & "), COUNT(" & coxFld_Mit_Inh.Text & ") FROM [Mitglieder]"
        End If


        Qpart = GetQueryPart(GetMGSelectedQuery(MyQSelection.MyRefValue, True, "Mitglieder"), "W")
        If Qpart <> "" Then sqlMitgl &= " WHERE " & Qpart

        If teBed_Mit.Text <> "" Then
            If InStr(sqlMitgl, "WHERE") > 0 Then sqlMitgl &= " AND " Else sqlMitgl &= " WHERE "
            sqlMitgl &= teBed_Mit.Text
        End If

        If InStr(sqlMitgl, "WHERE") > 0 Then sqlMitgl &= " AND " Else sqlMitgl &= " WHERE "
        ' The query always ends with "reference field =" so each group's reference value can be
        ' appended unquoted; for example with reference GNr and content Beitrag in SUM mode it
        ' becomes "SELECT SUM(Beitrag), COUNT(Beitrag) FROM [Mitglieder] WHERE GNr=7".
        sqlMitgl &= coxFld_Mit_Ref.Text & "="

        ' Appending 1 gives one complete query to try before any group is read, so a faulty
        ' condition aborts with the query text shown and nothing changed.
        Try
            DBOpenADODBRecordSet(True, GloADOConn, adoRSetMitgl, sqlMitgl & "1", False)
            adoRSetMitgl.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & sqlMitgl, "Fehler in der Mitglieder-Abfrage", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        sql = "SELECT * FROM Gruppen"
        If teBed_Bez.Text <> "" Then sql &= " WHERE " & teBed_Bez.Text

        ' The totals accumulate over all groups of the run and are shown after each group.
        SuSum = 0 : SuCount = 0 : NewInh = ""
        Try
            DBOpenADODBRecordSet(False, GloADOConn, adoRSetGruppen, sql, True)
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & sql, "Fehler in der Gruppen-Abfrage", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        Dim AntSatz As Int16 = adoRSetGruppen.RecordCount
        ProgressBar1.Visible = True

        For i = 1 To AntSatz

            ' Groups with a null reference value get no member query, but the labels and progress
            ' bar are still updated for them.
            If Not adoRSetGruppen.Fields(coxFld_Bez_Ref.Text).Value Is System.DBNull.Value Then

                DBOpenADODBRecordSet(radCount.Checked Or radSUM.Checked, GloADOConn, adoRSetMitgl, sqlMitgl & adoRSetGruppen.Fields(coxFld_Bez_Ref.Text).Value, False)

                ' The aggregate row holds the sum in column 0 and the count in column 1; a null
                ' sum (no matching members or only null values) is left out of the totals.
                If radCount.Checked Or radSUM.Checked Then
                    If IsDBNull(adoRSetMitgl.Fields(0).Value) = False Then
                        SuSum += adoRSetMitgl.Fields(0).Value
                        SuCount += adoRSetMitgl.Fields(1).Value
                    End If

                    If Edit Then
                        ' In edit mode the raw aggregate is written, so a group without matching
                        ' members gets null under SUM and 0 under COUNT.
                        If radSUM.Checked Then adoRSetGruppen.Fields(coxFld_Bez_Inh.Text).Value = adoRSetMitgl.Fields(0).Value
                        If radCount.Checked Then adoRSetGruppen.Fields(coxFld_Bez_Inh.Text).Value = adoRSetMitgl.Fields(1).Value

                    End If

                    TestMessageCount += 1
                    ' Test messages show only in test mode. The counter stays positive until a
                    ' test message is answered No. TestMessage then subtracts 10000, which
                    ' suppresses further messages for this run.
                    If Not Edit And TestMessageCount > 0 Then
                        ' Reads the column "Gruppe" by name, so the test message needs that column
                        ' in Gruppen.
                        TestString = "Datensatz: " & i & " von " & AntSatz & vbCrLf & vbCrLf
                        TestString &= "Gruppe=" & adoRSetGruppen.Fields(0).Value & "  " & adoRSetGruppen.Fields("Gruppe").Value & vbCrLf & vbCrLf
                        TestString &= "Verknüpfung: " & coxFld_Bez_Ref.Text & " Inhalt: " & adoRSetGruppen.Fields(coxFld_Bez_Ref.Text).Value & vbCrLf
                        TestString &= "Mitglieder" & vbCrLf
                        TestString &= "Anzahl: " & adoRSetMitgl.Fields(1).Value & vbCrLf
                        TestString &= " Summe: " & adoRSetMitgl.Fields(0).Value
                        TestMessage(TestString)
                    End If
                End If


                ' INS adds every member's content value to the total and in edit mode sets each
                ' member's value to 0, then writes all member changes at once.
                If radINS.Checked Then
                    Do While adoRSetMitgl.EOF = False
                        If IsDBNull(adoRSetMitgl.Fields(coxFld_Mit_Inh.Text).Value) = False Then SuSum += adoRSetMitgl.Fields(coxFld_Mit_Inh.Text).Value
                        If Edit Then adoRSetMitgl.Fields(coxFld_Mit_Inh.Text).Value = 0

                        SuCount += 1
                        adoRSetMitgl.MoveNext()
                    Loop
                    If Edit Then adoRSetMitgl.UpdateBatch(ADODB.AffectEnum.adAffectAll)
                End If

                ' Len is the defined size of the target column: the group field for direction 0,
                ' the member field for direction 1.
                If radInhalt.Checked Then
                    Dim Len As Integer
                    If btnRichtung.ImageIndex = 0 Then
                        Len = adoRSetGruppen.Fields(coxFld_Bez_Inh.Text).DefinedSize
                    Else
                        Len = adoRSetMitgl.Fields(coxFld_Mit_Inh.Text).DefinedSize
                    End If


                    ' For direction 0 each member overwrites the same group field, so the last
                    ' member wins; with ADD in edit mode each member appends to the value the
                    ' previous one wrote, for example group "A" with members "x" and "y" becomes
                    ' "A x" and then "A x y".
                    Do While adoRSetMitgl.EOF = False
                        If btnRichtung.ImageIndex = 0 Then
                            NewInh = "" & adoRSetMitgl.Fields(coxFld_Mit_Inh.Text).Value
                            If NewInh <> "" Then
                                ' With MNr as member reference and more than one sequence entry,
                                ' the text is built by GetAdressInfos from the source row; the
                                ' empty test above still looks only at the single content field.
                                If coxFld_Mit_Ref.Text = "MNr" And lisFeldreihe.Items.Count > 1 Then NewInh = GetAdressInfos(adoRSetMitgl)
                                If checkADD.Checked Then NewInh = adoRSetGruppen.Fields(coxFld_Bez_Inh.Text).Value & " " & NewInh
                                ' Only variable-length Unicode text columns are cut to Len;
                                ' trimming happens after the cut.
                                If adoRSetGruppen.Fields(coxFld_Bez_Inh.Text).Type = ADODB.DataTypeEnum.adVarWChar Then NewInh = Strings.Left(NewInh, Len)
                                If Edit Then adoRSetGruppen.Fields(coxFld_Bez_Inh.Text).Value = Trim(NewInh)
                            Else
                                If Edit Then adoRSetGruppen.Fields(coxFld_Bez_Inh.Text).Value = DBNull.Value
                            End If
                        Else
                            ' For direction 1 the group's content is copied into every matching
                            ' member, optionally appended to each member's own value.
                            NewInh = "" & adoRSetGruppen.Fields(coxFld_Bez_Inh.Text).Value
                            If NewInh <> "" Then
                                If coxFld_Mit_Ref.Text = "MNr" And lisFeldreihe.Items.Count > 1 Then NewInh = GetAdressInfos(adoRSetGruppen)
                                If checkADD.Checked Then NewInh = adoRSetMitgl.Fields(coxFld_Mit_Inh.Text).Value & " " & NewInh
                                If adoRSetMitgl.Fields(coxFld_Mit_Inh.Text).Type = ADODB.DataTypeEnum.adVarWChar Then NewInh = Strings.Left(NewInh, Len)
                                If Edit Then adoRSetMitgl.Fields(coxFld_Mit_Inh.Text).Value = Trim(NewInh)
                            Else
                                If Edit Then adoRSetMitgl.Fields(coxFld_Mit_Inh.Text).Value = DBNull.Value
                            End If
                        End If

                        TestMessageCount += 1
                        If Not Edit And TestMessageCount > 0 Then
                            TestString = "Datensatz: " & i & " von " & AntSatz & vbCrLf & vbCrLf
                            TestString &= "Gruppe=" & adoRSetGruppen.Fields(0).Value & "  " & adoRSetGruppen.Fields("Gruppe").Value & vbCrLf
                            TestString &= "Verknüpfung: " & coxFld_Bez_Ref.Text & " Inhalt: " & adoRSetGruppen.Fields(coxFld_Bez_Ref.Text).Value & vbCrLf
                            TestString &= "Datenfeld: "
                            If lisFeldreihe.Items.Count = 0 Then
                                TestString &= coxFld_Bez_Inh.Text & " Inhalt: " & adoRSetGruppen.Fields(coxFld_Bez_Inh.Text).Value
                            ElseIf btnRichtung.ImageIndex = 1 Then
                                TestString &= " siehe Datenfeldreihe"
                            End If
                            TestString &= vbCrLf & vbCrLf
                            TestString &= "Mitglied=" & adoRSetMitgl.Fields(0).Value & "  " & adoRSetMitgl.Fields("Nachname").Value & vbCrLf
                            TestString &= "Verknüpfung: " & coxFld_Mit_Ref.Text & " Inhalt: " & adoRSetMitgl.Fields(coxFld_Mit_Ref.Text).Value & vbCrLf
                            TestString &= "Datenfeld: "
                            If lisFeldreihe.Items.Count = 0 Then
                                TestString &= coxFld_Mit_Inh.Text & " Inhalt: " & adoRSetMitgl.Fields(coxFld_Mit_Inh.Text).Value
                            ElseIf btnRichtung.ImageIndex = 0 Then
                                TestString &= " siehe Datenfeldreihe"
                            End If
                            TestString &= vbCrLf & "Neuer Inhalt: " & NewInh

                            TestMessage(TestString)
                        End If

                        SuCount += 1
                        adoRSetMitgl.MoveNext()

                    Loop

                    ' Member changes are written per group, while group changes are written once
                    ' after the loop.
                    If Edit Then adoRSetMitgl.UpdateBatch(ADODB.AffectEnum.adAffectAll)
                End If

                adoRSetMitgl.Close()
            End If

            SetLabelText(laAnzBez, adoRSetGruppen.RecordCount)
            SetLabelText(laAnzMit, SuCount)
            ' A currency content field shows the sum as currency; otherwise Convert.ToInt32 rounds
            ' half to even, so 12.5 shows as 12.
            If adoRSetGruppen.Fields(coxFld_Bez_Inh.Text).Type = ADODB.DataTypeEnum.adCurrency Then
                SetLabelText(laSumMit, Format(SuSum, "c"))
            Else
                SetLabelText(laSumMit, Convert.ToInt32(SuSum))
            End If

            adoRSetGruppen.MoveNext()

            ' VB division is floating point here, so group 3 of 8 gives 37.5, which rounds to 38
            ' on assignment.
            ProgressBar1.Value = i / AntSatz * 100

        Next

        ProgressBar1.Visible = False

        If Edit Then adoRSetGruppen.UpdateBatch(ADODB.AffectEnum.adAffectAll)
        adoRSetGruppen.Close()

    End Sub

    ''' <summary>
    ''' Answering No subtracts 10000, so the counter would need 10000 further records to turn
    ''' positive again.
    ''' </summary>
    Private Sub TestMessage(ByVal T As String)
        T &= vbCrLf & vbCrLf & "Übertragungsrichtung: "
        If btnRichtung.ImageIndex = 0 Then
            T &= "Mitglieder >> Gruppen"
        Else
            T &= "Gruppen >> Mitglieder"
        End If
        T &= vbCrLf & vbCrLf & "Weitere Datensätze anzeigen?"

        If MessageBox.Show(T, "TEST ohne Datenänderungen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            TestMessageCount -= 10000
        End If

    End Sub

    ''' <summary>
    ''' Returns the single content field when the sequence is empty; otherwise entries starting with
    ''' an apostrophe are literal text with all apostrophes removed and other entries are column
    ''' names read from the row.
    ''' </summary>
    Private Function GetAdressInfos(ByVal adoRSet As ADODB.Recordset) As String

        GetAdressInfos = ""
        Dim tmp As String = ""
        Dim i As Int16
        If lisFeldreihe.Items.Count = 0 Then
            GetAdressInfos &= adoRSet.Fields(coxFld_Mit_Inh.Text).Value
        Else
            For i = 1 To lisFeldreihe.Items.Count
                tmp = lisFeldreihe.Items(i - 1)
                If Strings.Left(tmp, 1) = "'" Then
                    GetAdressInfos &= tmp.Replace("'", "")
                Else
                    ' A space precedes every field value except the first, but not literals, so
                    ' fields holding X and Y with the literal '/' between them give "X/ Y".
                    If i > 1 Then GetAdressInfos &= " "
                    GetAdressInfos &= adoRSet.Fields(tmp).Value
                End If

            Next
        End If


    End Function

    ''' <summary>
    ''' Keeps the label text up to and including ": " and appends S, so "Summe: 5" becomes "Summe: "
    ''' &amp; S; without ": " only the first character is kept.
    ''' </summary>
    Private Sub SetLabelText(ByVal Lab As Label, ByVal S As String)
        Dim i As Int16
        i = InStr(Lab.Text, ": ")
        Lab.Text = Strings.Left(Lab.Text, i + 1) & S

    End Sub

    ''' <summary>
    ''' The sequence is cleared because its entries are column names of the table that was the
    ''' source before the switch.
    ''' </summary>
    Private Sub btnRichtung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRichtung.Click
        If btnRichtung.ImageIndex = 0 Then
            btnRichtung.ImageIndex = 1
        Else
            btnRichtung.ImageIndex = 0

        End If
        groupFRText()
        lisFeldreihe.Items.Clear()

    End Sub

    Private Sub groupFRText()

        If btnRichtung.ImageIndex = 1 Then
            groupFeldreihe.Text = "Datenfeldreihe Gruppen:"
        Else
            groupFeldreihe.Text = "Datenfeldreihe Mitglieder:"

        End If

    End Sub

    ''' <summary>
    ''' Inserts the current source content field, from Mitglieder for direction 0 and Gruppen for 1,
    ''' before the selected row or at the end when nothing is selected.
    ''' </summary>
    Private Sub btnFeldEinfügen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFeldEinfügen.Click
        Dim tmp As String
        If btnRichtung.ImageIndex = 0 Then
            tmp = coxFld_Mit_Inh.Text
        Else
            tmp = coxFld_Bez_Inh.Text
        End If

        If lisFeldreihe.SelectedIndex = -1 Then
            lisFeldreihe.Items.Add(tmp)
        Else
            lisFeldreihe.Items.Insert(lisFeldreihe.SelectedIndex, tmp)
        End If

    End Sub

    ''' <summary>
    ''' Clearing the selection makes the next insert append at the end of the sequence.
    ''' </summary>
    Private Sub lisFeldreihe_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lisFeldreihe.DoubleClick
        If lisFeldreihe.SelectedIndex >= 0 Then
            lisFeldreihe.SelectedItems.Clear()
        End If

    End Sub

    Private Sub btnTextEinfügen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTextEinfügen.Click
        Dim tmp As String
        ' The surrounding apostrophes mark the entry as literal text for GetAdressInfos.
        tmp = "'" & texEinfügen.Text & "'"

        If lisFeldreihe.SelectedIndex = -1 Then
            lisFeldreihe.Items.Add(tmp)
        Else
            lisFeldreihe.Items.Insert(lisFeldreihe.SelectedIndex, tmp)
        End If

    End Sub

    Private Sub btnFeldLöschen_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles btnFeldLöschen.Click

        Dim i As Int16
        i = lisFeldreihe.SelectedIndex
        If i = -1 Then
            MessageBox.Show("Bitte erst eine Zeile markieren.", "Funktion nicht ausführbar", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub

        End If

        Dim j As Int16
        ' Removing the first selected index repeatedly deletes every selected row, since the
        ' remaining indices shift after each removal.
        For j = 1 To lisFeldreihe.SelectedIndices.Count
            lisFeldreihe.Items.RemoveAt(lisFeldreihe.SelectedIndices(0))
        Next

        ' The former first selected position is reselected, or the new last row when it is now
        ' past the end; an emptied list gives -1, which clears the selection.
        If i > lisFeldreihe.Items.Count - 1 Then i -= 1
        lisFeldreihe.SelectedIndex = i

    End Sub

End Class
