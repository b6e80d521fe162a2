''' <summary>
''' Lets the user pick which Mitglieder columns go into a semicolon-separated text export of the
''' selected members' notes, and stores that pick as a comma list of column positions in one of two
''' options, chosen by the radDatei/radTabelle mode. Column names and a 0/1 marker per column live
''' in two parallel arrays built on load. Each move between the two list boxes changes one marker
''' and then rebuilds both lists from the arrays. The stored list is read by ReadMarker and written
''' back when the form closes and before each export, which counts notes per member to size its
''' columns, asks for confirmation, then writes a header and one row per member with notes.
''' </summary>
Public Class frmMG_NoteFields
    ''' <summary>
    ''' Parallel arrays indexed by column position in Mitglieder; a marker of 1 puts the column in
    ''' liAusgeben, 0 in liDBFields.
    ''' </summary>
    Dim FieldsName() As String, FieldsMarker() As Short
    ''' <summary>
    ''' Opened by btnOK_Click for each export and closed at its end.
    ''' </summary>
    Dim PrintFile As System.IO.StreamWriter


    Private Sub frmDB_NoteFields_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rs As ADODB.Recordset = New ADODB.Recordset
        Dim i As Integer

        SetHelpTopic(Me, "MenuMitglieder_NotizenPlus")
        Call DBOpenADODBRecordSet(True, GloADOConn, rs, "SELECT * FROM Mitglieder", False)

        ' Both arrays get one slot per Mitglieder column, so a stored position is valid only while
        ' the table keeps its column order.
        ReDim FieldsMarker(rs.Fields.Count - 1)
        ReDim FieldsName(rs.Fields.Count - 1)
        For i = 0 To rs.Fields.Count - 1
            FieldsName(i) = rs.Fields(i).Name
        Next i
        rs.Close()

        Call ReadMarker()
        texFName.Text = OptionGet("DB_Notizen_Dateiname")
        MyQSelection.MyTable = "Mitglieder"
        Call radAuswahlSet()
        ' This runs after ReadMarker because ReadMarker clears every marker. The GloKeyF(KF_NAC) and
        ' GloKeyF(KF_VOR) columns therefore always start out selected.
        FieldsMarker(GloKeyF(KF_NAC)) = 1 : FieldsMarker(GloKeyF(KF_VOR)) = 1
        Call FillFieldLists(liDBFields, 0)

    End Sub

    Private Sub ReadMarker()
        Dim words() As String

        If radDatei.Checked = True Then
            words = Split(OptionGet("DB_Notizen_Datei"), ",")
        Else
            words = Split(OptionGet("DB_Notizen_Tabelle"), ",")
        End If

        ' All markers are cleared first, so positions missing from the stored list end up
        ' unselected.
        For i As Integer = 0 To UBound(FieldsMarker)
            FieldsMarker(i) = 0
        Next i
        ' The stored text always ends with "-1", so a single word means nothing was saved and the
        ' loop is skipped.
        If UBound(words) > 0 Then
            For i As Integer = 0 To UBound(words)
                ' Each word is compared and used as a number; the trailing "-1" and any position
                ' beyond the current column count are ignored.
                If words(i) >= 0 And words(i) <= UBound(FieldsMarker) Then FieldsMarker(words(i)) = 1
            Next i
        End If
        Call FillFieldLists(liAusgeben, 1)
    End Sub

    ''' <summary>
    ''' Gives the field selected in Liste the marker Mark, then rebuilds both boxes from the arrays,
    ''' so marking in the arrays is the only way a field changes sides.
    ''' </summary>
    Private Sub FillFieldLists(ByVal Liste As ListBox, ByVal Mark As Short)
        Dim i As Short
        Dim SelInd As Integer
        Dim LeftInd As Integer

        SelInd = Liste.SelectedIndex
        If SelInd > -1 Then
            Dim SelName As String = Liste.Items(SelInd)
            If SelName <> "" Then
                For i = 0 To UBound(FieldsMarker)
                    If FieldsName(i) = SelName Then FieldsMarker(i) = Mark
                Next i
            End If
        End If

        ' The selected positions are kept so that, after the rebuild, the highlight stays on the
        ' same row where it still exists.
        SelInd = liDBFields.SelectedIndex
        LeftInd = liAusgeben.SelectedIndex

        liDBFields.Items.Clear()
        liAusgeben.Items.Clear()
        i = 0
        ' Fields keep their column order in both boxes.
        For i = 0 To UBound(FieldsMarker)
            If FieldsMarker(i) = 0 Then
                liDBFields.Items.Add(FieldsName(i))
            Else
                liAusgeben.Items.Add(FieldsName(i))
            End If
        Next i
        If SelInd > -1 And SelInd < liDBFields.Items.Count Then liDBFields.SelectedIndex = SelInd
        If LeftInd > -1 And LeftInd < liAusgeben.Items.Count Then liAusgeben.SelectedIndex = LeftInd
    End Sub

    ''' <summary>
    ''' Str puts a space before each non-negative number, so columns 0 and 4 give " 0, 4,-1", which
    ''' ReadMarker splits and converts back.
    ''' </summary>
    Private Sub frmDB_NoteFields_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim i As Short
        Dim ErlaubteFelder As String = ""
        For i = 0 To UBound(FieldsMarker)
            If FieldsMarker(i) = 1 Then ErlaubteFelder = ErlaubteFelder & Str(i) & ","
        Next i
        ' The closing "-1" keeps the list non-empty and lets ReadMarker tell an empty choice
        ' apart.
        ErlaubteFelder = ErlaubteFelder & "-1"
        If radDatei.Checked = True Then
            OptionPut("DB_Notizen_Datei", ErlaubteFelder)
        Else
            OptionPut("DB_Notizen_Tabelle", ErlaubteFelder)
        End If
        OptionPut("DB_Notizen_Dateiname", texFName.Text)
    End Sub


    ''' <summary>
    ''' Marker 1 moves the field from liDBFields over to liAusgeben.
    ''' </summary>
    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click
        If liDBFields.SelectedIndex >= 0 Then Call FillFieldLists(liDBFields, 1)
    End Sub


    ''' <summary>
    ''' Marker 0 moves the field back to liDBFields.
    ''' </summary>
    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click
        If liAusgeben.SelectedIndex >= 0 Then Call FillFieldLists(liAusgeben, 0)
    End Sub

    Private Sub radAuswahl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call radAuswahlSet()
    End Sub

    ''' <summary>
    ''' Shows how many members the current selection query returns.
    ''' </summary>
    Private Sub radAuswahlSet()
        Dim MyADOMGSet As ADODB.Recordset = New ADODB.Recordset

        Call OpenMitglRecordSet(MyADOMGSet)
        laCountMitgl.Text = MyADOMGSet.RecordCount
        MyADOMGSet.Close()
    End Sub
    Private Sub OpenMitglRecordSet(ByRef RSet As ADODB.Recordset)
        Dim MySQL As String = ""

        ' The query comes from the selection held by MyQSelection, so both counting passes in
        ' btnOK_Click see the same members.
        MySQL = GetMGSelectedQuery(MyQSelection.MyRefValue, False, "Mitglieder")
        Call DBOpenADODBRecordSet(True, GloADOConn, RSet, MySQL, False)
    End Sub

    Private Sub btnFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFile.Click
        SaveFileDialog1.Title = "Textdatei als Adressdatei für Serienbriefe"
        SaveFileDialog1.Filter = "Notizen (*.TXT)|*.TXT"
        SaveFileDialog1.InitialDirectory = PathName(GloDBLocalOrServer)
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then texFName.Text = SaveFileDialog1.FileName

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim MyADOMGSet As ADODB.Recordset = New ADODB.Recordset
        Dim MyADONotizenSet As ADODB.Recordset = New ADODB.Recordset
        Dim NotizenCount As Short
        Dim MaxCount As Short
        Dim RecCount As Integer
        Dim tStr1 As String
        Dim i As Short
        Dim j As Short
        Dim mCount As Short
        Dim fCount As Short
        Dim mFields(,) As String, nFields(,) As String


        ' The member fields are read from the stored choice, so the choice shown is stored first.
        frmDB_NoteFields_Closing(Me, Nothing)
        mFields = GetNotizenMitglFields(True)
        nFields = GetTableFields("Notizen")

        ' The first pass only measures: RecCount counts members with at least one note and
        ' MaxCount is the largest number of notes any member has.
        Call OpenMitglRecordSet(MyADOMGSet)
        While MyADOMGSet.EOF = False
            Call DBOpenADODBRecordSet(True, GloADOConn, MyADONotizenSet, "SELECT * FROM Notizen WHERE MNr=" & MyADOMGSet.Fields(0).Value, False)
            mCount = MyADONotizenSet.RecordCount
            If mCount > 0 Then
                If MaxCount < mCount Then MaxCount = mCount
                RecCount = RecCount + 1
            End If
            MyADONotizenSet.Close()
            MyADOMGSet.MoveNext()
        End While
        MyADOMGSet.Close()

        tStr1 = "Es werden Daten für " & RecCount & " Serienbriefe ausgegeben" & ControlChars.CrLf & _
            "Die maximale Zahl Notizen/Mitglied ist " & MaxCount & ControlChars.CrLf & ControlChars.CrLf & "Daten ausgeben ?"
        If MessageBox.Show(tStr1, "Serienbriefdatei", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

        ' False overwrites any existing file at that path.
        PrintFile = New System.IO.StreamWriter(texFName.Text, False, GloEncoding)

        If UBound(mFields) >= 0 Then
            tStr1 = mFields(0, 0)
            For i = 1 To UBound(mFields)
                tStr1 = tStr1 & ";" & mFields(i, 0)
            Next i
        End If
        ' Each note slot adds one header column per Notizen field, numbered by slot, e.g. MaxCount
        ' 2 adds each field name with 1 and then with 2.
        For i = 1 To MaxCount
            For j = 1 To UBound(nFields)
                tStr1 = tStr1 & ";" & nFields(j, 1) & Trim(Str(i))
            Next j
        Next i
        PrintFile.WriteLine(tStr1)

        Call OpenMitglRecordSet(MyADOMGSet)
        While MyADOMGSet.EOF = False
            ' Notes are read in Datum order, so slot 1 holds each member's earliest note.
            Call DBOpenADODBRecordSet(True, GloADOConn, MyADONotizenSet, "SELECT * FROM Notizen WHERE MNr=" & MyADOMGSet.Fields(0).Value & " ORDER BY Datum;", False)
            NotizenCount = MyADONotizenSet.RecordCount
            fCount = MyADONotizenSet.Fields.Count
            ' Members without notes get no row at all.
            If NotizenCount > 0 Then
                ' Member values are taken by column name from mFields, unquoted.
                tStr1 = MyADOMGSet.Fields(mFields(0, 0)).Value
                For i = 1 To UBound(mFields)
                    tStr1 = tStr1 & ";" & MyADOMGSet.Fields(mFields(i, 0)).Value
                Next i
                While MyADONotizenSet.EOF = False
                    ' The first two Notizen columns are not exported, so each note adds fCount - 2
                    ' values. Each is quoted, inner quotes doubled and line breaks made spaces, so
                    ' that a ";" or a line break stays inside its column.
                    For i = 2 To fCount - 1
                        tStr1 = tStr1 & ";""" & Replace(StripCrLf("" & MyADONotizenSet.Fields(i).Value), """", """""") & """"
                    Next i
                    MyADONotizenSet.MoveNext()
                End While
                ' Shorter rows are padded to the widest member: with MaxCount 3, one note and
                ' fCount 5, that adds (3 - 1) * 3 = 6 semicolons.
                tStr1 = tStr1 & StrDup((MaxCount - NotizenCount) * (fCount - 2), ";")
                PrintFile.WriteLine(tStr1)
            End If
            MyADONotizenSet.Close()
            MyADOMGSet.MoveNext()
        End While
        MyADOMGSet.Close()

        PrintFile.Close()

    End Sub

    'Radio Buttons change to prepare the fields list
    Private Sub radTabelle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDatei.Click, radTabelle.Click
        ' Only the file mode can export; table mode only edits its own stored field choice.
        If radDatei.Checked = True Then
            btnFile.Enabled = True
            btnOK.Enabled = True
            MyQSelection.Enabled = True
        Else
            btnFile.Enabled = False
            btnOK.Enabled = False
            MyQSelection.Enabled = False
        End If
        ' Loads the choice stored for the mode now checked, replacing the markers shown before.
        Call ReadMarker()
    End Sub

    Private Sub mycoAbbr_MyClick() Handles mycoAbbr.MyClick
        ' Closing raises the Closing handler, which stores the current choice and file name.
        Me.Close()
    End Sub

    Private Sub texFName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles texFName.TextChanged
        ' In file mode a non-empty name enables the export.
        If radDatei.Checked = True And texFName.Text <> "" Then btnOK.Enabled = True
    End Sub

End Class
