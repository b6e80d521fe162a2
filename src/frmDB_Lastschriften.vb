' Filling MyEinzugsparameter and selecting a row in it loads MyEinzugsdaten for that row's ID, and
' its cancel event closes the form. OptionGetLocation runs on load and OptionPutLocation on
' closing.
Imports System.ComponentModel

Public Class frmDB_Lastschriften
    Private Sub frmDB_Lastschriften_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call OptionGetLocation(Me, "")

        ' The parameter grid is filled first, because ShowEinzüge reads its selected MyRowID.
        MyEinzugsparameter.MyGridFill()
        ShowEinzüge()

    End Sub

    Private Sub frmDB_Lastschriften_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing

        Call OptionPutLocation(Me, "")

    End Sub

    Private Sub MyEinzugsparameter_MyCancelClicked() Handles MyEinzugsparameter.MyCancelClicked

        Close()

    End Sub

    Private Sub MyEinzugsparameter_MyRowSelected() Handles MyEinzugsparameter.MyRowSelected

        ShowEinzüge()

    End Sub

    Private Sub ShowEinzüge()

        Dim EinzugsParamID As Integer = MyEinzugsparameter.MyRowID

        ' An ID of zero or less leaves the detail grid unchanged, still showing its earlier rows.
        If EinzugsParamID > 0 Then
            MyEinzugsdaten.MyRowID = EinzugsParamID
            MyEinzugsdaten.MyGridFill()
        End If
    End Sub


End Class
