' Data entry form for one cash-book (Kassenbuch) entry. Load either reads an existing row by BuID,
' when BuID is positive, or takes defaults from the last row together with a new sequence number.
' It then fills the combo boxes and shows the budget, the booked sum and the account balance.
' btnBuchen_Click maps the combo texts to IDs and builds an INSERT or UPDATE string. Before that
' statement runs, it can add the amount to a numeric column of a member or group row, and it
' writes the old value back if the statement fails. The Bu* fields carry the entry from Load
' through Calc_Position to the save, and most change handlers only re-enable btnBuchen.
Imports ADODB
Public Class frmKB_Maske

    ''' <summary>
    ''' Row ID of the entry. Load treats a positive value as correction mode, btnBuchen_Click
    ''' inserts only when it is negative and otherwise updates WHERE ID=BuID, and btnCopy sets it to
    ''' -1.
    ''' </summary>
    Private BuID As Integer
    Private BuMitglied As Integer
    Private BuGruppe As Integer
    ''' <summary>
    ''' At load these hold the stored values used to preselect the combo boxes. In btnBuchen_Click
    ''' they are replaced by the Name_to_ID results and spliced directly into the SQL text.
    ''' </summary>
    Private BuAbschnitt, BuPosition, BuKonto As String
    Private BuFolge As Short
    ''' <summary>
    ''' Stays 0 when the stored statement number is NULL.
    ''' </summary>
    Private BuAuszugsnummer As Integer = 0
    ''' <summary>
    ''' BuDatum becomes a SQL literal in btnBuchen_Click, wrapped in single quotes when
    ''' GloServerSelected is set.
    ''' </summary>
    Private BuDatum, BuVerwendungszweck As String
    ''' <summary>
    ''' The text and amount offered by the two copy buttons. They are set by Load from the last row,
    ''' by Calc_Position from the latest entry of the position, and after every save.
    ''' </summary>
    Private CopyZweck As String
    Private BuBetrag, CopyBetrag As Decimal
    Private Busteuersatz As Short
    ''' <summary>
    ''' Kept in a field so FormClosing can close the import window together with this form.
    ''' </summary>
    Private MyKB_MT940 As frmKB_MT940
    ''' <summary>
    ''' Writing a positive ID also enables btnCopy, so copying to a new sequence number is only
    ''' offered for an existing entry.
    ''' </summary>
    Friend WriteOnly Property MyBuID() As Integer
        Set(ByVal Value As Integer)
            BuID = Value
            btnCopy.Enabled = (BuID > 0)
        End Set
    End Property

    Private Sub frmKB_Maske_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        OptionPutLocation(Me, "")
        ' MyKB_MT940 is Nothing unless btnMT940 was clicked, so the Close call can raise an error,
        ' which is ignored here.
        On Error Resume Next
        MyKB_MT940.Close()
    End Sub

    Private Sub frmKB_Maske_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MyRs As Recordset
        Dim I As Short

        SetHelpTopic(Me, "MenuKBuch_buchen")

        Dim toolTip1 As New ToolTip()
        toolTip1.SetToolTip(btnCalc, "Taschenrechner anzeigen")
        toolTip1.SetToolTip(btnCopyZweck, "Text der letzten Buchung übernehmen")
        toolTip1.SetToolTip(btnCopyDM, "Betrag der letzten Buchung übernehmen")
        toolTip1.SetToolTip(btnBeleg, "Der Buchung Belege zuordnen")
        toolTip1.SetToolTip(btnMT940, "Im SWIFT-Format gespeicherte Kontoauszüge importieren.")
        toolTip1.SetToolTip(btnMitglied, "Mitgliedermaske öffnen")
        toolTip1.SetToolTip(checkMitglAll, "umschalten Aktuelle/Alle")
        toolTip1.SetToolTip(btnCopy, "Folgenummer für eine neue Buchung")

        OptionGetLocation(Me, "")
        SetControlFont(Me)
        texFolge.Font = GloFontBold
        MyTexBetrag.MyFontBold = True
        MyTexAuszug.MyFontBold = True
        MyTexZweck.MyAutoComplete = True
        MyTexBetrag.MyNumNoNULL = True
        MyRs = New Recordset
        Dim rsAbschnitt As New Recordset
        Dim rskonto As New Recordset
        Dim rsLastKB As New Recordset
        ' Correction mode reads the fields by position, so the column order of
        ' GetKBSelectedQuery(6) must match these indexes.
        If BuID > 0 Then
            DBOpenADODBRecordSet(True, GloADOConn, rsLastKB, GetKBSelectedQuery(6, True) & BuID, False)
            BuID = rsLastKB.Fields(0).Value
            BuAbschnitt = rsLastKB.Fields(1).Value
            BuFolge = rsLastKB.Fields(2).Value
            BuDatum = rsLastKB.Fields(3).Value ' Daran muß immer gedacht werden: 2010-07-02 entspricht 02 Juli 2010
            BuPosition = rsLastKB.Fields(4).Value
            ' Concatenating with "" turns a NULL text into an empty string.
            BuVerwendungszweck = "" & rsLastKB.Fields(5).Value
            If rsLastKB.Fields(6).Value IsNot DBNull.Value Then BuMitglied = rsLastKB.Fields(6).Value
            If rsLastKB.Fields(7).Value IsNot DBNull.Value Then BuGruppe = rsLastKB.Fields(7).Value
            If rsLastKB.Fields(8).Value IsNot DBNull.Value Then Busteuersatz = rsLastKB.Fields(8).Value
            BuBetrag = rsLastKB.Fields(11).Value
            BuKonto = rsLastKB.Fields(12).Value
            If rsLastKB.Fields(13).Value IsNot DBNull.Value Then BuAuszugsnummer = rsLastKB.Fields(13).Value
            MyTexAuszug.MyText = BuAuszugsnummer
            ' The input length limit comes from the column's defined size in the database.
            MyTexZweck.MyMaxLength = rsLastKB.Fields(5).DefinedSize
            rsLastKB.Close()
        Else
            ' New-entry mode takes the section, position, tax rate and account from the last row,
            ' while member, group and text start empty. The last text and amount are only kept for
            ' the copy buttons.
            DBOpenADODBRecordSet(True, GloADOConn, rsLastKB, GetKBSelectedQuery(1, True), False)
            If rsLastKB.RecordCount > 0 Then
                rsLastKB.MoveLast()
                BuAbschnitt = rsLastKB.Fields(1).Value
                BuFolge = rsLastKB.Fields(2).Value
                BuPosition = rsLastKB.Fields(4).Value
                If rsLastKB.Fields(8).Value IsNot DBNull.Value Then Busteuersatz = rsLastKB.Fields(8).Value
                If rsLastKB.Fields(12).Value IsNot DBNull.Value Then BuKonto = rsLastKB.Fields(12).Value
                BuMitglied = 0
                BuGruppe = 0
                BuVerwendungszweck = ""
                CopyZweck = "" & rsLastKB.Fields(5).Value
                CopyBetrag = rsLastKB.Fields("Betrag").Value
            End If
            MyTexZweck.MyMaxLength = rsLastKB.Fields(5).DefinedSize
            rsLastKB.Close()

            ' The Folge read from the last row is replaced by the next free number, and the date
            ' and amount are reset.
            BuFolge = GetNextFolgeNr()
            BuDatum = Date.Today
            BuBetrag = 0
        End If
        DBOpenADODBRecordSet(False, GloADOConn, MyRs, "SELECT * FROM Abschnitt ORDER BY NameI DESC", False)
        coxAbschnitt.Items.Clear()
        Do
            coxAbschnitt.Items.Add(MyRs.Fields("NameI").Value)
            MyRs.MoveNext()
        Loop Until MyRs.EOF
        MyRs.Close()
        ' FindString matches by prefix; when nothing matches, the result is -1 and the first item
        ' is selected instead.
        coxAbschnitt.SelectedIndex = coxAbschnitt.FindString(BuAbschnitt)
        If coxAbschnitt.SelectedIndex < 0 Then coxAbschnitt.SelectedIndex = 0
        texFolge.Text = BuFolge
        dtpDatum.Text = BuDatum
        ComboFillPosiKonten(coxPosition, "HP", BuPosition, False)
        ComboFillPosiKonten(coxKonto, "KO", BuKonto, False)
        MyTexZweck.MyText = BuVerwendungszweck

        ' A tax rate of 0 leaves the field empty, which btnBuchen_Click reads back as 0 again.
        If Busteuersatz <> 0 Then MySteuersatz.MyText = Busteuersatz
        MyTexBetrag.MyText = BuBetrag

        ' mit Mitgliedern einrichten
        Dim kopplung As Boolean = InStr(GloDatenbankart, "M") > 0
        If kopplung Then
            ComboFillMitglKonten()
            chKonto.Enabled = coxKonten.Items.Count > 0
            If BuMitglied = 0 Then
                ' Setting Checked to True fires chMitglGruppen_CheckedChanged, which fills
                ' coxMitgl first, so FindString searches a filled list. A member that is not found
                ' gives -1 and leaves no selection.
                chMitglied.Checked = False
            Else
                chMitglied.Checked = True
                I = coxMitgl.FindString(MitgliedPlusID(BuMitglied, False))
                coxMitgl.SelectedIndex = I
            End If
            If BuGruppe = 0 Then
                chGruppe.Checked = False
            Else
                chGruppe.Checked = True
                I = coxMitgl.FindString(GruppePlusID(BuGruppe, False))
                coxMitgl.SelectedIndex = I
            End If
        End If
        GroupBoxMitglieder.Enabled = kopplung
        chGruppe.Enabled = InStr(GloDatenbankart, "G") > 0

        If BuID > 0 Then
            btnBuchen.Text = "Korrigieren"
        Else
            btnBuchen.Text = "Buchen"
        End If
        ' The tax-rate controls are shown only when option KB_Steuer is "S".
        laSteuersatz.Visible = OptionGet("KB_Steuer") = "S"
        MySteuersatz.Visible = laSteuersatz.Visible
        Calc_Position()
        SetAnlagen()
        ' The change handlers fired while filling the controls enable btnBuchen, so it is disabled
        ' last and a freshly opened form has nothing to save.
        btnBuchen.Enabled = False

        Exit Sub
    End Sub

    Private Sub frmKB_Maske_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Character 27 is Escape.
        If Asc(e.KeyChar) = 27 Then Me.Close()
    End Sub

    Private Sub btnCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalc.Click
        CalcOpen()
    End Sub

    Private Sub btnCancel_MyClick() Handles btnCancel.MyClick
        Me.Close()
        Exit Sub
    End Sub

    Private Sub btnBuchen_Click(sender As Object, e As EventArgs) Handles btnBuchen.Click
        Dim rsKonto As New Recordset
        Dim rsTable As New Recordset
        Dim wert, neuwert As Decimal
        Dim MCmd, tabelle, bez, wertSTR As String
        ' For a linked member (MNr in Mitglieder) or group (GNr in Gruppen), the row is looked up
        ' first. The column named in coxKonten is selected too when chKonto is checked.
        If chMitglied.Checked Or chGruppe.Checked Then
            bez = "MNr"
            tabelle = "Mitglieder"
            If chGruppe.Checked Then
                bez = "GNr"
                tabelle = "Gruppen"
            End If
            MCmd = "SELECT " & bez
            If chKonto.Checked Then MCmd &= ", [" & coxKonten.Text & "]"
            MCmd &= " FROM " & tabelle & " WHERE " & bez & "=" & InValue(coxMitgl.Text)
            DBOpenADODBRecordSet(False, GloADOConn, rsKonto, MCmd, False)
            ' A missing member or group stops the save before anything is written.
            If rsKonto.RecordCount = 0 Then
                MessageBox.Show(coxMitgl.Text & " wurde nicht gefunden.", tabelle & " suchen", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                rsKonto.Close()
                Exit Sub
            End If
        End If

        ' Account booking adds the entered amount to the chosen column, counting NULL as 0; for
        ' example an old value of 50,00 plus 20,00 gives 70,00. Cancel in the confirmation aborts
        ' the whole save. Because this update happens before the Kassenbuch statement, wert keeps
        ' the old value for the Catch block.
        If (chMitglied.Checked Or chGruppe.Checked) And chKonto.Checked Then
            If rsKonto.Fields(1).Value Is DBNull.Value Then
                wert = 0
            Else
                wert = rsKonto.Fields(1).Value
            End If
            neuwert = wert + MyTexBetrag.MyText
            If MessageBox.Show("Betrag alt:  " & Format(wert, "c") & vbCrLf & "Betrag neu: " & Format(neuwert, "c"), coxMitgl.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then
                rsKonto.Close()
                Exit Sub
            End If
            rsKonto.Fields(1).Value = neuwert
            rsKonto.Update()
        End If

        If chMitglied.Checked Or chGruppe.Checked Then rsKonto.Close()

        ' Each combo text is mapped to its ID through the matching lookup table.
        DBOpenADODBRecordSet(True, GloADOConn, rsTable, "SELECT * FROM Abschnitt", False)
        BuAbschnitt = Name_to_ID(rsTable, coxAbschnitt.Text, False)
        rsTable.Close()
        BuFolge = texFolge.Text
        BuDatum = DBDateToDBaseNorm(dtpDatum.Value, GloServerSelected)
        If GloServerSelected Then BuDatum = "'" & BuDatum & "'"
        DBOpenADODBRecordSet(True, GloADOConn, rsTable, "SELECT * FROM [Position]", False)
        BuPosition = Name_to_ID(rsTable, coxPosition.Text, False)
        rsTable.Close()
        DBOpenADODBRecordSet(True, GloADOConn, rsTable, "SELECT * FROM Konto", False)
        BuKonto = Name_to_ID(rsTable, coxKonto.Text, False)
        rsTable.Close()
        BuMitglied = 0
        BuGruppe = 0
        If chMitglied.Checked Then BuMitglied = InValue(coxMitgl.Text)
        If chGruppe.Checked Then BuGruppe = InValue(coxMitgl.Text)
        BuVerwendungszweck = Trim(MyTexZweck.MyText)
        If MySteuersatz.MyText = "" Then
            Busteuersatz = 0
        Else
            Busteuersatz = CShort(MySteuersatz.MyText)
        End If
        If MyTexBetrag.MyText = "" Then
            BuBetrag = 0
        Else
            BuBetrag = CDec(MyTexBetrag.MyText)
        End If
        If MyTexAuszug.MyText = "" Then
            BuAuszugsnummer = 0
        Else
            BuAuszugsnummer = CInt(MyTexAuszug.MyText)
        End If
        ' The copy values take this entry so that the next entry can reuse it. The input fields
        ' are cleared now and refilled in the Catch block if the statement fails.
        CopyZweck = BuVerwendungszweck
        CopyBetrag = BuBetrag
        MyTexZweck.MyText = ""
        MyTexBetrag.MyText = ""

        ' The Decimal is converted with the current number format. For the server the comma is
        ' replaced by a dot, e.g. "12,50" becomes "12.50", and the value is quoted in both
        ' statements.
        wertSTR = BuBetrag
        If GloServerSelected Then wertSTR = Replace(wertSTR, ",", ".")

        ' INSERT leaves out MNr and GNr when they are 0 and writes the tax rate as a number.
        ' UPDATE writes NULL for a zero member, group or tax rate.
        If BuID < 0 Then
            MCmd = "INSERT INTO Kassenbuch"
            MCmd &= " ([Abschnitt], [Folge], [Datum], [Position], [Konto], [Verwendungszweck], [Steuersatz], [Betrag], [Auszugsnummer]"
            If BuMitglied > 0 Then MCmd &= ", [MNr]"
            If BuGruppe > 0 Then MCmd &= ", [GNr]"
            MCmd &= ") VALUES ("
            MCmd &= BuAbschnitt & "," & BuFolge & "," & BuDatum & "," & BuPosition & "," & BuKonto
            ' Apostrophes in the text are doubled so they stay inside the SQL string literal.
            MCmd &= ",'" & Replace(BuVerwendungszweck, "'", "''") & "'," & Busteuersatz & ",'" & wertSTR & "'," & BuAuszugsnummer
            If BuMitglied > 0 Then MCmd &= "," & BuMitglied
            If BuGruppe > 0 Then MCmd &= "," & BuGruppe
            MCmd &= ")"
            ' The next sequence number proposed is the saved one plus 1, so several entries can be
            ' made without reopening the form.
            texFolge.Text = Str(BuFolge + 1)
        Else
            MCmd = "UPDATE Kassenbuch SET [Abschnitt]=" & BuAbschnitt
            MCmd &= ",[Folge]=" & BuFolge
            MCmd &= ",[Datum]=" & BuDatum
            MCmd &= ",[Position]=" & BuPosition
            MCmd &= ",[Konto]=" & BuKonto
            MCmd &= ",[MNr]="
            If BuMitglied = 0 Then MCmd &= "NULL" Else MCmd &= BuMitglied
            MCmd &= ",[GNr]="
            If BuGruppe = 0 Then MCmd &= "NULL" Else MCmd &= BuGruppe
            MCmd &= ",[Verwendungszweck]='" & Replace(BuVerwendungszweck, "'", "''") & "'"
            MCmd &= ",[Steuersatz]="
            If Busteuersatz = 0 Then MCmd &= "NULL" Else MCmd &= Busteuersatz
            MCmd &= ",[Betrag]='" & wertSTR & "'"
            MCmd &= ",[Auszugsnummer]=" & BuAuszugsnummer
            MCmd &= " WHERE [ID]=" & BuID
        End If

        If GloServerSelected Then MCmd = QueryConvert(MCmd, True)

        ' Disabled so a second click cannot run the same statement again; the focus and hover
        ' handlers or any edit enable it again.
        btnBuchen.Enabled = False
        Try
            GloADOConn.Execute(MCmd)
        Catch ex As Exception
            ' The failed statement is shown with the error. The account value and the input are
            ' restored and the form stays open.
            ErrorHandler("Buchen", Err.Description & vbCrLf & vbCrLf & MCmd)
            If (chMitglied.Checked Or chGruppe.Checked) And chKonto.Checked Then
                DBOpenADODBRecordSet(False, GloADOConn, rsKonto, "SELECT " & bez & ", [" & coxKonten.Text & "] FROM " & tabelle & " WHERE " & bez & "=" & InValue(coxMitgl.Text), False)
                If rsKonto.RecordCount > 0 Then
                    rsKonto.Fields(1).Value = wert
                    rsKonto.Update()
                End If
                rsKonto.Close()
            End If
            texFolge.Text = BuFolge
            MyTexZweck.MyText = BuVerwendungszweck
            MyTexBetrag.MyText = BuBetrag
            Exit Sub
        End Try
        ' The grid is refreshed, and for a new entry it jumps to the last line. After a correction
        ' the form closes, but after an insert it stays open for the next entry.
        If myfrmKB_DataGrid IsNot Nothing Then
            myfrmKB_DataGrid.KBRequery()
            If BuID < 0 Then myfrmKB_DataGrid.ShowLastLine()
        End If
        If BuID > 0 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Shows the budget value HPlan0 and the sum booked up to BuFolge for the selected position. It
    ''' uses the section GloKBAbschnitt, not the one chosen in coxAbschnitt. It then preselects an
    ''' account column and loads the latest entry of the position, ordered by date, as the copy
    ''' values.
    ''' </summary>
    Private Sub Calc_Position()
        Dim rsHPlan As New Recordset
        Dim rsPosition As New Recordset
        Dim sqlstr As String
        Dim I As Integer
        DBOpenADODBRecordSet(True, GloADOConn, rsPosition, "SELECT * FROM [Position]", False)
        I = Name_to_ID(rsPosition, coxPosition.Text, False)
        rsPosition.Close()
        sqlstr = "SELECT * FROM Haushaltsplan"
        sqlstr = sqlstr & " WHERE (Abschnitt=" & GloKBAbschnitt & " AND [Position]=" & I & ");"
        DBOpenADODBRecordSet(True, GloADOConn, rsHPlan, sqlstr, False)
        ' A missing budget row and a NULL budget value both show as zero.
        If rsHPlan.RecordCount = 0 Then
            laHPlan.Text = Format(0, "currency")
        Else
            If rsHPlan.Fields("HPlan0").Value Is DBNull.Value Then
                laHPlan.Text = Format(0, "currency")
            Else
                laHPlan.Text = Format(rsHPlan.Fields("HPlan0").Value, "currency")
            End If
        End If
        rsHPlan.Close()

        sqlstr = "SELECT SUM(Betrag) FROM Kassenbuch" _
                & " WHERE Abschnitt=" & GloKBAbschnitt & " AND [Position]=" & I _
                & " AND Folge<=" & BuFolge
        DBOpenADODBRecordSet(True, GloADOConn, rsHPlan, sqlstr, False)
        If rsHPlan.Fields(0).Value Is DBNull.Value Then
            ' "-" means no entries exist yet for this position up to this sequence number.
            laGebucht.Text = "-"
        Else
            laGebucht.Text = Format(rsHPlan.Fields(0).Value, "currency")
        End If
        rsHPlan.Close()
        KontoFinden()

        ' Field 9 is read by position in the Kassenbuch table, so it depends on that table's
        ' column order.
        sqlstr = "SELECT * FROM Kassenbuch WHERE Abschnitt=" & GloKBAbschnitt & " AND [Position]=" & I & " ORDER BY Datum"
        DBOpenADODBRecordSet(True, GloADOConn, rsHPlan, sqlstr, False)
        If Not rsHPlan.BOF Then
            rsHPlan.MoveLast()
            CopyZweck = "" & rsHPlan.Fields(5).Value
            CopyBetrag = rsHPlan.Fields(9).Value
        End If
        rsHPlan.Close()

    End Sub

    ''' <summary>
    ''' Only in new-entry mode, it selects and checks the first member or group column whose name
    ''' contains the position text. For example, position "Spende" matches column "Spenden".
    ''' Checking chKonto in turn links a member unless a group is linked.
    ''' </summary>
    Private Sub KontoFinden()
        Dim I As Integer
        chKonto.Checked = False
        ' In correction mode chKonto stays unchecked, so correcting an entry never books to a
        ' member or group column.
        If btnBuchen.Text <> "Buchen" Then Exit Sub

        For I = 0 To coxKonten.Items.Count - 1
            coxKonten.SelectedIndex = I
            If InStr(coxKonten.Text, coxPosition.Text) > 0 Then
                chKonto.Checked = True
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Counts the attachments linked to the entry in AnlKassenbuch. A new entry has no ID yet, so
    ''' the attachment button stays disabled until the entry exists.
    ''' </summary>
    Private Sub SetAnlagen()
        Dim Anzahl As Short
        If BuID > 0 Then
            btnBeleg.Enabled = True
            Dim rs As New Recordset
            DBOpenADODBRecordSet(False, GloADOConn, rs, "SELECT COUNT(Anlage) FROM AnlKassenbuch WHERE RelaID=" & BuID & ";", False)
            Anzahl = rs.Fields(0).Value
            rs.Close()
            Select Case Anzahl
                Case 0
                    laBelegHinweis.Text = "kein Beleg"
                Case 1
                    laBelegHinweis.Text = "1 Beleg"
                Case Else
                    laBelegHinweis.Text = Anzahl & " Belege"
            End Select
            If Anzahl > 0 Then
                btnBeleg.ImageIndex = 1
                btnBeleg.BackColor = Color.Yellow
            End If
        Else
            btnBeleg.Enabled = False
        End If
    End Sub

    Private Sub chMitglGruppen_CheckedChanged(sender As Object, e As EventArgs) Handles chMitglied.CheckedChanged, chGruppe.CheckedChanged
        ' Only acts when a box becomes checked, so member and group linking exclude each other.
        ' Unchecking a box here changes nothing else.
        If sender.checked Then
            If sender.name = "chMitglied" Then chGruppe.Checked = False Else chMitglied.Checked = False
            coxMitgl.Enabled = chMitglied.Checked Or chGruppe.Checked
            btnMitglied.Enabled = coxMitgl.Enabled
            btnBuchen.Enabled = True
            ComboFillMitglGrupp(coxMitgl, False, chGruppe.Checked)
            ComboFillMitglKonten()
        End If
    End Sub

    ''' <summary>
    ''' Offers every currency or numeric column of Mitglieder or Gruppen as a bookable account.
    ''' Names longer than 4 characters that end in KEYBTG are left out, while shorter names are
    ''' always listed.
    ''' </summary>
    Private Sub ComboFillMitglKonten()
        Dim rsKonten As New Recordset
        Dim KontoStr, tabelle As String
        tabelle = "Mitglieder"
        If chGruppe.Checked Then tabelle = "Gruppen"
        DBOpenADODBRecordSet(True, GloADOConn, rsKonten, "SELECT * FROM " & tabelle, False)
        coxKonten.Items.Clear()
        For I As Integer = 0 To rsKonten.Fields.Count - 1
            If rsKonten.Fields(I).Type = DataTypeEnum.adCurrency Or rsKonten.Fields(I).Type = DataTypeEnum.adNumeric Then
                KontoStr = rsKonten.Fields(I).Name
                If Len(KontoStr) > 4 Then
                    If Microsoft.VisualBasic.Right(KontoStr, 3) <> KEYBTG Then coxKonten.Items.Add(KontoStr)
                Else
                    coxKonten.Items.Add(KontoStr)
                End If
            End If
        Next
        rsKonten.Close()
        If coxKonten.Items.Count > 0 Then coxKonten.SelectedIndex = 0
        KontoFinden()
    End Sub

    Private Sub chKonto_CheckedChanged(sender As Object, e As EventArgs) Handles chKonto.CheckedChanged
        chKonto.BackColor = SystemColors.Control
        ' Booking to an account needs a linked member or group, so checking chKonto checks member
        ' linking unless a group is already linked.
        If chKonto.Checked Then
            chKonto.BackColor = Color.Yellow
            If Not chGruppe.Checked Then chMitglied.Checked = True
        Else
            chKonto.BackColor = SystemColors.Control
        End If
        coxKonten.Enabled = chKonto.Checked
    End Sub

    Private Sub checkMitglAll_Click(sender As Object, e As EventArgs) Handles checkMitglAll.Click
        ' Image 3 or 2 marks whether all entries or only current ones are listed when coxMitgl is
        ' refilled.
        If checkMitglAll.Checked Then checkMitglAll.ImageIndex = 3 Else checkMitglAll.ImageIndex = 2
        ComboFillMitglGrupp(coxMitgl, checkMitglAll.Checked, chGruppe.Checked)
    End Sub

    Private Sub btnMitglied_Click(sender As Object, e As EventArgs) Handles btnMitglied.Click
        Dim tabelle As String
        tabelle = "Mitglieder"
        If chGruppe.Checked Then tabelle = "Gruppen"
        DBMaskeStart(False, 1, False, InValue(coxMitgl.Text), tabelle)
    End Sub

    Private Sub coxKonto_SelectedValueChanged(sender As Object, e As EventArgs) Handles coxKonto.SelectedValueChanged
        If coxKonto.Text = "" Then Exit Sub ' bei Aufruf Neue Buchung oder Ändern
        ' The account balance is computed up to the current sequence number.
        laKStand.Text = Format(Calc_Konto(coxKonto.Text, BuFolge), "currency")
        btnBuchen.Enabled = coxKonto.SelectedIndex > -1

        ' New entries get a proposed statement number from the highest number used for this
        ' section and account. None gives 1, 7 stays 7, and 1 becomes 0.
        If BuID < 0 Then
            Dim rsAusz As New Recordset
            Dim rsKonto As New Recordset
            DBOpenADODBRecordSet(True, GloADOConn, rsKonto, "SELECT * FROM Konto;", False)
            Dim kontoID As Integer = Name_to_ID(rsKonto, coxKonto.Text, False) ' die ID des aktuell gewählten Kontos

            DBOpenADODBRecordSet(True, GloADOConn, rsAusz, "SELECT MAX(Auszugsnummer) FROM Kassenbuch WHERE (Abschnitt=" & GloKBAbschnitt & " AND Konto=" & kontoID & ")", False)
            If rsAusz.Fields(0).Value Is DBNull.Value Then
                BuAuszugsnummer = 1
            Else
                BuAuszugsnummer = rsAusz.Fields(0).Value
                If BuAuszugsnummer = 1 Then BuAuszugsnummer = 0
            End If
            rsKonto.Close()
            rsAusz.Close()
            MyTexAuszug.MyText = Str(BuAuszugsnummer)
        End If
    End Sub

    Private Sub coxPosition_SelectedValueChanged(sender As Object, e As EventArgs) Handles coxPosition.SelectedValueChanged
        Calc_Position()
        btnBuchen.Enabled = True
    End Sub

    Private Sub coxMitgl_SelectedValueChanged(sender As Object, e As EventArgs) Handles coxMitgl.SelectedValueChanged
        btnBuchen.Enabled = True

    End Sub

    Private Sub btnCopyDM_Click(sender As Object, e As EventArgs) Handles btnCopyDM.Click
        MyTexBetrag.MyText = CopyBetrag
        btnBuchen.Enabled = True
    End Sub
    Private Sub btnCopyZweck_Click(sender As Object, e As EventArgs) Handles btnCopyZweck.Click
        MyTexZweck.MyText = CopyZweck
        btnBuchen.Enabled = True
    End Sub

    Private Sub MyTexBetrag_MyClick(ByVal sender As Object) Handles MyTexBetrag.MyClick
        ' A click on an empty amount field disables saving.
        If MyTexBetrag.MyText = "" Then
            btnBuchen.Enabled = False
        End If
    End Sub
    Private Sub MyTex_MyKeyPress(ByVal sender As Object) Handles MyTexBetrag.MyKeyPress, MyTexAuszug.MyKeyPress, MyTexZweck.MyKeyPress, MySteuersatz.MyKeyPress
        btnBuchen.Enabled = True
    End Sub
    Private Sub btnPlus1_Click(sender As Object, e As EventArgs) Handles btnPlus1.Click
        Dim Nr As Integer
        ' Val gives 0 for text that is not numeric, so the button then proposes 1.
        Nr = Val(MyTexAuszug.MyText)
        MyTexAuszug.MyText = Str(Nr + 1)
    End Sub
    Private Sub texFolge_TextChanged(sender As Object, e As EventArgs) Handles texFolge.TextChanged
        btnBuchen.Enabled = texFolge.Text <> ""
    End Sub

    Private Sub btnBuchen_GotFocus(sender As Object, e As EventArgs) Handles btnBuchen.GotFocus
        ' Focus and hover enable the button whenever the database file is writable, and keep it
        ' disabled when it is read-only.
        btnBuchen.Enabled = Not GloDBFileRO
    End Sub

    Private Sub btnBuchen_MouseHover(sender As Object, e As EventArgs) Handles btnBuchen.MouseHover
        btnBuchen.Enabled = Not GloDBFileRO
    End Sub

    Private Sub btnMT940_Click(sender As Object, e As EventArgs) Handles btnMT940.Click
        ' Wandlung von MT940-Daten in Kassenbuch-Buchungen
        MyKB_MT940 = New frmKB_MT940
        MyKB_MT940.Show()
    End Sub

    Private Sub btnCSV_Click(sender As Object, e As EventArgs) Handles btnCSV.Click
        ' Konverter
        Dim newImport As New frmKB_CSV
        newImport.Show()
    End Sub

    Private Sub btnBeleg_Click(sender As Object, e As EventArgs) Handles btnBeleg.Click
        Dim anlagenmaske As New frmAnlagen
        ' The attachment count is reread after the attachment form's Start call returns.
        anlagenmaske.Start(BuID, "Kassenbuch")
        SetAnlagen()
    End Sub

    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        ' neue Folgenummer
        texFolge.Text = GetNextFolgeNr()
        btnBuchen.Text = "Buchen"
        btnBuchen.Enabled = True
        ' -1 turns a correction into a new entry, so the next save inserts a row with the new
        ' number instead of updating the old one.
        BuID = -1
    End Sub

    Private Sub MySteuersatz_MyTextChanged(sender As Object) Handles MySteuersatz.MyTextChanged
        ' The label reads "Brutto-Betrag:" when a tax rate above 0 is entered, and "Betrag:"
        ' otherwise.
        LaBetrag.Text = ""
        If Val(MySteuersatz.MyText) > 0 Then LaBetrag.Text = "Brutto-"
        LaBetrag.Text &= "Betrag:"
    End Sub
End Class
