' Builds a delimited text file for mail merges from the records of the table passed to Start,
' using an output list of "Relation.Field" entries that the user assembles and that can be stored
' in and reloaded from the Serienbriefe table as a pipe-joined string. Relations are columns whose
' names begin with MNr or GNr, and each one points to a row in Mitglieder or Gruppen. On export,
' DataCollection runs either a one-line-per-record pass or a reverse pass, which gathers every
' member row that refers to each selected record. The result goes into SerienbriefDaten, is shown
' in a text editor and can then be written to disk in GloEncoding. Start has to set TableName and
' PKey before the form loads, because every query here is built from them.
Imports System.IO

Public Class frmMG_Serienbrief

    ''' <summary>
    ''' Generated file text: a header line, then one line per exported record, each prefixed with
    ''' CRLF. Each Collect method rebuilds it, and btnEditor_Click writes it out.
    ''' </summary>
    Private SerienbriefDaten As String = ""
    Private QueryWHERE As String
    Private TableName As String = ""
    ''' <summary>
    ''' Key column of TableName. Start switches it to GNr for Gruppen. Collect_One2One reads entries
    ''' whose relation equals it straight from the main recordset instead of looking them up.
    ''' </summary>
    Private PKey As String = "MNr"
    Private GloQuery As String = GloMiQuery
    Private GloFvQuery As String = GloMiFvQuery

    ''' <summary>
    ''' Database IDs of the stored series, matched by index to the items of lisStoredSerien.
    ''' </summary>
    Private SerienbriefID() As Integer

    Friend Sub Start(Optional ByVal TName As String = "Mitglieder")
        ' TableName is concatenated into several SQL statements below, so it must be a real table
        ' name. Any value other than "Gruppen" keeps the key MNr.
        TableName = TName
        If TableName = "Gruppen" Then
            PKey = "GNr"
        End If
        MyQSelection.MyTable = TableName
        Me.Text = "Datei für Serienbriefe an die " & TableName
        laAbfrage.Text = "Auswahl der " & TableName
        ' Show raises Load, and the load handler already queries with TableName, so the
        ' assignments above must come first.
        MyBase.Show()

    End Sub

    Private Sub frmDB_Serienbrief_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetHelpTopic(Me, "MenuMitglieder_Serienbriefe")

        Dim myTT As New ToolTip
        Dim myTTString As String = "Bezug zur Serienbriefdatei"
        myTT.SetToolTip(btnLeft, myTTString)
        myTT.SetToolTip(btnRight, myTTString)
        myTT.SetToolTip(btnUp, myTTString)
        myTT.SetToolTip(btnDown, myTTString)

        myTT.SetToolTip(liRelation, "zu einem Datensatz")

        myTT.SetToolTip(btnEditor, "... anzeigen und in Datei speichern.")
        myTT.SetToolTip(checkReverse, "Alle Datensätze, die auf einen Datensatz verweisen")

        OptionGetLocation(Me, "")

        laEncode.Text = GloEncoding.EncodingName
        laCSVChar.Text = GloCSVChar
        ' A tab delimiter would be invisible in the label, so it is shown as a word.
        If GloCSVChar = vbTab Then
            laCSVChar.Text = "Tab"
        End If

        ' Order matters: selecting the last stored series fills liAusgeben through its
        ' SelectedIndexChanged handler, then the relation and field lists are loaded, then the
        ' record count.
        ReadSerienbriefTable()
        FillRelationFields()
        ResetCounter()

    End Sub

    Private Sub frmMG_Serienbrief_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        OptionPutLocation(Me, "")
    End Sub

    Private Sub ReadSerienbriefTable()

        Dim adoRSet As New ADODB.Recordset
        Dim MySerie As Integer = lisStoredSerien.SelectedIndex

        lisStoredSerien.Items.Clear()

        DBOpenADODBRecordSet(False, GloADOConn, adoRSet, "SELECT * FROM Serienbriefe WHERE Tabelle='" & TableName & "'", False)

        Dim t As Short
        Dim MyCount As Short = adoRSet.RecordCount
        ' ReDim with MyCount gives MyCount + 1 slots, so the last slot stays unused and an empty
        ' table still leaves one slot.
        ReDim SerienbriefID(MyCount)

        For t = 1 To MyCount
            ' Columns are used by position: 0 is ID, 1 is the series name, then table, field list,
            ' reverse flag and related-only flag, in the same order as the INSERT in btnBeispiele.
            SerienbriefID(t - 1) = adoRSet.Fields(0).Value

            lisStoredSerien.Items.Add(adoRSet.Fields(1).Value)

            adoRSet.MoveNext()
        Next

        adoRSet.Close()
        If MyCount > 0 Then
            ' Selecting the last entry in recordset order fires
            ' lisStoredSerien_SelectedIndexChanged, which loads its fields and options.
            lisStoredSerien.SelectedIndex = MyCount - 1
        End If

    End Sub

    Private Sub FillRelationFields()
        Dim ADORecSet As New ADODB.Recordset
        Dim t As Short
        Dim txt As String = ""

        liRelation.Items.Clear()

        DBOpenADODBRecordSet(True, GloADOConn, ADORecSet, "SELECT * FROM " & TableName, False)

        For t = 0 To ADORecSet.Fields.Count - 1
            txt = Strings.Left(ADORecSet.Fields(t).Name, 3)
            ' Only the first three characters are compared, so columns such as MNr_Zahler or
            ' MNr_Kassenwart are offered as relations too.
            If txt = "MNr" Or txt = "GNr" Then
                liRelation.Items.Add(ADORecSet.Fields(t).Name)
            End If
        Next

        ADORecSet.Close()

        ' FillFields reads this selection to decide which table's columns to list.
        liRelation.SelectedIndex = 0
        FillFields()
    End Sub

    Private Sub lisStoredSerien_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lisStoredSerien.SelectedIndexChanged
        If lisStoredSerien.SelectedIndex < 0 Then Exit Sub
        Dim adoRSet As New ADODB.Recordset
        Dim t As Short
        Dim MySerie As String

        DBOpenADODBRecordSet(False, GloADOConn, adoRSet, "SELECT * FROM Serienbriefe WHERE ID=" & SerienbriefID(lisStoredSerien.SelectedIndex), False)
        If adoRSet.RecordCount > 0 Then
            liAusgeben.Items.Clear()
            ' A stored value such as "MNr.MNr|MNr.Vorname" becomes two entries in the output list.
            Dim MyFields() As String = Split(adoRSet.Fields(3).Value, "|")
            For t = 0 To UBound(MyFields)
                liAusgeben.Items.Add(MyFields(t))
            Next
            checkReverse.Checked = adoRSet.Fields(4).Value
            checkRelOnly.Checked = adoRSet.Fields(5).Value
        End If
        adoRSet.Close()

        MySerie = lisStoredSerien.SelectedItem
        texStoredSerie.Text = MySerie
        ' Example series carry a "Bsp: " prefix that is dropped for the file name, so "Bsp:
        ' Anschrift" proposes Anschrift.txt in the database folder.
        If Strings.Left(MySerie, 5) = "Bsp: " Then
            MySerie = Mid(MySerie, 6)
        End If
        texFName.Text = PathNameShort(PathName(GloDBLocalOrServer) & MySerie) & ".txt"

    End Sub

    Private Sub FillFields()
        Dim ADORecSet As New ADODB.Recordset
        Dim t As Short
        Dim txt As String = ""
        Dim Buch As String

        lisFields.Items.Clear()
        Buch = ""
        txt = liRelation.SelectedItem
        If txt = "" Then
            Exit Sub
        End If
        ' The target table is chosen by prefix alone, so MNr_Zahler lists the columns of
        ' Mitglieder.
        txt = Strings.Left(txt, 3)
        If txt = "MNr" Then Buch = "Mitglieder"
        If txt = "GNr" Then Buch = "Gruppen"
        If Buch = "" Then
            Exit Sub
        End If

        DBOpenADODBRecordSet(True, GloADOConn, ADORecSet, "SELECT * FROM " & Buch, False)

        For t = 0 To ADORecSet.Fields.Count - 1

            lisFields.Items.Add(ADORecSet.Fields(t).Name)
        Next

        ADORecSet.Close()
        ' Preselects the name column, using the global index tables of key fields.
        If Buch = "Mitglieder" Then
            lisFields.SelectedIndex = GloKeyF(KF_NAC)
        Else
            lisFields.SelectedIndex = GloKeyFBz(KF_GNA)
        End If
    End Sub

    Private Sub liRelation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles liRelation.Click
        FillFields()
    End Sub

    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click

        If liRelation.SelectedIndex >= 0 Then
            ' Builds an entry such as "MNr_Zahler.Vorname"; the collect methods split it at the
            ' first dot. The field selection then advances so that repeated clicks add consecutive
            ' columns.
            liAusgeben.Items.Add(liRelation.SelectedItem & "." & lisFields.SelectedItem)
            If lisFields.SelectedIndex < lisFields.Items.Count - 1 Then
                lisFields.SelectedIndex += 1
            End If
        End If

    End Sub

    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click

        Dim MyIndex As Short = liAusgeben.SelectedIndex

        If MyIndex >= 0 Then

            liAusgeben.Items.RemoveAt(liAusgeben.SelectedIndex)

            If liAusgeben.Items.Count > 0 Then
                ' Keeps the selection at the same position after removal, or on the previous entry
                ' if the last one was removed: with three entries, removing index 2 selects index
                ' 1.
                If MyIndex < liAusgeben.Items.Count Then
                    liAusgeben.SelectedIndex = MyIndex
                ElseIf MyIndex > 0 Then
                    liAusgeben.SelectedIndex = MyIndex - 1
                Else
                    liAusgeben.SelectedIndex = 0
                End If
            End If
        End If

    End Sub

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        UpDown(-1)
    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        UpDown(1)
    End Sub

    ''' <summary>
    ''' Swaps the selected entry with its neighbour; direction is -1 for up and 1 for down. Nothing
    ''' happens with fewer than two entries, with no selection, or when the entry is already at the
    ''' edge in that direction.
    ''' </summary>
    Friend Sub UpDown(direction As Short)

        If liAusgeben.Items.Count < 2 Then
            Exit Sub
        End If

        Dim OldIndex As Short = liAusgeben.SelectedIndex
        Dim OldItemText As String

        If OldIndex < 0 Then
            Exit Sub
        End If
        If direction < 0 And OldIndex < 1 Then
            Exit Sub
        End If
        If direction > 0 And OldIndex = liAusgeben.Items.Count - 1 Then
            Exit Sub
        End If

        OldItemText = liAusgeben.Items(OldIndex)
        liAusgeben.Items.RemoveAt(OldIndex)
        liAusgeben.Items.Insert(OldIndex + direction, OldItemText)

        ' Clears any other selection so that only the moved entry ends up selected.
        liAusgeben.ClearSelected()
        liAusgeben.SelectedIndex = OldIndex + direction

    End Sub

    Private Sub mycoAbbr_MyClick() Handles mycoAbbr.MyClick
        Me.Close()
    End Sub

    Private Sub btnEditor_Click(sender As Object, e As EventArgs) Handles btnEditor.Click

        If Not DataCollection() Then Exit Sub

        Dim formEd As New frmTextEditor

        ' The collected text is shown first; saving is offered afterwards.
        formEd.Start(False, SerienbriefDaten, "")

        If MessageBox.Show(texFName.Text & vbCrLf & vbCrLf &
                           "Daten speichern?", "Serienbriefdatei",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            ' Overwrites any existing file, using the encoding shown in laEncode; the stored short
            ' path is expanded back first.
            Dim sw As New StreamWriter(PathNameLong(texFName.Text), False, GloEncoding)
            sw.Write(SerienbriefDaten)
            sw.Close()
        End If

    End Sub

    Private Function DataCollection() As Boolean
        Dim result As Boolean = True

        If checkReverse.Checked Then
            result = Collect_Revers()
        Else
            Collect_One2One()
        End If

        Return result

    End Function

    ''' <summary>
    ''' Reverse mode makes two passes over the selected records. The first finds, for each output
    ''' entry, the largest number of member rows that point at a single record, giving anzahl per
    ''' entry and MAnzahlMax overall, and reports the column count. After the user confirms, the
    ''' header repeats multi-valued entries with suffixes _1, _2 and so on, and the second pass
    ''' fills the Daten matrix per record and writes it in the same column order.
    ''' </summary>
    Private Function Collect_Revers() As Boolean
        Dim adoRSetFilter As New ADODB.Recordset
        Dim adoRSet As New ADODB.Recordset
        Dim txt As String = ""
        Dim Vorwahl As Short
        Dim MyNr As Integer
        Dim MyValue As String
        Dim MyString As String
        Dim subPos As Short
        Dim MyCount As Integer = 0
        Dim MAnzahl As Integer = 0
        Dim GloSQL As String = GetMGSelectedQuery(MyQSelection.MyRefValue, True, TableName)
        Dim MAnzahlMax As Short = 0
        Dim Pos As Short
        Dim mLen As Short = liAusgeben.Items.Count
        ' Indexed from 1 by entry position; slot 0 stays unused.
        Dim anzahl() As Integer = New Integer(mLen) {}
        Dim Daten(1, 1) As String
        Dim RetWert As Boolean = True
        Dim CounterBriefe As Integer = 0
        Dim CopyYes As Boolean = False

        ProgressBar1.Visible = True
        DBOpenADODBRecordSet(True, GloADOConn, adoRSet, GloSQL, False)
        MyCount = adoRSet.RecordCount
        For MyNr = 1 To MyCount
            For Vorwahl = 1 To mLen

                txt = liAusgeben.Items(Vorwahl - 1)
                subPos = InStr(txt, ".")
                MyValue = Strings.Left(txt, subPos - 1)

                ' A relation name longer than "MNr", such as MNr_Zahler, counts the members within
                ' the current filter whose column of that name equals the first field of the
                ' current record. Every other entry counts as one value.
                If Strings.Left(MyValue, 3) = "MNr" And subPos > 4 Then
                    MAnzahl = 0
                    txt = GetQueryPart(GloSQL, "W")
                    DBOpenADODBRecordSet(True, GloADOConn, adoRSetFilter, "SELECT * FROM Mitglieder WHERE " & txt & " AND " & MyValue & " = " & adoRSet.Fields(0).Value, False)
                    MAnzahl = adoRSetFilter.RecordCount
                    adoRSetFilter.Close()
                Else
                    MAnzahl = 1
                End If
                ' If three members name the same payer in MNr_Zahler, that entry's anzahl becomes
                ' 3.
                If MAnzahl > anzahl(Vorwahl) Then anzahl(Vorwahl) = MAnzahl
                If MAnzahl > MAnzahlMax Then MAnzahlMax = MAnzahl
            Next
            ProgressBar1.Value = (MyNr / MyCount) * 100
            adoRSet.MoveNext()
        Next
        adoRSet.Close()

        txt = "Maximale Datenfeldwiederholung:" & vbCrLf
        For Vorwahl = 1 To mLen
            txt = txt & vbCrLf & Format(anzahl(Vorwahl), "####0 mal ") & liAusgeben.Items(Vorwahl - 1)
            ' Pos sums the column counts for the confirmation text.
            Pos += anzahl(Vorwahl)
        Next
        ProgressBar1.Visible = False
        txt = txt & String.Format("{0}{1}{2}  Datenfelder werden angelegt.", vbCrLf, vbCrLf, Format(Pos, "####0"))
        If MessageBox.Show(txt, "Felder für den Serienbrief", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then

            '               Spaltenköpfe
            SerienbriefDaten = ""
            ' The loops run occurrence first and entry second, so columns are grouped by
            ' occurrence. Entries A (anzahl 1) and B (anzahl 2) give the header A, B_1, B_2.
            For subPos = 1 To MAnzahlMax
                For Vorwahl = 1 To mLen
                    If anzahl(Vorwahl) >= subPos Then
                        SerienbriefDaten &= liAusgeben.Items(Vorwahl - 1)
                        If anzahl(Vorwahl) > 1 Then
                            SerienbriefDaten &= "_" & Trim(Str(subPos))
                        End If
                        If subPos < MAnzahlMax Or Vorwahl < mLen Then
                            SerienbriefDaten &= GloCSVChar
                        End If
                    End If
                Next
            Next

            ProgressBar1.Visible = True
            DBOpenADODBRecordSet(True, GloADOConn, adoRSet, GloSQL, False)
            MyCount = adoRSet.RecordCount
            For MyNr = 1 To MyCount

                ' Without RelOnly every record is written. With it, a record is written only if at
                ' least one referring member was found.
                CopyYes = Not checkRelOnly.Checked
                ' Re-dimensioning clears the matrix, so no values are carried over from the
                ' previous record.
                ReDim Daten(mLen, MAnzahlMax)

                For Vorwahl = 1 To mLen

                    txt = liAusgeben.Items(Vorwahl - 1)
                    subPos = InStr(txt, ".")
                    MyValue = Strings.Left(txt, subPos - 1)
                    MyString = Mid(txt, subPos + 1)

                    ' Only entries whose relation starts with MNr are filled here, so GNr entries
                    ' stay without values in this mode.
                    If Strings.Left(MyValue, 3) = "MNr" Then
                        If subPos > 4 Then
                            MAnzahl = 0
                            txt = GetQueryPart(GloSQL, "W")
                            DBOpenADODBRecordSet(True, GloADOConn, adoRSetFilter, "SELECT * FROM Mitglieder WHERE " & txt & " AND " & MyValue & " = " & adoRSet.Fields(0).Value, False)
                            MAnzahl = adoRSetFilter.RecordCount
                            If MAnzahl > 0 Then
                                ' subPos is reused as the row counter. InStr sets it again for the
                                ' next entry.
                                For subPos = 1 To MAnzahl
                                    Daten(Vorwahl, subPos) = GetValTypChecked(adoRSetFilter, MyString)
                                    adoRSetFilter.MoveNext()
                                Next
                                CopyYes = True
                            End If
                            adoRSetFilter.Close()
                        Else
                            ' A plain MNr entry takes its value from the selected record itself.
                            Daten(Vorwahl, 1) = GetValTypChecked(adoRSet, MyString)
                        End If
                    End If
                Next

                ProgressBar1.Value = (MyNr / MyCount) * 100
                If CopyYes Then
                    CounterBriefe += 1
                    SerienbriefDaten &= vbCrLf
                    For subPos = 1 To MAnzahlMax
                        For Vorwahl = 1 To mLen
                            If anzahl(Vorwahl) >= subPos Then
                                ' The cells follow the same occurrence-then-entry order as the
                                ' header, so each value lines up under its column.
                                SerienbriefDaten &= StripCrLf(Daten(Vorwahl, subPos))
                                If subPos < MAnzahlMax Or Vorwahl < mLen Then
                                    SerienbriefDaten &= GloCSVChar
                                End If
                            End If
                        Next
                    Next
                End If
                adoRSet.MoveNext()
            Next

            adoRSet.Close()

            ProgressBar1.Visible = False

        End If

        laBriefe.Text = CounterBriefe

        Return RetWert

    End Function

    ''' <summary>
    ''' Writes one line per selected record. Each entry is read from that record when its relation
    ''' is the table's key column; otherwise the record's relation value is used to fetch the
    ''' referenced row from Mitglieder or Gruppen.
    ''' </summary>
    Private Sub Collect_One2One()
        Dim adoRSet As New ADODB.Recordset
        Dim adoRSetFilter As New ADODB.Recordset

        Dim txt As String = ""
        Dim Vorwahl As Short
        Dim subPos As Short

        Dim MyNr As Short
        Dim SIFNr As String = ""
        Dim MyValue As String
        Dim MyString As String
        Dim MyBuch As String = ""
        Dim myPKey As String = ""
        Dim MyLine As String

        Dim CounterBriefe As Integer = 0
        Dim CopyYes As Boolean = False

        SerienbriefDaten = ""

        For Vorwahl = 1 To liAusgeben.Items.Count
            SerienbriefDaten &= liAusgeben.Items(Vorwahl - 1)
            If Vorwahl < liAusgeben.Items.Count Then
                SerienbriefDaten &= GloCSVChar
            End If
        Next

        ProgressBar1.Visible = True

        DBOpenADODBRecordSet(True, GloADOConn, adoRSet, GetMGSelectedQuery(MyQSelection.MyRefValue, True, TableName), False)

        Dim mMax As Integer = adoRSet.RecordCount
        For MyNr = 1 To mMax

            CopyYes = Not checkRelOnly.Checked

            MyLine = ""
            For Vorwahl = 1 To liAusgeben.Items.Count
                txt = liAusgeben.Items(Vorwahl - 1)
                subPos = InStr(txt, ".")
                MyValue = Strings.Left(txt, subPos - 1)
                MyString = Mid(txt, subPos + 1)

                ' The lookup table and key come from the relation's prefix: a GNr prefix means
                ' Gruppen, an MNr prefix means Mitglieder.
                If Strings.Left(MyValue, 3) = "GNr" Then
                    MyBuch = "Gruppen"
                    myPKey = "GNr"
                End If
                If Strings.Left(MyValue, 3) = "MNr" Then
                    MyBuch = "Mitglieder"
                    myPKey = "MNr"
                End If
                SIFNr = ""

                ' On Mitglieder, "MNr.Vorname" is read directly, while "MNr_Zahler.Vorname"
                ' queries Mitglieder WHERE MNr equals the MNr_Zahler value; only a single match is
                ' used and marks the record as related.
                If MyValue = PKey Then
                    SIFNr = GetValTypChecked(adoRSet, MyString)
                Else
                    ' A Null reference leaves the cell empty and does not count as a relation.
                    If adoRSet.Fields(MyValue).Value IsNot DBNull.Value Then
                        DBOpenADODBRecordSet(True, GloADOConn, adoRSetFilter, "SELECT * FROM " & MyBuch & " WHERE " & myPKey & "=" & adoRSet.Fields(MyValue).Value, False)
                        If adoRSetFilter.RecordCount = 1 Then
                            SIFNr = GetValTypChecked(adoRSetFilter, MyString)
                            CopyYes = True
                        End If
                        adoRSetFilter.Close()
                    End If
                End If
                ' An empty value still gets its separator, so the columns stay aligned with the
                ' header.
                MyLine &= SIFNr
                If Vorwahl < liAusgeben.Items.Count Then
                    MyLine &= GloCSVChar
                End If
            Next
            ProgressBar1.Value = (MyNr / mMax) * 100
            If CopyYes Then
                CounterBriefe += 1
                SerienbriefDaten &= vbCrLf & StripCrLf(MyLine)
            End If
            adoRSet.MoveNext()
        Next

        adoRSet.Close()

        ProgressBar1.Visible = False
        laBriefe.Text = CounterBriefe
    End Sub

    Private Sub radMitglieder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FillFields()
    End Sub

    ''' <summary>
    ''' Returns an empty string for Null. Currency columns are formatted with the named "currency"
    ''' format, and all other values are converted to text implicitly.
    ''' </summary>
    Private Function GetValTypChecked(adoRSet As ADODB.Recordset, FName As String) As String
        Dim result As String = ""

        If adoRSet.Fields(FName).Value IsNot DBNull.Value Then

            If adoRSet.Fields(FName).Type = ADODB.DataTypeEnum.adCurrency Then

                result = Format(adoRSet.Fields(FName).Value, "currency")

            Else
                result = adoRSet.Fields(FName).Value
            End If
        End If

        Return result
    End Function

    Private Sub btnQueryDelete_Click(sender As Object, e As EventArgs) Handles btnQueryDelete.Click

        If lisStoredSerien.SelectedIndex < 0 Then Exit Sub

        ' The ID comes from the array that runs parallel to the list. Reloading rebuilds both the
        ' array and the list and selects the last entry.
        GloADOConn.Execute("DELETE FROM Serienbriefe WHERE ID=" & SerienbriefID(lisStoredSerien.SelectedIndex))
        ReadSerienbriefTable()

    End Sub

    Private Sub btnQuerySave_Click(sender As Object, e As EventArgs) Handles btnQuerySave.Click

        If texStoredSerie.Text = "" Then
            MessageBox.Show("Unter welchem Namen?", "Speichern", MessageBoxButtons.OK, MessageBoxIcon.Question)
            Exit Sub
        End If

        Dim adoRSet As New ADODB.Recordset
        Dim AusgebenData As String = ""

        DBOpenADODBRecordSet(False, GloADOConn, adoRSet, "SELECT * FROM Serienbriefe", False)

        adoRSet.AddNew()

        ' The name is cut to the column's defined size.
        adoRSet.Fields(1).Value = Strings.Left(texStoredSerie.Text, adoRSet.Fields(1).DefinedSize)
        adoRSet.Fields(2).Value = TableName

        Dim MyCount As Short = liAusgeben.Items.Count
        For t As Short = 1 To MyCount
            ' Joined with "|", the same separator lisStoredSerien_SelectedIndexChanged splits on.
            ' The result is stored at most 255 characters long.
            AusgebenData &= liAusgeben.Items(t - 1)
            If t < liAusgeben.Items.Count Then
                AusgebenData &= "|"
            End If
        Next
        adoRSet.Fields(3).Value = Strings.Left(AusgebenData, 255)
        adoRSet.Fields(4).Value = checkReverse.Checked
        adoRSet.Fields(5).Value = checkRelOnly.Checked

        adoRSet.Update()
        adoRSet.Close()

        ReadSerienbriefTable()

    End Sub

    Private Sub MyQSelection_MyRefChanged() Handles MyQSelection.MyRefChanged
        ' A new filter changes the record count; the resulting label change also resets laBriefe
        ' to "?".
        ResetCounter()
    End Sub

    Private Sub ResetCounter()
        Dim adoRSet As New ADODB.Recordset

        DBOpenADODBRecordSet(True, GloADOConn, adoRSet, GetMGSelectedQuery(MyQSelection.MyRefValue, False, TableName), False)

        ' The count goes into laCount, whose TextChanged handler marks the letter count as stale.
        laCount.Text = adoRSet.RecordCount

        adoRSet.Close()

    End Sub

    ''' <summary>
    ''' Inserts example series named with the "Bsp: " prefix; each click inserts another set without
    ''' checking for existing rows. The two payer examples are added only if the key field for
    ''' KF_ZHL is set, and the second of them uses reverse and related-only mode. The Gruppen
    ''' example rewrites "MNr." to "MNr_Kassenwart." so that address fields come through that
    ''' reference.
    ''' </summary>
    Private Sub btnBeispiele_Click(sender As Object, e As EventArgs) Handles btnBeispiele.Click
        Dim txt1 As String = "INSERT INTO Serienbriefe ([Serie], [Tabelle], [Datenfelder], [Revers], [RelOnly]) VALUES "
        Dim txt2 As String = ""
        Dim AusgebenData As String = "MNr.MNr|MNr.Anrede|MNr.Titel|MNr.Vorname|MNr.Nachname|MNr.Straße|MNr.Postleitzahl|MNr.Ort|MNr.Zusatzadresse"
        Dim Zahler As String = "MNr_Zahler.MNr|MNr_Zahler.Vorname|MNr_Zahler.Nachname"

        If GloKeyF(KF_ZHL) > 0 Then
            ' The Boolean values are concatenated into the SQL as their text form.
            txt2 = "('Bsp: Rechnung mit Zahlerangabe', 'Mitglieder', '" & AusgebenData & GetSollIstPart("|MNr.") & "|" & Zahler & "'," & False & "," & False & ")"
            DBExecuteCommand(txt1 & txt2, False, False)
            txt2 = "('Bsp: Rechnung für den Zahler', 'Mitglieder', '" & AusgebenData & GetSollIstPart("|MNr.") & "|" & Zahler & GetSollIstPart("|MNr_Zahler.") & "'," & True & "," & True & ")"
            DBExecuteCommand(txt1 & txt2, False, False)
        End If

        txt2 = "('Bsp: Anschrift', 'Mitglieder', '" & AusgebenData & "'," & False & "," & False & ")"
        DBExecuteCommand(txt1 & txt2, False, False)

        txt2 = "('Bsp: Rechnung Allgemein', 'Mitglieder', '" & AusgebenData & GetSollIstPart("|MNr.") & "'," & False & "," & False & ")"
        DBExecuteCommand(txt1 & txt2, False, False)

        txt2 = "('Bsp: Rechnung für Bezirkskassenwarte', 'Gruppen', 'GNr.Gruppe|" & AusgebenData.Replace("MNr.", "MNr_Kassenwart.") & GetSollIstPart("|GNr.", True) & "'," & False & "," & True & ")"
        DBExecuteCommand(txt1 & txt2, False, False)

        ReadSerienbriefTable()
    End Sub

    ''' <summary>
    ''' SollIstFields(1, 0) holds the pair count, and rows 1 and 2 hold paired field names for
    ''' indexes 1 to that count. Each pair adds two entries: with Rel "|MNr." and the pair (A, B),
    ''' the result gains "|MNr.A|MNr.B".
    ''' </summary>
    Private Function GetSollIstPart(Rel As String, Optional Gruppe As Boolean = False) As String
        Dim result As String = ""
        Dim mIndex As Short
        Dim SollIstFields(,) As String = New String(0, 0) {}

        If Gruppe Then
            SollIstFields = GloSollIstFieldsGruppe
        Else
            SollIstFields = GloSollIstFields
        End If

        For mIndex = 1 To SollIstFields(1, 0)
            result &= Rel & SollIstFields(1, mIndex) & Rel & SollIstFields(2, mIndex)
        Next

        Return result
    End Function

    Private Sub lacount_TextChanged(sender As Object, e As EventArgs) Handles laCount.TextChanged
        ' The letter count belongs to the previous selection, so it is cleared until the next
        ' export.
        laBriefe.Text = "?"
    End Sub

    Private Sub btnFile_Click(sender As Object, e As EventArgs) Handles btnFile.Click

        SaveFileDialog1.Title = "Textdatei als Steuerdatei für Serienbriefe"
        SaveFileDialog1.Filter = "Serienbriefdatei (*.TXT)|*.TXT"
        ' Opens in the database folder. The chosen path is stored in short form and expanded again
        ' when the file is written.
        SaveFileDialog1.InitialDirectory = PathName(GloDBLocalOrServer)
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            texFName.Text = PathNameShort(SaveFileDialog1.FileName)
        End If

    End Sub
End Class
