''' <summary>
''' Lets the user pick one or more members, or groups after ShowGruppen, from a sorted list, and
''' hands the choice back as an SQL query. On load, OpenRecordsetIntern fills the list, filtered by
''' the reference date chosen in MyQSelection and, when EMailField is set, by that field being
''' filled; the list is filled again whenever that reference changes. Typing letters jumps to the
''' first entry whose text starts with them, Enter or a double click confirms, and ESC clears the
''' typed letters or cancels. OK sets MyMNr, MyQuery and MyReference for the caller, and for several
''' picks also a global query; window position and column width are saved on close.
''' </summary>
Public Class frm_NamenWahl
    ''' <summary>
    ''' Set before the form loads to list only rows where this field is not NULL; the name is put in
    ''' brackets in the WHERE clause.
    ''' </summary>
    Friend EMailField As String = ""
    ''' <summary>
    ''' Taken from MyQSelection in OK, and set to 4 when more than one entry is chosen.
    ''' </summary>
    Friend MyReference As Short = 0
    ''' <summary>
    ''' Set only when exactly one entry is chosen; otherwise it keeps its earlier value.
    ''' </summary>
    Friend MyMNr As Integer = 0
    Friend MyQuery As String = ""
    ''' <summary>
    ''' Index of the last prefix match; the next search starts here, so each added letter only looks
    ''' forward in the sorted list.
    ''' </summary>
    Private LastIndex As Short
    ''' <summary>
    ''' Upper-cased letters typed so far; when it is empty, ESC cancels the dialog.
    ''' </summary>
    Private KeyString As String

    ''' <summary>
    ''' Table and key column used both for filling the list and for the query built in OK.
    ''' </summary>
    Private TableName As String = "Mitglieder"
    Private PKey As String = "MNr"

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmDB_NamenSuchen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetHelpTopic(Me, "MenuMitglieder_Suchen")
        Dim ToolTip1 As New ToolTip()
        ToolTip1.SetToolTip(btnBreiter, "Spalten breiter")
        ToolTip1.SetToolTip(btnSchmaler, "Spalten schmaler")

        Label2.Text = "Bitte wählen Sie ein oder mehrere Mitglieder aus. Sie können dazu auch die" & vbCrLf &
        "Anfangsbuchstaben eingeben. Mit der ESC-Taste wird die Eingabe gelöscht."

        OpenRecordsetIntern()
        Dim MyWidth As Integer
        OptionGetLocation(Me, "Namen" & TableName)
        ' A stored width is clamped to 140..250, so a saved 300 loads as 250.
        MyWidth = OptionGet("NA_ColWidth")
        If MyWidth < 140 Then MyWidth = 140
        If MyWidth > 250 Then MyWidth = 250
        lisMitgl.ColumnWidth = MyWidth
    End Sub
    Friend Sub SingleName()
        lisMitgl.SelectionMode = SelectionMode.One
    End Sub
    ''' <summary>
    ''' Must be called before the form loads, because Load fills the list from TableName and this
    ''' method does not reload it.
    ''' </summary>
    Friend Sub ShowGruppen()
        TableName = "Gruppen"
        PKey = "GNr"
    End Sub
    Private Sub CL()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' With nothing selected, MyQuery keeps its previous value and the dialog still closes with OK.
    ''' </summary>
    Private Sub OK()
        MyReference = MyQSelection.MyRefValue
        Dim Frage As String
        ' Es nur 1 Mitglied ausgewählt
        If lisMitgl.SelectedItems.Count = 1 Then
            ' The item text passed to InValue ends with the key value, because OpenRecordsetIntern
            ' puts the key last.
            MyMNr = InValue(CStr(lisMitgl.SelectedItem))
            MyQuery = "SELECT * FROM " & TableName & " WHERE " & PKey & " = " & Str(MyMNr)
        End If
        ' Es sind mehr als 1 Mitglied  markiert oder angeklickt
        If lisMitgl.SelectedItems.Count > 1 Then
            ' Str puts a leading space before positive numbers, so keys 12 and 7 give "... MNr IN
            ' ( 12, 7);".
            MyQuery = "SELECT * FROM " & TableName & " WHERE " & PKey & " IN ("
            Dim I As Short
            For Each Frage In lisMitgl.SelectedItems
                MyQuery = MyQuery & Str(InValue(Frage))
                I = I + 1
                If I < lisMitgl.SelectedItems.Count Then MyQuery = MyQuery & ","
            Next
            MyQuery = MyQuery & ");"
            If TableName = "Gruppen" Then
                GloGuQuery = MyQuery
            Else
                GloMiQuery = MyQuery
            End If
            MyReference = 4
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub myCL_MyClick() Handles myCL.MyClick
        CL()
    End Sub

    Private Sub myOK_MyClick() Handles myOK.MyClick
        OK()
    End Sub
    Private Sub frmDB_NamenSuchen_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' ESC first clears typed letters with a beep; only ESC with nothing typed cancels.
        If Asc(e.KeyChar) = 27 Then
            ' wenn kein Suchstring eingegeben wurde
            If KeyString = "" Then
                CL()
                e.Handled = True
            Else
                LastIndex = 0
                KeyString = ""
                Beep()
                e.Handled = True
            End If
            Exit Sub
        End If
        If Asc(e.KeyChar) = 13 Then
            OK()
            e.Handled = True
            Exit Sub
        End If
        KeyString = KeyString & UCase(e.KeyChar)
        Dim I, L As Short
        e.Handled = True
        L = Len(KeyString)
        If L = 0 OrElse lisMitgl.Items.Count = 0 Then Exit Sub
        ' Unselects the previous match, so the selection moves with the search instead of growing
        ' in multi-select mode.
        lisMitgl.SetSelected(LastIndex, False)
        ' If no entry from LastIndex onward matches, LastIndex stays unchanged and the previous
        ' match is selected again.
        For I = LastIndex To lisMitgl.Items.Count - 1
            If UCase(Strings.Left(CStr(lisMitgl.Items(I)), L)) = KeyString Then
                LastIndex = I
                Exit For
            End If
        Next
        lisMitgl.SelectedIndex = LastIndex
        lisMitgl.TopIndex = LastIndex
    End Sub

    Private Sub frmDB_NamenSuchen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        OptionPutLocation(Me, "Namen" & TableName)
        OptionPut("NA_ColWidth", lisMitgl.ColumnWidth)
    End Sub

    Private Sub frmDB_NamenSuchen_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.Height < 200 Then Me.Height = 200
    End Sub
    ''' <summary>
    ''' Builds the query from table, reference date and email filter, then fills the list and resets
    ''' the selection and typed letters.
    ''' </summary>
    Private Sub OpenRecordsetIntern()
        Dim Query As String = ""
        ' Stichtagsabfrage, aktuell oder z.B. Geburtsdatum
        Dim DateQuery As String = DBRefDate(MyQSelection.MyRefValue)
        If TableName = "Mitglieder" Then
            Query = "SELECT MNr," +
                KEYFIELDNAMES(KF_NAC) + "," + KEYFIELDNAMES(KF_VOR) + " FROM Mitglieder"
        Else
            Query = "SELECT GNr,Gruppe FROM Gruppen"
        End If

        If DateQuery <> "" Then Query = Query & " WHERE " & DateQuery
        If EMailField <> "" Then
            ' DateQuery may already have added a WHERE, in which case the email condition is
            ' joined with AND.
            If InStr(Query, "WHERE") > 0 Then
                Query = Query & " AND "
            Else
                Query = Query & " WHERE "
            End If
            Query = Query & "([" + EMailField + "] IS NOT NULL)"

            Label2.Text = "Es werden nur Mitglieder angezeigt, bei denen das Datenfeld '" + EMailField + "' ausgefüllt ist"
        End If
        Query = Query & " ORDER BY ["

        If TableName = "Mitglieder" Then
            Query = Query + KEYFIELDNAMES(KF_NAC) + "],[" + KEYFIELDNAMES(KF_VOR) + "];"
        Else
            Query = Query + KEYFIELDNAMES(KF_GNA) + "];"
        End If

        Dim rsTemp As ADODB.Recordset
        ' For a server database the query goes through QueryConvert; otherwise it goes through
        ' QueryReplaceRefdate.
        If GloServerSelected Then
            Query = QueryConvert(Query, True)
        Else
            Query = QueryReplaceRefdate(Query)

        End If

        rsTemp = New ADODB.Recordset

        DBOpenADODBRecordSet(True, GloADOConn, rsTemp, Query, False)

        lisMitgl.Items.Clear()
        If TableName = "Mitglieder" Then
            Do While Not rsTemp.EOF
                ' Item text is the two name fields followed by MNr, so a row with MNr 42 ends in "
                ' 42", which OK depends on.
                lisMitgl.Items.Add(rsTemp.Fields(1).Value & " " & rsTemp.Fields(2).Value & " " & rsTemp.Fields(0).Value)
                rsTemp.MoveNext()
            Loop
        Else
            Do While Not rsTemp.EOF
                lisMitgl.Items.Add(rsTemp.Fields(1).Value & " " & rsTemp.Fields(0).Value)
                rsTemp.MoveNext()
            Loop
        End If
        ' The caption shows the row count, for example "Anzahl der angezeigten Gruppen: 5".
        MyBase.Text = "Anzahl der angezeigten " & TableName & ": " & rsTemp.RecordCount
        rsTemp.Close()
        lisMitgl.SelectedItems.Clear()
        LastIndex = 0
        KeyString = ""
    End Sub

    Private Sub btnSchmaler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchmaler.Click
        ' Each click changes the width by 5 pixels; the 140..250 clamp applies only when loading.
        lisMitgl.ColumnWidth -= 5
    End Sub

    Private Sub btnBreiter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBreiter.Click
        lisMitgl.ColumnWidth += 5
    End Sub

    Private Sub lisMitgl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lisMitgl.DoubleClick
        OK()
    End Sub

    ''' <summary>
    ''' A new reference selection reloads the list and drops the current selection.
    ''' </summary>
    Private Sub MyQSelection_MyRefChanged() Handles MyQSelection.MyRefChanged
        OpenRecordsetIntern()
    End Sub
End Class
