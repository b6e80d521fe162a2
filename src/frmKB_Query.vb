' Lets the user narrow and sort the cash-book entries and keeps the resulting SQL in GloKBQuery,
' or in a saved favourite. BuildSQL takes the default query from GetKBSelectedQuery and keeps only
' the part before " WHERE". It then adds a WHERE clause from two option groups: the first chooses
' all entries, one Abschnitt or a date range, and the second chooses a field with either a value
' or a NULL/NOT NULL check. An ORDER BY from the two sort combos follows. Visible_Controls and
' FillComboBox keep the inputs in step with the options. BuildSQL reads that visibility, so the
' order of these calls matters.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Windows.Forms

Public Class frmKB_Query
    Inherits System.Windows.Forms.Form

    Private AusWahlOpt As Short
    Private BuchungOpt As Short
    ''' <summary>
    ''' ID of the Abschnitt chosen in coxAS. FillComboBox uses it to restrict the plan lists, and
    ''' BuildSQL uses it for the Abschnitt condition.
    ''' </summary>
    Private AS_ID As Short

    Private Sub frmKB_Query_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim rsAS As Recordset

        SetHelpTopic(Me, "MenuKBuch_Query")
        SetControlFont(Me)
        MyTexZweck.MyFontBold = False

        rsAS = New Recordset
        ' Each Abschnitt name goes into coxAS. AS_ID ends up holding the ID of the last row, which
        ' matches selecting the last item below.
        DBOpenADODBRecordSet(True, GloADOConn, rsAS, "SELECT * FROM Abschnitt", False)
        coxAS.Items.Clear()
        Do
            coxAS.Items.Add(rsAS.Fields("NameI").Value)
            AS_ID = rsAS.Fields("ID").Value
            rsAS.MoveNext()
        Loop Until rsAS.EOF
        ' Setting the index raises coxAS_SelectedIndexChanged, which recomputes AS_ID from the
        ' name.
        coxAS.SelectedIndex = coxAS.Items.Count - 1
        rsAS.Close()
        ' The sort lists must be filled before Visible_Controls runs and before any BuildSQL call.
        ' BuildSQL matches the sort combo texts against these lists.
        coxFields_Fill()

        Visible_Controls()

    End Sub

    Private Sub frmKB_Query_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' 27 is Escape and 13 is Enter, so the keyboard mirrors the Cancel and OK buttons.
        If KeyAscii = 27 Then
            CancelClick()
        End If
        If KeyAscii = 13 Then
            OKClick()
        End If
    End Sub

    Private Sub btnQueryTest_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnQueryTest.Click
        ' A negative count from TestQuery is reported as a faulty query. Zero or more is shown as
        ' the number of matching entries in the title bar.
        Dim MyBuchungZahl As Short = TestQuery(BuildSQL())
        If MyBuchungZahl < 0 Then
            Me.Text = "Die Abfrage ist fehlerhaft."
        Else
            Me.Text = "Anzahl der ausgewählten Buchungen: " & MyBuchungZahl
        End If
    End Sub

    Private Sub myCancel_MyClick() Handles myCancel.MyClick
        CancelClick()
    End Sub

    Private Sub MyOK_MyClick() Handles MyOK.MyClick
        OKClick()
    End Sub

    Private Sub CancelClick()
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub OKClick()

        Dim myQuery As String

        'Test
        myQuery = BuildSQL()
        ' A query that finds nothing or is faulty is not kept, so the default query stays in force.
        If TestQuery(myQuery) <= 0 Then
            MessageBox.Show("Keine Buchung gefunden.", "Buchungen auswählen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            GloKBQuery = ""
        Else

            ' A query identical to the default is stored as empty, which is the same state
            ' btnStandard produces.
            If myQuery = GetKBSelectedQuery((1), True) Then
                GloKBQuery = ""
            Else
                GloKBQuery = myQuery
            End If

        End If

        ' The grid is requeried at once only when it exists and its selection value is 4.
        If myfrmKB_DataGrid IsNot Nothing Then
            If myfrmKB_DataGrid.MyQSelection.MyRefValue = 4 Then
                myfrmKB_DataGrid.KBRequery()
            End If
        End If

        DialogResult = DialogResult.OK
        Me.Hide()

    End Sub

    Private Sub btnStandard_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnStandard.Click
        ' Clearing GloKBQuery drops any custom query. The title then shows how many entries the
        ' default query returns.
        GloKBQuery = ""
        Me.Text = "Anzahl der ausgewählten Buchungen: " & TestQuery(GetKBSelectedQuery((1), True))
    End Sub

    Private Sub rad1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rad1Datum.CheckedChanged, rad1KB.CheckedChanged, rad1All.CheckedChanged
        ' Visible_Controls reads every option's current state, so it makes no difference which
        ' button of the group raised the event.
        If rad1All.Checked Or rad1KB.Checked Or rad1Datum.Checked Then
            Visible_Controls()
        End If
    End Sub

    Private Sub rad2KontoPosMit_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rad2Position.CheckedChanged, rad2Konto.CheckedChanged, rad2Mitglied.CheckedChanged
        If rad2Konto.Checked Or rad2Mitglied.Checked Or rad2Position.Checked Then
            ' The selection list depends on the chosen category, so it is refilled before the
            ' visibility is recalculated.
            FillComboBox()
            Visible_Controls()
        End If
    End Sub

    Private Sub rad2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rad2Zweck.CheckedChanged, rad2Auszug.CheckedChanged, rad2Betrag.CheckedChanged, rad2All.CheckedChanged
        If rad2All.Checked Or rad2Zweck.Checked Or rad2Auszug.Checked Or rad2Betrag.Checked Then
            Visible_Controls()
        End If
    End Sub

    Private Sub rad2grkl0_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rad2kleiner0.CheckedChanged, rad2grösser0.CheckedChanged
        If rad2grösser0.Checked Or rad2kleiner0.Checked Then
            Visible_Controls()
        End If
    End Sub

    Private Sub coxAS_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles coxAS.SelectedIndexChanged
        Dim rsAS As Recordset
        'zuvor den Namen des Abschnitts in die ID umwandeln
        rsAS = New Recordset
        ' The name in coxAS is turned back into an ID by looking it up in a fresh copy of the
        ' Abschnitt table.
        DBOpenADODBRecordSet(True, GloADOConn, rsAS, "SELECT * FROM Abschnitt", False)
        AS_ID = Name_to_ID(rsAS, coxAS.Text, False)
        rsAS.Close()
        ' Only the Position and Konto lists depend on the Abschnitt, so the Mitglied list is left
        ' as it is.
        If rad2Position.Checked Or rad2Konto.Checked Then
            FillComboBox()
        End If

    End Sub

    'Kontoplan abhängig vom Abschnitt
    Private Sub FillComboBox()

        'die Datensätze zu dem Kontosatz
        Dim KontoSelect As String = ""
        Dim tmpWas As String
        Dim rsKtoPosMit, rsHelp As Recordset

        ' The list stays hidden while it is refilled. Visible_Controls at the end decides whether
        ' to show it again.
        coxAuswahl.Visible = False

        rsKtoPosMit = New Recordset
        rsHelp = New Recordset
        coxAuswahl.Items.Clear()

        If rad2Position.Checked Or rad2Konto.Checked Then
            If rad2Position.Checked Then
                ' With all entries chosen, every name comes straight from the master table, sorted
                ' by name. Otherwise the IDs planned for AS_ID are read in Folge order and
                ' translated through rsHelp. This second path also applies to the date option.
                If rad1All.Checked Then
                    KontoSelect = "SELECT [NameI] FROM [Position] ORDER BY NameI"
                Else
                    KontoSelect = "SELECT [Position] FROM Haushaltsplan WHERE [Abschnitt]=" & AS_ID & " ORDER BY Folge;"
                    DBOpenADODBRecordSet(True, GloADOConn, rsHelp, "SELECT * FROM [Position]", False)
                End If
            End If

            If rad2Konto.Checked Then
                If rad1All.Checked Then
                    KontoSelect = "SELECT [NameI] FROM Konto ORDER BY NameI"
                Else
                    KontoSelect = "SELECT [Konto] FROM Kontenplan WHERE [Abschnitt]=" & AS_ID & " ORDER BY Folge;"
                    DBOpenADODBRecordSet(True, GloADOConn, rsHelp, "SELECT * FROM Konto", False)
                End If
            End If
            ' KontoSelect stays empty when only the Mitglied option is checked, but this branch is
            ' not entered then.
            DBOpenADODBRecordSet(True, GloADOConn, rsKtoPosMit, KontoSelect, False)

            Do Until rsKtoPosMit.EOF
                If rad1All.Checked Then
                    tmpWas = rsKtoPosMit.Fields("NameI").Value
                Else
                    tmpWas = ID_to_Name(rsHelp, CInt(rsKtoPosMit.Fields(0).Value))
                End If
                ' Names beginning with "#", "." or "/" are left out of the selection list.
                If Not tmpWas.Substring(0, 1) = "#" And _
                   Not tmpWas.Substring(0, 1) = "." And _
                   Not tmpWas.Substring(0, 1) = "/" Then
                    coxAuswahl.Items.Add(tmpWas)
                End If
                rsKtoPosMit.MoveNext()
            Loop
            rsKtoPosMit.Close()
            ' rsHelp is opened only in the per-Abschnitt path, so it is closed only then.
            If Not rad1All.Checked Then
                rsHelp.Close()
            End If
        End If

        If rad2Mitglied.Checked Then
            ' Member entries come from ComboFillMitglGrupp instead of a query built here.
            ComboFillMitglGrupp(coxAuswahl, True, False)
        End If

        ' The first entry is selected when the list has any.
        If coxAuswahl.Items.Count > 0 Then coxAuswahl.SelectedIndex = 0

        Visible_Controls()

    End Sub

    Private Sub Visible_Controls()
        'Sichtbarkeit der Controlls abhängig von Radiobutton
        coxAS.Visible = rad1KB.Checked
        laVon.Visible = rad1Datum.Checked
        laBis.Visible = rad1Datum.Checked
        dtPickVon.Visible = rad1Datum.Checked
        dtPickBis.Visible = rad1Datum.Checked
        ' A NULL or NOT NULL check needs no value, so every value input is hidden. The method then
        ' returns before the second group is looked at.
        If checkNULL.Checked Or checkNOTNULL.Checked Then
            chGenau.Visible = False
            laSuchen.Visible = False
            laWonach.Visible = False
            coxAuswahl.Visible = False
            MyTexKtoDM.Visible = False
            MyTexZweck.Visible = False
            Exit Sub
        End If
        ' Everything is hidden first, then only the inputs for the checked option are shown again.
        ' This means a switch never leaves a stale input visible.
        coxAuswahl.Visible = False
        laSuchen.Visible = False
        laWonach.Visible = False
        MyTexZweck.Visible = False
        MyTexKtoDM.Visible = False
        If rad2All.Checked Then
            Exit Sub
        End If
        If rad2Position.Checked Or rad2Konto.Checked Or rad2Mitglied.Checked Then
            laSuchen.Visible = True
            coxAuswahl.Visible = True
            coxAuswahl.Focus()
        End If
        If rad2Zweck.Checked Or rad2Auszug.Checked Or rad2Betrag.Checked Then
            If rad2Zweck.Checked Then
                laWonach.Text = "Welcher Verwendungszweck?"
            End If
            If rad2Auszug.Checked Then
                ' MyTexKtoDM is shared by statement number and amount. Only its format and the
                ' label tell the two uses apart.
                MyTexKtoDM.MyFormat = "Integer"
                laWonach.Text = "Welche Kontoauszug-Nr.?"
            End If
            If rad2Betrag.Checked Then
                MyTexKtoDM.MyFormat = "Currency"
                laWonach.Text = "Welcher Betrag?"
            End If

            laWonach.Visible = True
        End If

        ' With the "less than 0" or "greater than 0" options, none of these conditions hold, so no
        ' value input appears.
        MyTexZweck.Visible = rad2Zweck.Checked
        MyTexKtoDM.Visible = rad2Auszug.Checked Or rad2Betrag.Checked
        chGenau.Visible = rad2Zweck.Checked
    End Sub

    Private Function BuildSQL() As String

        Dim whereString1, whereString2, tmpWert1 As String, tmpLen As Short
        Dim orderString As String = ""
        Dim MySQL1, MySQL2, tmpSelect As String
        Dim rsHelp As Recordset = New Recordset

        ' BuildSQL relies on the visibility set by Visible_Controls. A shown but empty value box
        ' makes it return "", which callers treat as no usable query.
        If MyTexZweck.Visible And MyTexZweck.MyText = "" Then
            Return ""
        End If

        If MyTexKtoDM.Visible And MyTexKtoDM.MyText = "" Then
            Return ""
        End If

        MySQL1 = GetKBSelectedQuery((1), True)

        ' InStr is 1-based, so Left keeps everything before the space of " WHERE". For example,
        ' "SELECT * FROM Kassenbuch WHERE x ORDER BY y" becomes "SELECT * FROM Kassenbuch". The
        ' default filter and sort are both dropped.
        tmpLen = InStr(MySQL1, " WHERE")
        tmpSelect = Strings.Left(MySQL1, tmpLen - 1)

        '---Choice-Select

        If rad1KB.Checked Then
            whereString1 = "[Abschnitt]= " & AS_ID
        End If

        If rad1Datum.Checked Then
            whereString1 = "[Kassenbuch].[Datum] BETWEEN "
            ' When GloServerSelected is set, each converted date is wrapped in single quotes.
            ' Otherwise the output of DBDateToDBaseNorm is used unquoted.
            If GloServerSelected Then
                whereString1 = whereString1 & "'"
            End If
            whereString1 = whereString1 & DBDateToDBaseNorm(dtPickVon.Text, GloServerSelected)
            If GloServerSelected Then
                whereString1 = whereString1 & "'"
            End If
            whereString1 = whereString1 & " AND "
            If GloServerSelected Then
                whereString1 = whereString1 & "'"
            End If
            whereString1 = whereString1 & DBDateToDBaseNorm(dtPickBis.Text, GloServerSelected)
            If GloServerSelected Then
                whereString1 = whereString1 & "'"
            End If
        End If

        Dim tmpIsNULL As String = " IS NULL"
        ' The NULL checks override any value input and test the field of the checked option. With
        ' the all-fields option or a sign option, whereString2 stays unset.
        If checkNULL.Checked Or checkNOTNULL.Checked Then
            If checkNOTNULL.Checked Then tmpIsNULL = " IS NOT NULL"
            If rad2Position.Checked Then
                whereString2 = "[Position]" & tmpIsNULL
            End If

            If rad2Konto.Checked Then
                whereString2 = "Konto" & tmpIsNULL
            End If

            If rad2Mitglied.Checked Then
                whereString2 = "MNr" & tmpIsNULL
            End If

            If rad2Zweck.Checked Then
                whereString2 = "[Verwendungszweck]" & tmpIsNULL
            End If

            If rad2Auszug.Checked Then
                whereString2 = "[Auszugsnummer]" & tmpIsNULL
            End If

            If rad2Betrag.Checked Then
                whereString2 = "[Betrag]" & tmpIsNULL
            End If

        Else

            'rad2Selected
            If rad2Position.Checked Then
                DBOpenADODBRecordSet(True, GloADOConn, rsHelp, "SELECT * FROM [Position]", False)
                ' The selected name is turned into its ID, because the cash book stores the ID.
                whereString2 = "[Position]=" & Name_to_ID(rsHelp, coxAuswahl.Text, False)
                rsHelp.Close()
            End If

            If rad2Konto.Checked Then
                DBOpenADODBRecordSet(True, GloADOConn, rsHelp, "SELECT * FROM Konto", False)
                whereString2 = "Konto=" & Name_to_ID(rsHelp, coxAuswahl.Text, False)
                rsHelp.Close()
            End If

            If rad2Mitglied.Checked Then
                whereString2 = "MNr = " & InValue(coxAuswahl.Text)
            End If

            If rad2Zweck.Checked Then
                ' Exact match compares the whole purpose text. Otherwise LIKE with % on both sides
                ' finds the text anywhere.
                If chGenau.Checked Then
                    whereString2 = "[Verwendungszweck] = '" & DoubleQuote(MyTexZweck.MyText) & "'"
                Else
                    whereString2 = "[Verwendungszweck] LIKE '%" & DoubleQuote(MyTexZweck.MyText) & "%'"
                End If
            End If

            If rad2Auszug.Checked Then
                ' Val reads only the leading number, and Str adds a leading space for non-negative
                ' values. For example, "12a" gives "[Auszugsnummer]= 12".
                whereString2 = "[Auszugsnummer]=" & Str(Val(MyTexKtoDM.MyText))
            End If

            If rad2Betrag.Checked Then
                ' Val accepts only a period as decimal separator, so "12,50" becomes "12.50",
                ' giving 12.5 and "[Betrag]= 12.5". Without the replacement it would stop at 12.
                tmpWert1 = MyTexKtoDM.MyText.Replace(",", ".")
                whereString2 = "[Betrag]=" & Str(Val(tmpWert1))
            End If

            If rad2kleiner0.Checked Then whereString2 = "[Betrag]<0"

            If rad2grösser0.Checked Then whereString2 = "[Betrag]>0"

        End If

        ' The AND joiner is needed only when both conditions exist. An unset string concatenates
        ' as empty.
        If Not rad1All.Checked And Not rad2All.Checked Then whereString2 = " AND " & whereString2

        ' For example, the first option for all entries with "greater than 0" gives " WHERE
        ' [Betrag]>0". Abschnitt 3 with the all-fields option gives " WHERE [Abschnitt]= 3". Both
        ' together give " WHERE [Abschnitt]= 3 AND [Betrag]>0", and with both set to all, no WHERE
        ' is added at all.
        If Not rad1All.Checked Or Not rad2All.Checked Then whereString1 = " WHERE " & whereString1

        'Sortierung
        Dim sortField1 As String = SortFieldName(coxSort1)
        Dim sortField2 As String = SortFieldName(coxSort2)
        ' A second sort key is added only after a first one. Each key gets DESC when its checkbox
        ' is ticked.
        If sortField1 <> "" Then
            orderString = " ORDER BY "
            orderString = orderString & "[" & sortField1 & "]"
            If checkSort1.Checked Then orderString = orderString & " DESC"
            If sortField2 <> "" Then
                orderString = orderString & ", [" & sortField2 & "]"
                If checkSort2.Checked Then orderString = orderString & " DESC"
            End If
        End If

        'das ergibt:
        MySQL2 = QueryConvert(tmpSelect & whereString1 & whereString2 & orderString, GloServerSelected)

        Return MySQL2

    End Function

    ''' <summary>
    ''' Returns the listed field name that matches the typed text, ignoring case, or "" when none
    ''' matches. This way only real field names reach the ORDER BY.
    ''' </summary>
    Private Function SortFieldName(ByVal cox As ComboBox) As String
        For Each item As Object In cox.Items
            If String.Equals(CStr(item), cox.Text, StringComparison.OrdinalIgnoreCase) Then
                Return CStr(item)
            End If
        Next
        Return ""
    End Function

    Private Sub checkNULL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles checkNULL.Click
        ' nur 1 checkbox aktiv
        checkNOTNULL.Checked = False
        Visible_Controls()
    End Sub

    Private Sub checkNOTNULL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles checkNOTNULL.Click
        ' nur 1 checkbox aktiv
        checkNULL.Checked = False
        Visible_Controls()
    End Sub

    Private Sub coxFields_Fill()
        Dim i As Short
        Dim rs As Recordset
        Dim MySQL As String
        Dim tmpCount, tmpLast As Short

        rs = New Recordset
        tmpLast = 0
        ' The query is opened only to read its field names, which become the choices in both sort
        ' lists.
        MySQL = GetKBSelectedQuery(tmpLast, True)
        rs.Open(MySQL, GloADOConn, CursorTypeEnum.adOpenDynamic)

        tmpCount = rs.Fields.Count
        coxSort1.Items.Clear()
        coxSort2.Items.Clear()
        tmpLast = tmpCount - 1
        For i = 0 To tmpLast
            coxSort1.Items.Add(rs.Fields(i).Name)
            coxSort2.Items.Add(rs.Fields(i).Name)
        Next

        ' These defaults count as sort keys only if the query has fields of those names, because
        ' SortFieldName checks the lists.
        coxSort1.Text = "Abschnitt"
        coxSort2.Text = "Folge"

        rs.Close()

    End Sub

    Private Sub coxSort1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles coxSort1.Click
        ' Changing the first sort key clears the second, so the pair has to be chosen again.
        coxSort2.Text = ""
    End Sub

    Private Sub btnFavorSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnFavorSave.Click

        GloKBFvQuery = BuildSQL()

        ' An empty result saves nothing, yet GloKBFvQuery is still left empty. A valid query
        ' replaces the previous favourite, because the old one is deleted first.
        If Not GloKBFvQuery = "" Then
            QueryDelete("MeinFavoritK")
            QuerySave("MeinFavoritK", GloKBFvQuery)
            ' GetQueryPart with "W" and "O" shows the filter and the sort parts of the saved query
            ' separately.
            MessageBox.Show("Auswahl: " & vbCrLf & GetQueryPart(GloKBFvQuery, "W") & vbCrLf & vbCrLf & _
                            "Sortierung:" & vbCrLf & GetQueryPart(GloKBFvQuery, "O"), _
                             "ist gespeichert", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btnFavorDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnFavorDelete.Click

        ' The stored favourite and its copy in GloKBFvQuery are cleared together.
        QueryDelete("MeinFavoritK")
        GloKBFvQuery = ""
        MessageBox.Show("ist gelöscht", "Favorit", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
