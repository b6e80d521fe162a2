' Fills a combo box with the installed printers, preselects the default printer, and passes each
' selection to SetDefaultPrinter, showing an error box if that call returns False.
Imports System.Drawing.Printing

Public Class frmDatei_Printer

    Private printDoc As New System.Drawing.Printing.PrintDocument

    Private Sub frmDatei_Printer_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        For Each strPrinter As String In PrinterSettings.InstalledPrinters
            comboPrinter.Items.Add(strPrinter)
        Next


        ' When this name is in the list, setting it fires SelectedIndexChanged, so loading the
        ' form already calls WindowsStandardDrucker with the current default.
        comboPrinter.SelectedItem = printDoc.DefaultPageSettings.PrinterSettings.PrinterName


    End Sub

    Private Sub comboPrinter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboPrinter.SelectedIndexChanged

        ' Index -1 means no entry is selected, so nothing is passed on.
        If comboPrinter.SelectedIndex <> -1 Then

            WindowsStandardDrucker(comboPrinter.Text)

        End If


    End Sub

    Public Sub WindowsStandardDrucker(ByVal DName As String)

        If DName = "" Then Exit Sub

        If SetDefaultPrinter(DName) = False Then MessageBox.Show("Zuordnung fehlgeschlagen", "Standarddrucker", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

    Private Sub myOK_MyClick() Handles MyOK.MyClick

        Me.Close()

    End Sub

End Class
