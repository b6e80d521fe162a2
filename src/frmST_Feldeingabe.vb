' Lets the user compose a formula for a member field in the formula text box. On load, the column
' names of the Mitglieder table and the option names that begin with ">" are listed. Clicking them
' inserts bracketed field references or WERT(...) terms. Preset buttons fill in whole formulas
' after checking the required key fields through GloKeyF. Values missing from the options are
' asked for and stored in Wert, which the caller can read after the dialog closes with OK or
' Cancel.
Imports ADODB
Public Class frmST_Feldeingabe
    ''' <summary>
    ''' Holds up to two name/value pairs from WertPrüfen, in rows 1 and 2; column 1 is the value
    ''' name and column 2 the entered value. Row and column 0 stay unused.
    ''' </summary>
    Friend Wert(2, 2) As String

    Private Sub frmST_Feldeingabe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' Character code 27 is Escape; it closes the dialog without setting DialogResult here.
        If Asc(e.KeyChar) = 27 Then
            Me.Close()
        End If
    End Sub

    Private Sub frmST_Feldeingabe_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Short, rsREC As Recordset = New Recordset

        'Set Helptopic
        SetHelpTopic(Me, "Stamm Berechnungsbeispiele")

        'Get fields
        DBOpenADODBRecordSet(False, GloADOConn, rsREC, "SELECT * FROM Mitglieder", False)
        liFNames.Items.Clear()
        ' The loop starts at index 1, so the first column is never offered: columns Nr, Name,
        ' Vorname list only Name and Vorname.
        For i = 1 To CShort(rsREC.Fields.Count - 1)
            liFNames.Items.Add(rsREC.Fields(i).Name)
        Next

        'Close file
        rsREC.Close()

        'Get Werte
        DBOpenADODBRecordSet(False, GloADOConn, rsREC, "SELECT * FROM Optionen", False)
        rsREC.MoveFirst()
        Do While Not rsREC.EOF
            ' Only options whose name starts with ">" count as values; the prefix is removed, so
            ' ">Beitrag" is listed as "Beitrag".
            If Strings.Left(CStr(rsREC.Fields(0).Value), 1) = ">" Then
                lisWert.Items.Add(Mid(CStr(rsREC.Fields(0).Value), 2))
            End If
            rsREC.MoveNext()
        Loop

        'Close file
        rsREC.Close()

        'Set cursor to end
        texFunktion.SelectionStart = texFunktion.Text.Length()
        texFunktion.[Select]()
    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub myOK_MyClick() Handles myOK.MyClick
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub liFNames_Click(sender As Object, e As EventArgs) Handles liFNames.Click
        Dim Feld As String

        If liFNames.SelectedIndex < 0 Then Exit Sub

        Feld = "[" & liFNames.Items(liFNames.SelectedIndex) & "]"
        ' An empty formula is started as an assignment, "[Name] := ", with the caret at the end;
        ' otherwise the reference goes in at the caret.
        If texFunktion.Text = "" Then
            texFunktion.Text = Feld & " := "
            texFunktion.SelectionStart = texFunktion.TextLength
        Else
            TextInsertAtCursor(texFunktion, Feld)
        End If
    End Sub

    Private Sub lisWert_Click(sender As Object, e As EventArgs) Handles lisWert.Click
        Dim Wert As String

        If lisWert.SelectedIndex < 0 Then Exit Sub

        Wert = "WERT(" & lisWert.Items(lisWert.SelectedIndex) & ")"
        ' A value is inserted only into an existing formula, so it can never start one.
        If texFunktion.Text = "" Then Exit Sub
        TextInsertAtCursor(texFunktion, Wert)
    End Sub

    Private Sub btnAlter_Click(sender As Object, e As EventArgs) Handles btnAlter.Click
        ' A negative GloKeyF entry means the key field is not assigned; a message is shown and the
        ' formula stays unchanged.
        If GloKeyF(KF_GEB) < 0 Then KeyFieldsMsgNo(6, -1) : Exit Sub
        texFunktion.Text = "Alter := (Geburtstag # 0) * (DATE - Geburtstag) / 365,25 - 0,5"
    End Sub

    Private Sub btnAlterskennung_Click(sender As Object, e As EventArgs) Handles btnAlterskennung.Click
        texFunktion.Text = "Alterskennung := (YEAR(DATE)-YEAR(Geburtstag)<19)*J + (YEAR(DATE)-YEAR(geb)>55)*S"
    End Sub

    Private Sub btnBilder_Click(sender As Object, e As EventArgs) Handles btnBilder.Click
        texFunktion.Text = "Bilddatei := Nachname + _ + Vorname + .jpg"
    End Sub

    Private Sub btnIBAN_Click(sender As Object, e As EventArgs) Handles btnIBAN.Click
        Dim Formel As String

        If GloKeyF(KF_BLZ) < 0 Or GloKeyF(KF_KON) < 0 Then KeyFieldsMsgNo(9, 8) : Exit Sub
        Formel = "IBAN := IBAN(Bankleitzahl,Kontonummer"
        ' The country-code argument is added only for a positive entry, giving "IBAN :=
        ' IBAN(Bankleitzahl,Kontonummer,LCode)".
        If GloKeyF(KF_LCD) > 0 Then Formel &= ",LCode"
        Formel &= ")"
        texFunktion.Text = Formel
    End Sub

    Private Sub btnBICBLZ_Click(sender As Object, e As EventArgs) Handles btnBICBLZ.Click
        Dim Formel As String

        If GloKeyF(KF_BLZ) < 0 Then KeyFieldsMsgNo(9, -1) : Exit Sub
        Formel = "BIC := BIC(Bankleitzahl"
        If GloKeyF(KF_LCD) > 0 Then Formel &= ",LCode"
        Formel &= ")"
        texFunktion.Text = Formel
    End Sub

    Private Sub btnBICIBAN_Click(sender As Object, e As EventArgs) Handles btnBICIBAN.Click
        If GloKeyF(KF_IBA) < 0 Then KeyFieldsMsgNo(19, -1) : Exit Sub
        texFunktion.Text = "BIC := BIC(IBAN)"
    End Sub

    Private Sub btnErstesJahr_Click(sender As Object, e As EventArgs) Handles btnErstesJahr.Click
        ' Ensures that a value for Beitrag exists before the formula refers to it.
        WertPrüfen("Beitrag")
        texFunktion.Text = "Beitrag SOLL := (YEAR(DATE) # YEAR(Eintritt)) * WERT(Beitrag) "
    End Sub

    Private Sub btnKennung_Click(sender As Object, e As EventArgs) Handles btnKennung.Click
        WertPrüfen("Beitrag")
        WertPrüfen("Ermäßigt")
        texFunktion.Text = "Beitrag SOLL := (Kennung#E)*WERT(Beitrag) - (Kennung=J \ Kennung=S)*WERT(Ermäßigt) - (Kennung=F)*WERT(Beitrag)/2"
    End Sub

    Private Sub btnRestbeitrag_Click(sender As Object, e As EventArgs) Handles btnRestbeitrag.Click
        WertPrüfen("Beitrag")
        texFunktion.Text = "Beitrag SOLL := ((YEAR(DATE)-YEAR(Eintritt))=0)*(12-MONTH(Eintritt))*WERT(Beitrag)/12 + ((YEAR(DATE)-YEAR(Eintritt))>0)*WERT(Beitrag)"
    End Sub

    Private Sub WertPrüfen(WName As String)
        Dim Wert As String

        ' The ">" prefix matches the option names listed on load. A stored value needs no prompt,
        ' and an empty answer is dropped. The first new value fills row 1 and later ones row 2, so
        ' a third would overwrite the second.
        Wert = OptionGet(">" & WName)
        If Wert <> "" Then Exit Sub
        Wert = GetInput(WName, "", "", "")
        If Wert = "" Then Exit Sub
        If Me.Wert(1, 1) = "" Then
            Me.Wert(1, 1) = WName
            Me.Wert(1, 2) = Wert
        Else
            Me.Wert(2, 1) = WName
            Me.Wert(2, 2) = Wert
        End If
    End Sub

    Private Sub SetNewText(TBox As TextBox, NText As String)
        Dim Text1 As String

        With TBox
            ' Replaces the selection with NText and puts the caret after it: with "A+B", start 2,
            ' length 1 and NText "C", this gives "A+C" with the caret at 3; Mid is 1-based, hence
            ' the +1.
            Text1 = Microsoft.VisualBasic.Left(.Text, .SelectionStart) & NText
            .Text = Text1 & Mid$(.Text, .SelectionStart + .SelectionLength + 1)
            .SelectionLength = 0
            .SelectionStart = Text1.Length()
            .Select()
        End With
    End Sub

End Class
