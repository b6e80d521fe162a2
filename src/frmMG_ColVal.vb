' Lets the user pick one column of the grid in myfrmDB_DataGrid and set a new value in it row by
' row: replace, add, multiply, text replacement or delete. Start fills the column list and limits
' the row spinner. Choosing a column reads its ADO type into FieldType. NumUpDownChanged previews
' the old and new value for the current row and leaves the result in NewDec, NewInt or NewText, so
' a preview must run before SetOneRow writes it back. A second button renumbers the key column of
' the whole table in two passes.
Imports System.Windows.Forms

Partial Public Class frmMG_ColVal

    Dim FieldType As Short
    ''' <summary>
    ''' NewText, NewDec and NewInt carry the last computed preview from NumUpDownChanged to
    ''' SetOneRow.
    ''' </summary>
    Dim NewText As String
    Dim NewDec As Decimal
    Dim NewInt As Integer
    Dim LogISTmaxID As Integer
    ''' <summary>
    ''' Stays "Mitglieder" unless Start finds "Gruppen" in the query.
    ''' </summary>
    Dim TableName As String = "Mitglieder"

    Public Sub New()
        InitializeComponent()
        AddHandler coxFields.SelectedIndexChanged, AddressOf coxFields_SelectedIndexChanged
    End Sub

    Friend Sub Start(ByVal Query As String, ByVal FName As String)


        If InStr(Query, "Gruppen") > 0 Then TableName = "Gruppen"


        ComboFillFieldNames(Me.coxFields, Query, False, FName)
        ' Rows are counted from 1, so the spinner runs from 1 to the grid's row count.
        NumUpDown.Maximum = myfrmDB_DataGrid.ItemRowCount
        NumUpDown.Value = 1
        NumUpDown.Text = 1


        Me.Show()

    End Sub

    ''' <summary>
    ''' FieldType is the ADO type of the chosen column, which NumUpDownChanged and SetOneRow switch
    ''' on. The server's decimal columns count as currency, as in DBFTypeConv.
    ''' </summary>
    Private Sub coxFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim RS As New ADODB.Recordset

        ' The whole table is opened only to read the column's type; coxFields.Text must match a
        ' field name of that table.
        DBOpenADODBRecordSet(True, GloADOConn, RS, "SELECT * FROM " & TableName, False)
        FieldType = RS.Fields(coxFields.Text).Type
        RS.Close()
        If FieldType = ADODB.DataTypeEnum.adNumeric Or FieldType = ADODB.DataTypeEnum.adDecimal Then FieldType = ADODB.DataTypeEnum.adCurrency
        ' A Boolean column starts from "False", the only text besides "True" that the Boolean
        ' preview keeps.
        If FieldType = ADODB.DataTypeEnum.adBoolean Then TextBox1.Text = "False"
        NumUpDownChanged()
    End Sub

    Private Sub frmDB_ColVal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetHelpTopic(Me, "Mitglieder Spalteninhalte neu")
        SetControlFont(Me)
    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Me.Close()
    End Sub

    Private Sub NumUpDown_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumUpDown.KeyUp
        NumUpDownChanged()
    End Sub

    Private Sub NumUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumUpDown.ValueChanged
        NumUpDownChanged()
    End Sub


    ''' <summary>
    ''' Recomputes the preview for the row in NumUpDown and the column in coxFields. The spinner,
    ''' the radio buttons and both text boxes call it, and so does a column change.
    ''' </summary>
    Private Sub NumUpDownChanged()

        ' A value that does not convert skips only its own line; typed text that does not convert
        ' keeps the row's old value, so SetOneRow writes nothing new.
        On Error Resume Next

        Dim NewString As String
        Dim OldString As String
        Dim OldDec, TextDec As Decimal
        Dim OldInt, TextInt As Integer

        myfrmDB_DataGrid.ItemRow = NumUpDown.Value
        ' ItemRow and ItemCol pick the cell before ItemValue is read. SetOneRow relies on the
        ' ItemRow left here.
        myfrmDB_DataGrid.ItemCol = Me.coxFields.SelectedIndex
        NewString = myfrmDB_DataGrid.ItemValue

        Select Case FieldType

            ' ADO types 4, 5 and 6 are single, double and currency. For example, with Plus, an old
            ' value "12.5" and TextBox1 "2", NewDec is 14.5 and NewText is "14.50". With Multiply
            ' and "3", they are 37.5 and "37.50".
            Case 4, 5, 6
                ' A lone minus or an empty box is rewritten so it converts. The rewrite raises
                ' TextChanged, and that call re-enters this method with "-0" or "0", which is left
                ' unchanged.
                If TextBox1.Text = "-" Then TextBox1.Text = "-0"
                If TextBox1.Text = "" Then TextBox1.Text = "0"
                If NewString = "" Then NewString = "0"
                OldDec = NewString
                OldString = Format(OldDec, "#0.00")
                Err.Clear()
                TextDec = TextBox1.Text
                If Err.Number <> 0 Then NewDec = OldDec : NewText = OldString : Exit Select

                If radErsetzen.Checked Then NewDec = TextDec
                If radPlus.Checked Then NewDec = OldDec + TextDec
                If radMulti.Checked Then NewDec = OldDec * TextDec
                NewText = Format(NewDec, "#0.00")

            ' ADO types 2, 3 and 17 are small integer, integer and unsigned tiny integer. For
            ' example, old "7" with Plus and TextBox1 "-" gives "-0", so NewInt is 7.
            Case 2, 3, 17 'Zählfeld, Integer, Boolean
                If TextBox1.Text = "-" Then TextBox1.Text = "-0"
                If TextBox1.Text = "" Then TextBox1.Text = "0"
                If NewString = "" Then NewString = "0"
                OldInt = CInt(NewString)
                OldString = Format(OldInt, "#0")
                Err.Clear()
                TextInt = CInt(TextBox1.Text)
                If Err.Number <> 0 Then NewInt = OldInt : NewText = OldString : Exit Select

                If radErsetzen.Checked Then NewInt = TextInt
                If radPlus.Checked Then NewInt = OldInt + TextInt
                If radMulti.Checked Then NewInt = OldInt * TextInt
                NewText = Format(NewInt, "#0")

            Case 11 'Boolean
                Dim B As Boolean
                ' Any text but "True" is forced to "False". TextBox1_KeyPress makes typing toggle
                ' between the two.
                If TextBox1.Text <> "True" Then TextBox1.Text = "False"
                B = CBool(TextBox1.Text)
                OldString = NewString
                NewText = B

            ' Text and other types use the text as typed in Replace mode. In other modes, each
            ' TextBox1 substring is swapped for TextBox2, so "abcabc" with "b" and "x" gives
            ' "axcaxc".
            Case Else
                OldString = NewString
                If radErsetzen.Checked Then
                    NewText = TextBox1.Text
                Else
                    NewText = Replace(OldString, TextBox1.Text, TextBox2.Text)
                End If

        End Select

        With myfrmDB_DataGrid
            ' This moves ItemCol away from the edited column, which is why SetOneRow sets it
            ' again. Column 0 and the GloKeyF indexes build the row label.
            .ItemCol = 0
            labMitglied.Text = .ItemValue & " "
            .ItemCol = GloKeyF(KF_NAC)
            labMitglied.Text &= .ItemValue & ","
            .ItemCol = GloKeyF(KF_VOR)
            labMitglied.Text &= .ItemValue
        End With

        laOld.Text = OldString

        ' Delete mode shows an empty result whatever the type branch computed.
        If radDelete.Checked Then NewText = ""

        laNew.Text = NewText

    End Sub

    Private Sub radReplace_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radMulti.CheckedChanged, radReplace.CheckedChanged, radErsetzen.CheckedChanged, radPlus.CheckedChanged

        ' The second text box only matters for substring replacement.
        TextBox2.Visible = radReplace.Checked
        Label2.Visible = radReplace.Checked

        NumUpDownChanged()

    End Sub

    Private Sub radDelete_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles radDelete.CheckedChanged
        TextBox1.Visible = Not radDelete.Checked
        Label1.Visible = Not radDelete.Checked
    End Sub

    Private Sub TextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged, TextBox1.TextChanged
        NumUpDownChanged()
    End Sub

    Private Sub myOK_MyClick() Handles myOK.MyClick

        SetOneRow()

        ' Moving to the next row raises ValueChanged, so the preview is recomputed for it. On the
        ' last row the spinner stays.
        If NumUpDown.Value < NumUpDown.Maximum Then NumUpDown.Value += 1

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If FieldType = 11 Then
            If TextBox1.Text = "False" Then
                TextBox1.Text = "True"
            Else
                TextBox1.Text = "False"
            End If
            e.Handled = True
        End If
    End Sub

    Private Sub checkLogbuch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles checkLogbuch.Click
        ' ItemWriteLog is set to the inverse of the box.
        myfrmDB_DataGrid.ItemWriteLog = Not (checkLogbuch.Checked)
    End Sub

    Private Sub btnAllRows_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAllRows.Click
        Dim I As Short
        ' Each spinner change that differs from the current value recomputes the preview through
        ' ValueChanged. DoEvents lets that happen before SetOneRow writes. The loop stops when the
        ' grid reports ErrorCancel.
        For I = 1 To NumUpDown.Maximum
            NumUpDown.Value = I
            Application.DoEvents()
            SetOneRow()
            If myfrmDB_DataGrid.ErrorCancel Then Exit For
        Next
        'alte Anzeige zurückstellen
        NumUpDown.Value = 1
        myfrmDB_DataGrid.ItemRow = 1
    End Sub

    ''' <summary>
    ''' Writes the preview into the current row of the chosen column, only when it differs from the
    ''' stored value.
    ''' </summary>
    Private Sub SetOneRow()
        Dim NewString As String

        With myfrmDB_DataGrid

            .ItemCol = coxFields.SelectedIndex
            NewString = .ItemValue

            ' VB's And binds tighter than Or, so this covers types 2 to 6 and 17: an empty numeric
            ' cell compares as "0".
            If NewString = "" AndAlso (FieldType > 1 And FieldType < 7 Or FieldType = 17) Then NewString = "0"

            Select Case FieldType

                ' Type 5 is not listed here, so it falls to Case Else and is written as the
                ' formatted NewText.
                Case 4, 6 '€, %

                    If NewString <> NewDec Then .ItemValue = NewDec

                Case 2, 3, 17 'Zählfeld, Integer, Boolean

                    If NewString <> NewInt Then .ItemValue = NewInt

                Case Else

                    If .ItemValue <> NewText Then .ItemValue = NewText

            End Select
            ' In delete mode the cell is emptied after any type-specific write.
            If radDelete.Checked Then
                .ItemValue = ""
            End If

        End With
        Me.Focus()
    End Sub

    'Neue Mitgliedsnummern, damit alle Lücken geschlossen werden
    Private Sub btnMNr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMNr.Click
        Dim result As Integer
        Dim RS As New ADODB.Recordset
        Dim Count As Integer
        Dim NewPKeyMin As Integer
        Dim PK, PKID As String

        ' Members use MNr as their key; groups use GNr.
        PK = "MNr"
        If TableName = "Gruppen" Then PK = "GNr"

        result = MessageBox.Show("Es werden die " & PK & " aller! Datensätze neu nummeriert." & vbNewLine & vbNewLine _
                & "Wollen Sie das?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If result = System.Windows.Forms.DialogResult.Yes Then

            DBOpenADODBRecordSet(False, GloADOConn, RS, "SELECT " & PK & " FROM " & TableName, False)
            Count = RS.RecordCount
            ' Pass one moves each key to NewPKeyMin + I. Once NewPKeyMin is at least Count, the
            ' numbers 1 to Count are free for pass two. For example, keys 5, 9 and 12 with
            ' NewPKeyMin 13 become 14, 15 and 16, then 1, 2 and 3.
            NewPKeyMin = GetNextGMNr(GloADOConn, False)

            myfrmProgress = New frm_Progress
            ' Both passes add one step per record, hence 2 * Count steps. The progress window is
            ' shown only above 100 records.
            Dim Progress As Boolean = Count > 100
            If Progress Then
                myfrmProgress.Show()
                myfrmProgress.MyProgSteps = 2 * Count
                myfrmProgress.MyText = "Neue MNr ab" & NewPKeyMin
                Application.DoEvents()
            End If

            For I As Integer = 1 To Count
                DBRelationUpdatePKeyValue(PK, RS.Fields(0).Value, NewPKeyMin + I, False)
                RS.MoveNext()
                If Progress Then myfrmProgress.MyProgAdd() : Application.DoEvents()
            Next

            RS.UpdateBatch()
            RS.Close()
            myfrmProgress.MyText = "Neue MNr ab 1"

            ' Pass two reopens the table sorted by name, so the new numbers follow alphabetical
            ' order.
            PKID = "SELECT * FROM Mitglieder ORDER BY Nachname, Vorname"
            If TableName = "Gruppen" Then PKID = "SELECT * FROM Gruppen ORDER BY Gruppe"

            DBOpenADODBRecordSet(False, GloADOConn, RS, PKID, False)
            For I As Integer = 1 To Count
                DBRelationUpdatePKeyValue(PK, RS.Fields(0).Value, I, False)
                RS.MoveNext()
                If Progress Then myfrmProgress.MyProgAdd() : Application.DoEvents()
            Next
            RS.UpdateBatch()
            RS.Close()
            If Progress Then myfrmProgress.MyFertig = True : Application.DoEvents()

            ' Refills the grid after the keys changed.
            myfrmDB_DataGrid.AdapterFill()
        End If

    End Sub

End Class
