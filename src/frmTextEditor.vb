''' <summary>
''' Text window of the program: Start shows a text and waits until the window is closed. Protocols
''' and data are shown read-only; list descriptions and memo fields can be edited there.
''' </summary>
Public Class frmTextEditor
    ''' <summary>
    ''' Shows EditText, editable only when ReadWrite is True, under the caption Titel ("" keeps
    ''' "Texteditor"). Only OK in an editable window hands the text back: EditText then holds it,
    ''' changed or not, and ReadWrite stays True. Otherwise ReadWrite comes back False and EditText
    ''' unchanged.
    ''' </summary>
    Friend Sub Start(ByRef ReadWrite As Boolean, ByRef EditText As String, ByVal Titel As String)
        If Titel <> "" Then Text = Titel
        teText.Text = EditText
        teText.ReadOnly = Not ReadWrite
        myOK.Visible = ReadWrite
        teText.Select(0, 0)

        Dim Antwort As DialogResult = ShowDialog()
        If ReadWrite And Antwort = DialogResult.OK Then
            EditText = teText.Text
        Else
            ReadWrite = False
        End If
        Dispose()
    End Sub

    Private Sub frmTextEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OptionGetLocation(Me, "")                                      ' Ort und Größe wieder herstellen
    End Sub

    Private Sub frmTextEditor_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        OptionPutLocation(Me, "")                                      ' Fensterposition sichern
    End Sub

    Private Sub myOK_MyClick() Handles myOK.MyClick
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Me.Close()
    End Sub
End Class
