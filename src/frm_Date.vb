''' <summary>
''' Month-calendar dialog. Picking a date stores the selection's end date as text in MyDate, returns
''' OK and closes. SetMyDate preloads any non-empty value into MyDate and the calendar.
''' </summary>
Public Class frm_Date
    Friend MyDate As String

    Private Sub MonthCalendar1_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        MyDate = CStr(DateValue(CStr(e.End)))
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Friend WriteOnly Property SetMyDate() As String
        Set(ByVal value As String)
            If value <> "" Then
                MyDate = value
                MonthCalendar1.SetDate(CDate(value))
            End If
        End Set
    End Property
End Class
