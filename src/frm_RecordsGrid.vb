Imports System.ComponentModel

''' <summary>
''' Window with one grid for a whole table: callers set MyGridRecord.MyTableName (Logbuch,
''' Notizen, AnlMitglieder, AnlKassenbuch, EMailsLog, GAUDEAM or an external table) before Show.
''' frmDB_Lastschriften is its two-grid sibling.
''' </summary>
Public Class frm_RecordsGrid
    Private Sub frm_RecordsGrid_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call OptionGetLocation(Me, "")

        Text = MyGridRecord.MyTableName
        MyGridRecord.MyGridFill()

    End Sub

    Private Sub frm_RecordsGrid_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing

        Call OptionPutLocation(Me, "")

    End Sub

    Private Sub MyGridRecord_MyCancelClicked() Handles MyGridRecord.MyCancelClicked

        Close()

    End Sub

End Class
