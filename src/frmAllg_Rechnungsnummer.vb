''' <summary>
''' Keeps a running invoice number in RNr, read from the stored "RechnungsNr" option as the number,
''' a space and a timestamp; the new-number button raises it, restart sets it to zero, and save
''' writes it back with the current time.
''' </summary>
Public Class frmAllg_Rechnungsnummer
    Dim RNr As Integer

    Private Sub frmAllg_Rechnungsnummer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        OptionPutLocation(Me, "")
    End Sub

    Private Sub frmAllg_Rechnungsnummer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim mValue As String = OptionGet("RechnungsNr")
        OptionGetLocation(Me, "")
        If mValue <> "" Then
            ' The first space splits the value: "42 " followed by a timestamp gives RNr 42 and the
            ' timestamp as the last date.
            Dim x As Short = InStr(mValue, " ")
            RNr = Val(Microsoft.VisualBasic.Left(mValue, x - 1))
            labLastNr.Text = RNr
            labLastDate.Text = Mid(mValue, x + 1)
        End If
    End Sub


    Private Sub btnNewNr_Click(sender As Object, e As EventArgs) Handles btnNewNr.Click
        RNr += 1
        labAktNr.Text = Str(RNr)
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        OptionPut("RechnungsNr", LTrim(Str(RNr)) & " " & Format(Now, "dd.MM.yyyy HH:mm"))
    End Sub

    Private Sub myCancel_MyClick() Handles MyCancel.MyClick
        Close()
    End Sub

    Private Sub btnNeuStart_Click(sender As Object, e As EventArgs) Handles btnNeuStart.Click
        ' No label is refreshed here, and nothing is stored until btnSave is clicked.
        RNr = 0
    End Sub
End Class
