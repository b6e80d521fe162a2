''' <summary>
''' A lookup form that searches bank codes, postal codes or phone area codes for Germany, Austria or
''' Switzerland, or ISO country codes, and lists matching rows in a grid as the user types. Choosing
''' a category sets myTableCode, and BankPostTeleChanged rebuilds the grid columns.
''' rad_CheckedChanged then appends the country suffix to form TableName, restores the last search
''' text and sets the caption. Each text change runs GridFill, which opens the shared connection on
''' first use and runs a prefix query; the connection stays open until the form closes.
''' </summary>
Public Class frmAllg_Leitzahl
    Dim ADOConnBPLZ As ADODB.Connection
    Dim TableName As String
    ''' <summary>
    ''' Category prefix whose first letter plus "LZ" gives the code column name, e.g. "Bank" gives
    ''' "BLZ" and "Post" gives "PLZ".
    ''' </summary>
    Dim myTableCode As String = "Bank" 'BPLZ, PLZ, Tele
    ''' <summary>
    ''' Last searched place and last searched code are kept apart and restored when the user
    ''' switches between searching by place and by code.
    ''' </summary>
    Dim LastLZ As String, LastOrt As String

    Friend Sub Start()
        radBank.Checked = True
        Me.Show()
    End Sub
    ''' <summary>
    ''' Presets the form for a postal-code search by code and puts the code in the search box, whose
    ''' TextChanged handler then runs the query.
    ''' </summary>
    Friend Sub MySearchForPLZ(ByVal Land As String, ByVal PLZ As String)
        radPost.Checked = True
        radLZ.Checked = True
        ' Germany is selected first, so any country other than CH or AT falls back to DE.
        radDE.Checked = True
        If Land = "CH" Then radCH.Checked = True
        If Land = "AT" Then radAT.Checked = True
        teSearch.Text = PLZ
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub frmAllg_PLZ_Ort_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        OptionPutLocation(Me, "")
        ' Errors on close are ignored, e.g. when no search ever ran and the connection is still
        ' Nothing.
        On Error Resume Next
        ADOConnBPLZ.Close()
    End Sub
    Private Sub frmAllg_Leitzahl_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If Asc(e.KeyChar) = Keys.Escape Then Me.Close()
    End Sub
    Private Sub frmAllg_PLZ_Ort_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        SetHelpTopic(Me, "MenuAllgemein_BLZ")
        OptionGetLocation(Me, "")
    End Sub
    ''' <summary>
    ''' radCH is re-enabled on every change and disabled only for Tele; a selected CH is moved to
    ''' DE, so Tele is not combined with CH here.
    ''' </summary>
    Private Sub radBankPostTele_CheckedChanged(sender As Object, e As EventArgs) Handles radBank.CheckedChanged, radPost.CheckedChanged, radTele.CheckedChanged, radISO.CheckedChanged
        radCH.Enabled = True
        If radBank.Checked Then myTableCode = "Bank" : radLZ.Text = "Bankleitzahl"
        If radPost.Checked Then myTableCode = "Post" : radLZ.Text = "Postleitzahl"
        If radTele.Checked Then myTableCode = "Tele" : radLZ.Text = "Ortsnetzkennzahl" : radCH.Enabled = False
        If radTele.Checked AndAlso radCH.Checked Then radDE.Checked = True
        If radISO.Checked Then myTableCode = "ISO3166" : radLZ.Text = "Landeskürzel"
        If myTableCode = "ISO3166" Then radOrt.Text = "Land" Else radOrt.Text = "Ort"
        BankPostTeleChanged()
    End Sub
    Private Sub BankPostTeleChanged()
        Dim PlzLzTitle As String = Strings.Left(myTableCode, 1) & "LZ"
        Dim OrtLandTitle As String = "Ort"
        If myTableCode = "ISO3166" Then PlzLzTitle = "LCode" : OrtLandTitle = "Land"
        dgridFound.Columns.Clear()
        dgridFound.Columns.Add("ID", "ID")
        dgridFound.Columns.Add(PlzLzTitle, PlzLzTitle)
        If myTableCode = "Bank" Then dgridFound.Columns.Add("Bank", "Bank")
        dgridFound.Columns.Add(OrtLandTitle, OrtLandTitle)
        If myTableCode = "Bank" Then dgridFound.Columns.Add("BIC", "BIC")
        ' Bank layout is ID, BLZ, Bank, Ort, BIC, matching the five fields GridFill adds; the
        ' other categories have three columns.
        dgridFound.Columns(0).Visible = False
        dgridFound.Columns(1).Width = 80
        dgridFound.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgridFound.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        If myTableCode = "Bank" Then
            dgridFound.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            dgridFound.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
            dgridFound.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Else
            dgridFound.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End If
        ' Recomputes TableName for the new category and triggers a refill through the search text.
        rad_CheckedChanged()
    End Sub
    Private Sub myCancel_MyClick() Handles myCancel.MyClick
        ' Grafik becomes "OK" only after a grid cell was clicked, so closing then reports OK to
        ' the caller.
        If myCancel.Grafik = "OK" Then DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub dgridFound_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgridFound.CellClick
        myCancel.Grafik = "OK"
    End Sub
    Private Sub teSearch_TextChanged(sender As Object, e As EventArgs) Handles teSearch.TextChanged
        GridFill()
    End Sub
    Private Sub GridFill()
        Dim SearchColumn As String
        Dim ADODBLZRecSet As New ADODB.Recordset
        dgridFound.Rows.Clear()
        ' With fewer than two characters the grid stays empty, no query runs and the remembered
        ' text is not updated.
        If Len(teSearch.Text) < 2 Then Exit Sub
        If ADOConnBPLZ Is Nothing Then
            ADOConnBPLZ = New ADODB.Connection
            DBOpenMyADODBConn(ADOConnBPLZ, GloKENNZFile)
        End If
        If radOrt.Checked Then
            SearchColumn = "Ort"
        Else
            SearchColumn = Strings.Left(myTableCode, 1) & "LZ"
        End If
        If radISO.Checked Then If radOrt.Checked Then SearchColumn = "Land" Else SearchColumn = "LCode"
        ' Prefix match with single quotes doubled, e.g. "O'B" becomes LIKE 'O''B%'; the table and
        ' column names come only from the radio buttons.
        DBOpenADODBRecordSet(True, ADOConnBPLZ, ADODBLZRecSet, "SELECT * FROM " & TableName & " WHERE " & SearchColumn & " LIKE '" & Replace(teSearch.Text, "'", "''") & "%';", False)
        Do While ADODBLZRecSet.EOF = False
            ' Fields are read by position, so the table's column order must match the grid's
            ' column order.
            If myTableCode = "Bank" Then
                dgridFound.Rows.Add(ADODBLZRecSet(0).Value, ADODBLZRecSet(1).Value, ADODBLZRecSet(2).Value, ADODBLZRecSet(3).Value, ADODBLZRecSet(4).Value)
            Else
                dgridFound.Rows.Add(ADODBLZRecSet(0).Value, ADODBLZRecSet(1).Value, ADODBLZRecSet(2).Value)
            End If
            ADODBLZRecSet.MoveNext()
        Loop
        ADODBLZRecSet.Close()
        If radOrt.Checked Then LastOrt = teSearch.Text Else LastLZ = teSearch.Text
    End Sub
    Private Sub radOrtLZ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles radOrt.Click, radLZ.Click
        rad_CheckedChanged()
    End Sub
    Private Sub radTab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDE.CheckedChanged, radAT.CheckedChanged, radCH.CheckedChanged
        rad_CheckedChanged()
    End Sub
    Private Sub rad_CheckedChanged()
        TableName = myTableCode
        If myTableCode <> "ISO3166" Then
            If radDE.Checked = True Then TableName &= "DE"
            If radAT.Checked = True Then TableName &= "AT"
            If radCH.Checked = True Then TableName &= "CH"
        End If
        ' Clearing first makes TextChanged fire even when the restored text equals the old text,
        ' so the grid is refilled from the new table.
        teSearch.Text = ""
        If radOrt.Checked Then teSearch.Text = LastOrt Else teSearch.Text = LastLZ
        With Me
            .Text = PLZ_Table_Headline(TableName)
            .teSearch.Focus()
        End With
    End Sub
    Private Sub btnLZ_Click(sender As Object, e As System.EventArgs) Handles btnCopy.Click
        ' Copies only the first selected cell's value.
        If dgridFound.SelectedCells.Count = 0 Then Exit Sub
        Dim CellText As String = Convert.ToString(dgridFound.SelectedCells.Item(0).Value)
        If CellText <> "" Then My.Computer.Clipboard.SetText(CellText)
    End Sub
    Private Sub btnEdit_Click(sender As Object, e As System.EventArgs) Handles btnEdit.Click
        If TableName = "TeleCH" Then Exit Sub
        Dim myEditTabelle As New frmAllg_LZTabelle
        myEditTabelle.Headline = Me.Text
        myEditTabelle.TabName = TableName
        ' The grid is refilled only when the editor returns Yes.
        If myEditTabelle.ShowDialog() = Windows.Forms.DialogResult.Yes Then GridFill()
    End Sub
    ''' <summary>
    ''' Builds the caption from the prefix and the last two letters, e.g. "PostAT" gives
    ''' "Postleitzahlen von Österreich"; ISO3166 replaces the whole text.
    ''' </summary>
    Public Function PLZ_Table_Headline(ByVal TName As String) As String
        PLZ_Table_Headline = ""
        Select Case Strings.Left(TName, 4)
            Case "Post" : PLZ_Table_Headline = "Postleitzahlen"
            Case "Bank" : PLZ_Table_Headline = "Bankleitzahlen"
            Case "Tele" : PLZ_Table_Headline = "Telefon Ortsnetzkennzahlen (ONKZ)"
        End Select
        PLZ_Table_Headline &= " von "
        Select Case Strings.Right(TName, 2)
            Case "DE" : PLZ_Table_Headline &= "Deutschland"
            Case "AT" : PLZ_Table_Headline &= "Österreich"
            Case "CH" : PLZ_Table_Headline &= "Schweiz"
        End Select
        If TName = "ISO3166" Then PLZ_Table_Headline = "Ländercodes nach ISO 3166 für Zahlungsverkehr"
    End Function

End Class
