' Lets the user choose and check the storage folder for cash-book receipts, member documents or
' member portraits, one kind at a time, and saves the three folders as options. Load reads the
' three stored folders into fields. The checked radio button decides which field the text box
' shows and which scan runs. Each scan lists the folder's files that no database row refers to,
' and shows the total and unmatched counts. Edits from the text box or the file dialog stay in the
' fields until OK writes all three back; cancel or Escape discards them.
#Region "Imports"
Imports ADODB
#End Region

Public Class frmST_Ordner
#Region "Declarations"
    Private OrdnerBilder As String
    Private OrdnerBelege As String
    Private OrdnerDokumente As String
#End Region

#Region "Form related"
    Private Sub frmST_Bilddatei_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Key code 27 is Escape; closing here leaves the folder options unsaved.
        If Asc(e.KeyChar) = 27 Then Close() : Exit Sub
    End Sub
    ''' <summary>
    ''' Load runs inside ShowDialog, after Start has chosen the radio button, so the SetProperties
    ''' call below shows the stored folder for that kind.
    ''' </summary>
    Private Sub frmST_Bilddatei_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Vorbelegung
        OrdnerBelege = OptionGet("Ordner_Belege")
        OrdnerBilder = OptionGet("Ordner_Bilder")
        OrdnerDokumente = OptionGet("Ordner_Dokumente")

        SetHelpTopic(Me, "MenuStamm_Ordner")
        SetControlFont(Me)
        SetProperties()
    End Sub
#End Region

#Region "General"
    ''' <summary>
    ''' Only the radio button for the given mode stays enabled, so the user cannot switch kind: K
    ''' selects receipts and M selects member documents. Any other mode returns without showing the
    ''' form.
    ''' </summary>
    Friend Sub Start(Mode As String)
        radBilder.Enabled = False
        radBelege.Enabled = False
        radDokumente.Enabled = False
        Select Case Mode
            Case "K"
                radBelege.Checked = True
                radBelege.Enabled = True
            Case "M"
                radDokumente.Checked = True
                radDokumente.Enabled = True
            Case Else
                Exit Sub
        End Select
        ShowDialog()
    End Sub
#End Region

#Region "Dateien"
    Private Sub rad_CheckedChanged(sender As Object, e As EventArgs) Handles radBelege.CheckedChanged, radDokumente.CheckedChanged, radBilder.CheckedChanged
        SetProperties()
    End Sub
    ''' <summary>
    ''' If no radio button is checked, the title stays empty and the caption is only the prefix.
    ''' Setting texOrdner.Text raises TextChanged, which writes the text back into the same field
    ''' before the scan reads the box.
    ''' </summary>
    Private Sub SetProperties()
        Dim Title As String = ""
        If radBelege.Checked Then
            Title = "Kassenbelege"
            texOrdner.Text = OrdnerBelege
            StartBelDoku("AnlKassenbuch")
        End If
        If radDokumente.Checked Then
            Title = "Mitgliederdokumente"
            texOrdner.Text = OrdnerDokumente
            StartBelDoku("AnlMitglieder")
        End If
        If radBilder.Checked Then
            Title = "Mitgliederportraits"
            texOrdner.Text = OrdnerBilder
            StartBild()
        End If
        panBilddatei.Visible = radBilder.Checked
        Text = "Ordner für " & Title
    End Sub
    Private Sub StartBild()
        Dim RS As New Recordset
        Dim ID As String
        Dim Count As Short, CountMissing As Short
        '
        DBOpenADODBRecordSet(False, GloADOConn, RS, "SELECT * FROM Funktionen", False)
        Do Until RS.EOF
            ' Every row whose Funktion starts with Bilddatei overwrites the label, so the last
            ' such row read is the one shown.
            If Strings.Left(CStr(RS.Fields("Funktion").Value), 9) = "Bilddatei" Then laFeldber.Text = CStr(RS.Fields("Funktion").Value)
            RS.MoveNext()
        Loop
        RS.Close()
        lisDateien.Items.Clear()
        ' Dir with a pattern starts a new listing of bare file names, each Dir() call returns the
        ' next one, and an empty string ends the loop.
        ID = Dir(PathNameLong(texOrdner.Text) & "*.*")
        While ID <> ""
            Count += 1
            ' Files are checked against members only when GloKeyF(KF_BIL) is positive. Otherwise they
            ' are counted but none are listed.
            If GloKeyF(KF_BIL) > 0 Then
                ' Quotes in the file name are doubled so it stays one SQL string literal; for
                ' example, a'b.jpg becomes 'a''b.jpg'.
                DBOpenADODBRecordSet(False, GloADOConn, RS, "SELECT * FROM Mitglieder WHERE " & KEYFIELDNAMES(KF_BIL) & "='" & Replace(ID, "'", "''") & "';", False)
                If RS.RecordCount = 0 Then
                    CountMissing += 1
                    lisDateien.Items.Add(ID)
                End If
                RS.Close()
            End If
            ID = Dir()
        End While
        ' The hint shows only for a negative key; with zero, neither the hint nor any listed file
        ' appears.
        laHinweis.Visible = GloKeyF(KF_BIL) < 0
        laGesamt.Text = CStr(Count)
        laOhne.Text = CStr(CountMissing)
    End Sub
    ''' <summary>
    ''' Counts every file in the folder and lists those whose name matches no Anlage value in the
    ''' given table. The counters are Short, so more than 32767 files raise an overflow error.
    ''' </summary>
    Private Sub StartBelDoku(TableName As String)
        Dim RS As New Recordset
        Dim ID As String
        Dim Count As Short, CountMissing As Short
        '
        lisDateien.Items.Clear()
        ID = Dir(PathNameLong(texOrdner.Text) & "*.*")
        While ID <> ""
            Count += 1
            DBOpenADODBRecordSet(False, GloADOConn, RS, "SELECT * FROM " & TableName & " WHERE Anlage='" & Replace(ID, "'", "''") & "';", False)
            If RS.RecordCount = 0 Then
                CountMissing += 1
                lisDateien.Items.Add(ID)
            End If
            RS.Close()
            ID = Dir()
        End While
        laGesamt.Text = CStr(Count)
        laOhne.Text = CStr(CountMissing)
    End Sub
    Private Sub btnFilename_Click(sender As Object, e As EventArgs) Handles btnFilename.Click
        OpenFileDialog1.Title = Text
        OpenFileDialog1.InitialDirectory = PathNameLong(texOrdner.Text)
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim FN As String = OpenFileDialog1.FileName
        If FN <> "" Then
            ' The chosen file only marks a folder: its directory, in PathNameShort form, replaces
            ' the folder of the checked kind, and SetProperties then rescans it.
            Dim FNS As String = PathNameShort(PathName(FN))
            If radBelege.Checked Then OrdnerBelege = FNS
            If radDokumente.Checked Then OrdnerDokumente = FNS

            If radBilder.Checked Then OrdnerBilder = FNS
            SetProperties()
        End If
    End Sub
    Private Sub myCL_MyClick() Handles myCL.MyClick
        Close()
    End Sub
    Private Sub myOK_MyClick() Handles myOK.MyClick
        ' All three folders are written, including the two not shown in this session.
        OptionPut("Ordner_Belege", OrdnerBelege)
        OptionPut("Ordner_Bilder", OrdnerBilder)
        OptionPut("Ordner_Dokumente", OrdnerDokumente)
        Close()
    End Sub
    Private Sub texBildordner_TextChanged(sender As Object, e As EventArgs) Handles texOrdner.TextChanged
        ' Writing the text back raises TextChanged again. The checked radio button decides which
        ' folder field gets the value. Mono raises TextChanged even for Nothing on an empty box
        ' (Replace gives Nothing for ""), so the text is written back only when it changes.
        If PathNameShort(texOrdner.Text) <> texOrdner.Text Then texOrdner.Text = PathNameShort(texOrdner.Text)
        ' Only the field of the checked kind follows the box; the other two keep their values.
        If radBelege.Checked Then OrdnerBelege = texOrdner.Text
        If radBilder.Checked Then OrdnerBilder = texOrdner.Text
        If radDokumente.Checked Then OrdnerDokumente = texOrdner.Text
    End Sub
#End Region
End Class
