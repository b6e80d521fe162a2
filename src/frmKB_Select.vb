''' <summary>
''' Lets the user pick the active cash book from the Abschnitt table, and rename or delete books.
''' Load opens one shared recordset of those rows, sorted by NameI descending, and every handler
''' moves its cursor until FormClosing closes it. ComboFill refills the combo box after each change.
''' OK turns the combo text into an ID in GloKBAbschnitt and refreshes the open data grid when the
''' choice changed.
''' </summary>
Public Class frmKB_Select
    Private adoRSet As New ADODB.Recordset

    Private Sub frmKB_Select_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetHelpTopic(Me, "MenuKBuch_auswaehlen")
        SetControlFont(Me)
        btnLöschen.Enabled = Not GloDBFileRO
        btnRename.Enabled = Not GloDBFileRO

        ' The descending sort is what makes MoveLast in the delete handler land on the
        ' alphabetically smallest name.
        DBOpenADODBRecordSet(False, GloADOConn, adoRSet, "SELECT * FROM Abschnitt ORDER BY NameI DESC", False)
        ComboFill()

    End Sub

    Private Sub mybtnCancel_MyClick() Handles mybtnCancel.MyClick
        Me.Close()
    End Sub
    Private Sub mybtnOK_MyClick() Handles mybtnOK.MyClick
        ' The old ID is kept so the grid is requeried only when the selection really changed.
        Dim OldKB As Integer = GloKBAbschnitt
        GloKBAbschnitt = Name_to_ID(adoRSet, coxBücher.Text, False)
        If OldKB <> GloKBAbschnitt Then
            ' If the active MDI child is another form type, CType raises an error that is skipped
            ' here, so mytest stays Nothing and the saved query is cleared instead.
            On Error Resume Next
            Dim mytest As frmKB_DataGrid = CType(myfrmMain_Start.ActiveMdiChild, frmKB_DataGrid)
            If mytest IsNot Nothing Then
                mytest.KBRequery()
            Else
                GloKBQueryOpen = ""
            End If
        End If
        myfrmMain_Start.StatusZeile.Items("StatusKB").Text = coxBücher.Text
        Me.Close()
    End Sub

    Private Sub frmKB_Select_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        adoRSet.Close()
    End Sub

    Private Sub btnLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLöschen.Click

        If MessageBox.Show("Wollen Sie wirklich das gewählte Kassenbuch löschen?", "Kassenbuch " & coxBücher.Text & " löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim DelActive As Boolean = False
            ' The scan deletes only the first row whose NameI matches the combo text, and notes
            ' whether that row was the active book.
            adoRSet.MoveFirst()
            Do While Not adoRSet.EOF
                If adoRSet.Fields("NameI").Value = coxBücher.Text Then
                    If adoRSet.Fields("ID").Value = GloKBAbschnitt Then DelActive = True
                    adoRSet.Delete(ADODB.AffectEnum.adAffectCurrent)
                    Exit Do
                End If
                adoRSet.MoveNext()
            Loop
            ' The recordset is sorted by NameI descending, so the book with the alphabetically
            ' smallest name becomes the active one after the active book is deleted.
            If DelActive Then
                adoRSet.MoveLast()
                GloKBAbschnitt = adoRSet.Fields("ID").Value
            End If
        End If
        ' This runs even when the user answered No.
        adoRSet.Requery()
        ComboFill()

    End Sub
    Private Sub ComboFill()

        ComboFillAbschnitte(coxBücher)
        ' With only one row left, delete is disabled, so the last book can't be removed from here.
        btnLöschen.Enabled = adoRSet.RecordCount > 1 AndAlso Not GloDBFileRO

    End Sub

    Private Sub btnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRename.Click

        Dim newname As String
        newname = GetInput("Abschnitt", "", "", "")
        If newname <> "" Then
            adoRSet.MoveFirst()
            ' Apostrophes are doubled so they don't break the Find criterion. Landing on EOF means
            ' no book has the new name yet, so the rename may go ahead.
            adoRSet.Find("NameI = '" & Replace(newname, "'", "''") & "'")
            If adoRSet.EOF Then
                adoRSet.MoveFirst()
                ' The cursor is moved back to the selected book before its name is overwritten.
                adoRSet.Find("NameI = '" & Replace(coxBücher.Text, "'", "''") & "'")
                adoRSet.Fields("NameI").Value = newname
                adoRSet.Update()
                adoRSet.Requery()
                ComboFill()
            Else
                MessageBox.Show("Das gewählte Kassenbuch " & newname & " existiert bereits.", "Kassenbuch umbenennen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

    End Sub

    Private Sub coxBücher_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles coxBücher.KeyPress
        ' Escape in the combo box acts like Cancel.
        If Asc(e.KeyChar) = Keys.Escape Then
            Me.Close()
        End If

    End Sub
End Class
