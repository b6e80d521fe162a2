' Loads a semicolon-separated bank-statement CSV into a six-column grid, lets the user choose by
' dragging which grid columns hold the date, purpose and amount, and copies a selected row into
' the booking mask. ColumnMapping is the state shared by all handlers: dragging rewrites it,
' closing stores it as the option KB_CSV_ColOrder, and NewOrder reads it back after each import to
' restore display order, alignment and shading. Selecting one row with a nonzero numeric amount
' fills myfrmKB_Maske and enables its booking button.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.IO

Public Class frmKB_CSV
    ''' <summary>
    ''' Index is the logical field (0 date, 1 purpose, 2 amount); the value is the grid column index
    ''' holding it.
    ''' </summary>
    Dim ColumnMapping() As Short = {0, 1, 2}

    Private Sub btnRead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnRead.Click
        Dim Datei As String
        Dim einzelnesT As String ' Einzelner Wert
        Dim Zeile As String

        ' Code page 1252 (Windows Western European) is used so umlauts in the file decode
        ' correctly.
        Dim Enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)

        OpenFileDialog1.Title = "Excel einlesen (CSV-Datei)"
        OpenFileDialog1.Filter = "Datei (*.csv)|*.csv|Alle Dateien|*.*"

        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Datei = OpenFileDialog1.FileName
            Me.Text = Datei

            Using sR As New StreamReader(Datei, Enc)
                Zeile = sR.ReadLine()

                Dim A() As String
                Dim B As Short

                Do While Zeile IsNot Nothing
                    ' Lines of ten characters or fewer, such as blank lines, are skipped.
                    If Len(Zeile) > 10 Then
                        A = Split(Zeile, ";")

                        For B = 0 To UBound(A)
                            ' Quotes are stripped after splitting, so a semicolon inside a quoted
                            ' field still splits it.
                            A(B) = Replace(A(B), Chr(34), "")
                        Next
                        ' Fields beyond the six grid columns are dropped.
                        If UBound(A) >= dgridMT940.Columns.Count Then ReDim Preserve A(dgridMT940.Columns.Count - 1)
                        dgridMT940.Rows.Add(A)
                    End If


                    Zeile = sR.ReadLine()
                Loop

            End Using

            Dim i1 As Int16
            For Each R As DataGridViewRow In dgridMT940.Rows
                For i1 = 0 To 2
                    ' Tooltips go on grid columns 0 to 2 by index, not by the current mapping.
                    dgridMT940(i1, R.Index).ToolTipText = "1. Spalte: Datum" & vbNewLine & "2. Spalte: Verwendungszweck" & vbNewLine & "3. Spalte: Betrag"
                Next
            Next


            dgridMT940.ClearSelection()
            NewOrder()
            NewOrder()
            ' Each call re-reads the stored order, so repeated calls apply the same saved mapping
            ' again.
            NewOrder()


        End If

    End Sub

    Private Sub myCancel_MyClick() Handles myCancel.MyClick
        Me.Close()
    End Sub

    Private Sub dgridMT940_ColumnDisplayIndexChanged(sender As Object, e As Windows.Forms.DataGridViewColumnEventArgs) Handles dgridMT940.ColumnDisplayIndexChanged
        Dim i As Int16

        For i = 0 To dgridMT940.Columns.Count - 1
            Select Case dgridMT940.Columns(i).DisplayIndex
                ' A column at display position 0, 1 or 2 becomes that field's source. For example,
                ' dragging column 4 to the front makes ColumnMapping(0) = 4.
                Case 0 : ColumnMapping(0) = i : dgridMT940.Columns(i).HeaderText = Str(i)
                Case 1 : ColumnMapping(1) = i : dgridMT940.Columns(i).HeaderText = Str(i)
                Case 2 : ColumnMapping(2) = i : dgridMT940.Columns(i).HeaderText = Str(i)
                Case Else : dgridMT940.Columns(i).HeaderText = Str(i)
            End Select
        Next
    End Sub

    Private Sub frmKB_CSV_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        OptionPutLocation(Me, "")
        ' Str puts a leading space on positive numbers, so the mapping {2,0,1} is stored as " 2;
        ' 0; 1". NewOrder's Val reads this back as 2, 0, 1.
        OptionPut("KB_CSV_ColOrder", Str(ColumnMapping(0)) & ";" & Str(ColumnMapping(1)) & ";" & Str(ColumnMapping(2)))
    End Sub

    Private Sub frmKB_CSV_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        SetHelpTopic(Me, "KBuch CSV")

        dgridMT940.Font = GloFontRegular
        Dim myToolTip = New ToolTip

        OptionGetLocation(Me, "")
    End Sub


    Private Sub NewOrder()
        Dim ColOrder As String
        Dim ColumnStr(2) As String

        Dim i As Int16, ko As Int16

        ColOrder = OptionGet("KB_CSV_ColOrder")
        ' An empty option means nothing has been saved yet, so the current mapping is kept.
        If ColOrder <> "" Then
            ColumnStr = Split(ColOrder, ";")
            For i = 0 To 2
                ColumnMapping(i) = Val(ColumnStr(i))
            Next

            For i = 0 To 2
                ' Setting DisplayIndex raises ColumnDisplayIndexChanged, which rewrites
                ' ColumnMapping from the new display positions.
                dgridMT940.Columns(ColumnMapping(i)).DisplayIndex = i
            Next
        End If

        dgridMT940.Columns(ColumnMapping(0)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgridMT940.Columns(ColumnMapping(1)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        dgridMT940.Columns(ColumnMapping(2)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgridMT940.Columns(ColumnMapping(2)).DefaultCellStyle.Format = "c"
        ' This loop covers exactly six columns. Any column not in the mapping is shaded silver as
        ' unused.
        For i = 0 To 5
            Dim Dabei As Boolean = False
            For ko = 0 To 2
                If i = ColumnMapping(ko) Then Dabei = True
            Next
            If Dabei Then
                dgridMT940.Columns(i).DefaultCellStyle.BackColor = Color.White
            Else
                dgridMT940.Columns(i).DefaultCellStyle.BackColor = Color.Silver
            End If
        Next

    End Sub


    Private Sub dgridMT940_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgridMT940.SelectionChanged
        ' Only a single selected row is handled. Deselecting it at the end raises this event
        ' again, which then returns here.
        If dgridMT940.SelectedRows.Count <> 1 Then Return
        With dgridMT940.SelectedRows.Item(0)
            ' A header or text cell is not numeric, so that row is not copied.
            If IsNumeric(.Cells(ColumnMapping(2)).Value()) AndAlso CDbl(.Cells(ColumnMapping(2)).Value()) <> 0 Then

                Try
                    ' With Option Strict Off the cell text is converted at run time. A value that
                    ' is not a date lands in the Catch.
                    myfrmKB_Maske.dtpDatum.Value = .Cells(ColumnMapping(0)).Value()
                    myfrmKB_Maske.MyTexZweck.MyText = .Cells(ColumnMapping(1)).Value()
                    myfrmKB_Maske.MyTexBetrag.MyText = .Cells(ColumnMapping(2)).Value()

                    myfrmKB_Maske.btnBuchen.Enabled = True
                Catch ex As Exception
                    MessageBox.Show("Daten können nicht übernommen werden." & vbNewLine & vbNewLine & ex.Message, "Kontoauszug übernehmen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            End If
        End With
        ' The row is shaded to mark it as handled, then deselected.
        dgridMT940.SelectedRows.Item(0).DefaultCellStyle.BackColor = Color.Silver
        dgridMT940.Rows(dgridMT940.SelectedRows.Item(0).Index).Selected = False

    End Sub

End Class
