''' <summary>
''' Shows a yearly cash-book grid with one row per position, a first value column and twelve monthly
''' sums, and can chart the selected rows. Callers use Start, which reads the positions and sums
''' from the database into PosiName and PosiSum and then calls Show. Show raises Load, which builds
''' the grid rows from those arrays, restores the checkbox settings and fills the grid. The two
''' checkboxes only re-render the stored sums: one flips their sign and the other switches which
''' cells are coloured red. FormClosing saves the window position and both checkbox states for the
''' next Load.
''' </summary>
Public Class frmKB_Jahresübersicht
    ''' <summary>
    ''' Row count set by Start; PosiName and PosiSum use row indexes 1 to this count, and row index
    ''' 0 is left unused.
    ''' </summary>
    Private PosiCount As Object
    Private PosiName() As String
    ''' <summary>
    ''' The first index is the column: 0 holds the first-query value divided by 12, and 1 to 12 hold
    ''' the monthly sums. Grid column = first index + 1.
    ''' </summary>
    Private PosiSum(,) As Decimal

    Private Sub myCL_MyClick() Handles MyCL.MyClick
        Me.Close()
    End Sub

    Private Sub frmKB_Jahresübersicht_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        '*** ESC ***
        If Asc(e.KeyChar) = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub frmKB_Jahresübersicht_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' These values are read back by OptionGetLocation and OptionGet in Load.
        OptionPutLocation(Me, "")

        OptionPut("KB_JÜ_Minus", checkMinus.Checked)
        OptionPut("KB_JÜ_Rot", checkRot.Checked)
    End Sub

    ''' <summary>
    ''' Load runs only after Start has filled the arrays, because Start calls Show as its last step.
    ''' </summary>
    Private Sub frmKB_Jahresübersicht_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim mPos As Short
        Dim mAbschnitt As Short

        SetHelpTopic(Me, "MenuKBuch_Jahresübersicht")

        '*** Schrift einrichten ***
        SetControlFont(Me)

        OptionGetLocation(Me, "")

        '*** Titel setzen ***
        Me.Text = "Übersicht für das Jahr " & GloKBAbschnittName()

        '*** FontDef ***
        dgridInfo.Font = GloFontRegular

        '*** Grid füllen und einfärben ***
        For mAbschnitt = 1 To PosiCount
            dgridInfo.Rows.Add()
            dgridInfo(0, mAbschnitt - 1).Value = PosiName(mAbschnitt)
            ' The first character marks the row kind. Start rebuilds "#" rows as totals of the
            ' rows above them.
            If Strings.Left(PosiName(mAbschnitt), 1) = "#" Then
                dgridInfo.Rows(mAbschnitt - 1).DefaultCellStyle.BackColor = Color.Yellow
            End If
            If Strings.Left(PosiName(mAbschnitt), 1) = "." Then
                dgridInfo.Rows(mAbschnitt - 1).DefaultCellStyle.BackColor = Color.LightGray
            End If
            If Strings.Left(PosiName(mAbschnitt), 1) = "/" Then
                dgridInfo.Rows(mAbschnitt - 1).DefaultCellStyle.BackColor = Color.LightGreen
            End If
        Next

        '*** Alignement ***
        For mPos = 0 To 12
            dgridInfo.Columns(mPos + 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next

        '*** Defaults setzen ***
        checkMinus.Checked = (OptionGet("KB_JÜ_Minus") = "True")
        checkRot.Checked = (OptionGet("KB_JÜ_Rot") = "True")

        '*** Grid füllen ***
        GridSetValues()
        GridSetForeColor()
    End Sub
    Private Sub GridSetValues()
        Dim fak As Short = 1
        Dim mAbschnitt As Object, mPos As Integer

        '*** Vorzeichen Faktor setzen ***
        If checkMinus.Checked Then fak = -1

        '*** Grid kontinuierlich ausfüllen ***
        For mAbschnitt = 1 To PosiCount
            For mPos = 0 To 12
                ' Zero sums leave the cell empty. With the minus box checked, 250 is shown as
                ' -250.
                If PosiSum(mPos, mAbschnitt) <> 0 Then
                    dgridInfo(mPos + 1, mAbschnitt - 1).Value = PosiSum(mPos, mAbschnitt) * fak
                End If
            Next
        Next
    End Sub
    Private Sub GridSetForeColor()
        Dim mAbschnitt As Object, mPos As Integer
        Dim mStyle As DataGridViewCellStyle

        For mAbschnitt = 1 To PosiCount
            For mPos = 0 To 12
                mStyle = dgridInfo(mPos + 1, mAbschnitt - 1).Style

                If checkRot.Checked Then
                    ' Each cell is compared with its row's column-0 value. With a baseline of 100
                    ' and a month of 150, the cell is red only while checkRot is checked, and 80
                    ' is red only while it is unchecked. Column 0 never turns red because it
                    ' equals itself.
                    If PosiSum(mPos, mAbschnitt) > PosiSum(0, mAbschnitt) Then
                        mStyle.ForeColor = Color.Red
                    Else
                        mStyle.ForeColor = SystemColors.ControlText
                    End If
                Else
                    If PosiSum(mPos, mAbschnitt) < PosiSum(0, mAbschnitt) Then
                        mStyle.ForeColor = Color.Red
                    Else
                        mStyle.ForeColor = SystemColors.ControlText
                    End If
                End If
                mStyle = Nothing
            Next
        Next
    End Sub
    Private Sub btnGrafik_Click(sender As System.Object, e As System.EventArgs) Handles btnGraf.Click
        Dim mPos, mGraf As Short
        Dim mZeile As Short
        Dim mPointsCount, mSpaltenCount As Short

        myfrmGrafik = New frm_Grafik
        myfrmGrafik.Show()
        myfrmGrafik.MyTitleSet = Me.Text

        '*** Daten aufblasen ***
        mPointsCount = dgridInfo.SelectedRows.Count
        mSpaltenCount = dgridInfo.Columns.Count

        ' Column 0 holds the names, so one fewer value column is passed.
        myfrmGrafik.MyPointsCountSet(mPointsCount, mSpaltenCount - 1)

        For mPos = 1 To mSpaltenCount - 1
            myfrmGrafik.MyLabelSet(mPos) = dgridInfo.Columns(mPos).HeaderText

            For mGraf = 0 To mPointsCount - 1
                mZeile = dgridInfo.SelectedRows(mGraf).Index
                myfrmGrafik.MyLegendSet(mGraf + 1) = "" & dgridInfo(0, mZeile).Value
                ' DBNull cells are plotted as 0, and other values are rounded to an Integer by
                ' CInt.
                If dgridInfo(mPos, mZeile).Value Is DBNull.Value Then
                    myfrmGrafik.MyPointSet(mGraf + 1, mPos) = 0
                Else
                    myfrmGrafik.MyPointSet(mGraf + 1, mPos) = CInt(dgridInfo(mPos, mZeile).Value)
                End If
            Next
        Next

        '*** Anzeigen ***
        myfrmGrafik.MyChartShow()
    End Sub

    Friend Sub Start()
        Dim mPos, mAbschnitt As Short
        Dim mQuery As String
        Dim mRecDetail As New ADODB.Recordset
        Dim mRecSum As New ADODB.Recordset

        '
        '*** Alle Positionen sammeln ***
        '
        mQuery = GetQueryHP(1)
        DBOpenADODBRecordSet(False, GloADOConn, mRecSum, mQuery, False)
        ' The second query is walked in the same row order, so row i of both queries must describe
        ' the same position.
        PosiCount = mRecSum.RecordCount
        ReDim PosiName(PosiCount)
        For mAbschnitt = 1 To PosiCount
            PosiName(mAbschnitt) = mRecSum.Fields(0).Value
            mRecSum.MoveNext()
        Next
        mRecSum.Close()
        '
        '*** Summen 
        '
        mQuery = GetQueryHP(0)
        DBOpenADODBRecordSet(False, GloADOConn, mRecSum, mQuery, False)
        ReDim PosiSum(12, PosiCount)
        For mAbschnitt = 1 To PosiCount
            'Summe vom Jahr anzeigen!!!
            If mRecSum.Fields(3).Value IsNot DBNull.Value Then
                ' For example, 1200 becomes 100, which is the baseline GridSetForeColor compares
                ' against.
                PosiSum(0, mAbschnitt) = mRecSum.Fields(3).Value / 12
            End If
            mRecSum.MoveNext()
        Next
        ' Rewind so the detail loop reads field 2 of the same rows again.
        mRecSum.MoveFirst()
        '
        '*** Details sammeln 
        '
        For mAbschnitt = 1 To PosiCount
            For mPos = 1 To 12
                ' Runs one query per row and month, so 12 per row, filtered by the row's field-2
                ' value and the current Abschnitt.
                mQuery = "SELECT SUM(Betrag) FROM Kassenbuch" _
                    & " WHERE [Position]=" & mRecSum.Fields(2).Value _
                    & " AND MONTH(Datum)=" & mPos _
                    & " AND Abschnitt=" & GloKBAbschnitt
                DBOpenADODBRecordSet(False, GloADOConn, mRecDetail, mQuery, False)
                If mRecDetail.Fields(0).Value Is DBNull.Value Then
                    PosiSum(mPos, mAbschnitt) = 0
                Else
                    PosiSum(mPos, mAbschnitt) = mRecDetail.Fields(0).Value
                End If
                mRecDetail.Close()
            Next
            '*** Next Abschnitt ***
            mRecSum.MoveNext()
        Next
        mRecSum.Close()
        '
        '*** Hauptpositionen überlagern ***
        '
        For mAbschnitt = 1 To PosiCount
            ' A "#N" row becomes the total of the N rows directly above it, across all 13 columns.
            ' For "#3" at row 5, rows 4, 3 and 2 are added. The walk stops early when it reaches
            ' row 1.
            If Strings.Left(PosiName(mAbschnitt), 1) = "#" Then
                Dim mPosiAnz As Short = Val(Mid(PosiName(mAbschnitt), 2))
                Dim mPosiLauf As Short = 1
                Dim mIndex As Short = mAbschnitt - 1

                'Berechnungsbereich löschen
                For mPos = 0 To 12
                    PosiSum(mPos, mAbschnitt) = 0
                Next

                'Positionen addieren 
                Do While mPosiLauf <= mPosiAnz And mIndex >= 1
                    'Achtung Eventuelle Sonderzeilen ignorieren
                    If HPlanSonderzeile(PosiName(mIndex), True) Then
                        mPosiAnz = mPosiAnz + 1
                    Else
                        For mPos = 0 To 12
                            PosiSum(mPos, mAbschnitt) += PosiSum(mPos, mIndex)
                        Next
                    End If
                    '*** Nexts ***
                    mPosiLauf = mPosiLauf + 1
                    mIndex = mIndex - 1
                Loop
            End If
        Next
        '
        '*** Show ***
        '
        Me.Show()
    End Sub

    Private Sub checkRot_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles checkRot.CheckedChanged
        ' Only the colours depend on this box, so the values are not rewritten.
        GridSetForeColor()
    End Sub
    Private Sub checkMinus_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles checkMinus.CheckedChanged
        ' Cells are rewritten with the new sign. The colours are unaffected because they compare
        ' the unsigned sums.
        GridSetValues()
    End Sub
End Class
