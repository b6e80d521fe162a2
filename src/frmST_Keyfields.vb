''' <summary>
''' Lets the user pick one predefined key field from a grid and, where allowed, change its length or
''' name. Start fills the grid, colours cells and shows the form modally. Selecting a row then shows
''' or hides an input box, and OK closes with DialogResult.OK only when a row is selected. The
''' caller reads FieldName, FieldType and FieldLen after the dialog returns, so they read the
''' current selection and the input box. Cell colours act as markers: a dark length cell means a
''' fixed length, and the coral name cell marks the contribution-account row.
''' </summary>
Public Class frmST_Keyfields

    Private Sub frmST_Keyfields_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        If (Asc(e.KeyChar) = Keys.Escape) Then Me.Close()

    End Sub

    ''' <summary>
    ''' ShowMitgl is not read here. Row order matters because the colouring below and the property
    ''' getters address rows by index, so inserting a row shifts every later index.
    ''' </summary>
    Friend Sub Start(ShowMitgl As Boolean)
        SetHelpTopic(Me, "Stamm Schluesselwoerter")
        SetControlFont(Me)

        ' Each row holds name, type, default length and description, and the input box can
        ' override the length in column 2.
        dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_STD), "Datum/Uhrzeit", "8", "Datum und Uhrzeit der letzten Datenänderung"})
        dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_ANR), "Text", "10", "Teil der Anschrift"})
        dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_TIT), "Text", "12", "Teil der Anschrift"})
        dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_ZUS), "Text", "21", "Teil der Anschrift"})
        dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_KEN), "Text", "1", "für Statistik"})
        dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_GEB), "Datum/Uhrzeit", "8", "Kann zur Mitgliederauswahl benutzt werden."})
        dgridKeyfields.Rows.Add(New String() {"Beitrag", "Währung", "8", "Datenpaar ais Beitragshöhe und Kontostand"})
        dgridKeyfields.Rows.Add(New String() {"Konto", "Währung", "8", "nur Kontostand (ohne Beitragshöhe)"})
        dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_ZHL), "Ganzzahl 32 Bit", "4", "Verweis auf den Beitragszahler"})
        dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_ZAH), "Text", "3", "unterscheidet Beitragseinzug und Selbstzahler"})
        dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_KON), "Text", "10", "für den Beitragseinzug"})
        dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_BLZ), "Text", "8", "s.o."})
        dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_BIC), "Text", "11", "Bank Identifier Code"})
        dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_DOS), "Datum/Uhrzeit", "8", "Datum des SEPA-Lastschriftmandats"})
        dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_IBA), "Text", "34", "International Bank Account Number"})
        dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_BAN), "Text", "40", "Name der Bank abgeleitet von der IBAN"})
        dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_LCD), "Text", "2", "der zur Bankverbindung gehörende Landescode"})
        dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_VER), "Text", "40", "für den Beitragseinzug"})
        dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_INH), "Text", "40", "s.o."})
        dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_BIL), "Text", "30", "Name der Bilddatei"})
        dgridKeyfields.Rows.Add(New String() {"MNrXXX", "Ganzzahl 32 Bit", "4", "Verweis auf einen Mitgliederdatensatz"})
        ' A ControlDark length cell marks a row whose length cannot be changed. SelectionChanged
        ' tests exactly this colour, so the colouring carries the rule.
        dgridKeyfields.Item(2, 0).Style.BackColor = SystemColors.ControlDark
        dgridKeyfields.Item(2, 5).Style.BackColor = SystemColors.ControlDark
        ' The Coral name cell on row 6 makes SelectionChanged offer a name input instead of a
        ' length input.
        dgridKeyfields.Item(0, 6).Style.BackColor = Color.Coral
        dgridKeyfields.Item(2, 6).Style.BackColor = SystemColors.ControlDark
        dgridKeyfields.Item(0, 7).Style.BackColor = Color.LightSalmon
        dgridKeyfields.Item(2, 7).Style.BackColor = SystemColors.ControlDark
        dgridKeyfields.Item(2, 8).Style.BackColor = SystemColors.ControlDark
        ' Rows 12 to 18 (BIC through account holder) have fixed lengths, while rows 1 to 4, 9 to
        ' 11 and 19 stay editable.
        For Index As Int16 = 12 To 18
            dgridKeyfields.Item(2, Index).Style.BackColor = SystemColors.ControlDark
        Next
        dgridKeyfields.Item(2, 20).Style.BackColor = SystemColors.ControlDark
        ' Group rows are added only when the database kind contains G. They are appended after row
        ' 20, so earlier indices stay valid, and row 21 keeps an editable length.
        If InStr(GloDatenbankart, "G") > 0 Then
            dgridKeyfields.Rows.Add(New String() {KEYFIELDNAMES(KF_GNA), "Text", "30", "Name der Gruppe"})
            dgridKeyfields.Rows.Add(New String() {"GNr", "Ganzzahl 32 Bit", "4", "Verweis auf den Gruppendatensatz"})
            dgridKeyfields.Rows.Add(New String() {"GNrXXX", "Ganzzahl 32 Bit", "4", "Verweis auf einen Gruppendatensatz"})
            dgridKeyfields.Item(2, 23).Style.BackColor = SystemColors.ControlDark
            dgridKeyfields.Item(2, 22).Style.BackColor = SystemColors.ControlDark
        End If

        ' With the selection cleared, nothing is chosen until the user clicks, so OK is refused
        ' and the input box stays hidden.
        dgridKeyfields.ClearSelection()
        labEingabe.Visible = False
        mytexEingabe.Visible = False
        mytexEingabe.MyMaxLength = 30
        Me.Height = 425

        ' ShowDialog blocks until the form closes, so the caller can read the properties right
        ' after Start returns.
        Me.ShowDialog()
    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub myOK_MyClick() Handles myOK.MyClick

        ' This guard lets the getters use SelectedRows(0) without checking.
        If dgridKeyfields.SelectedRows.Count = 0 Then
            MessageBox.Show("Bitte erst eine Tabellenzeile markieren.", "Funktion nicht ausführbar", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Friend ReadOnly Property FieldName() As String
        Get
            ' For the contribution row, the name is the text typed into the input box, for example
            ' an account name replacing Beitrag.
            If dgridKeyfields.SelectedRows(0).Cells(0).RowIndex = 6 Then
                Return mytexEingabe.MyText
            Else
                Return dgridKeyfields.SelectedRows(0).Cells(0).Value
            End If
        End Get
    End Property
    Friend ReadOnly Property FieldType() As String
        Get
            Return dgridKeyfields.SelectedRows(0).Cells(1).Value
        End Get
    End Property
    Friend ReadOnly Property FieldLen() As String
        Get
            If dgridKeyfields.SelectedRows(0).Cells(0).RowIndex = 6 Then
                ' Because the property is a String, the caller receives the text -1.
                Return -1
            ElseIf mytexEingabe.Visible = True Then
                Return mytexEingabe.MyText
            Else
                Return dgridKeyfields.SelectedRows(0).Cells(2).Value
            End If
        End Get
    End Property

    Private Sub dgridKeyfields_SelectionChanged(sender As Object, e As EventArgs) Handles dgridKeyfields.SelectionChanged

        If dgridKeyfields.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        ' Dark length with a coral name shows the account-name input prefilled with Beitrag. Dark
        ' length alone hides the input. Otherwise the length input starts at the row's default.
        If dgridKeyfields.SelectedRows(0).Cells(2).Style.BackColor = SystemColors.ControlDark Then
            If dgridKeyfields.SelectedRows(0).Cells(0).Style.BackColor = Color.Coral Then
                labEingabe.Text = "Name des Beitragskontos:"
                mytexEingabe.MyFormat = ""
                mytexEingabe.MyText = "Beitrag"
                mytexEingabe.Width = 130
                labEingabe.Visible = True
                mytexEingabe.Visible = True
            Else
                labEingabe.Visible = False
                mytexEingabe.Visible = False
            End If
        Else
            labEingabe.Text = "Länge des Feldes:"
            mytexEingabe.MyFormat = "Integer"
            mytexEingabe.MyText = dgridKeyfields.SelectedRows(0).Cells(2).Value
            mytexEingabe.Width = 50
            labEingabe.Visible = True
            mytexEingabe.Visible = True
        End If

    End Sub

End Class
