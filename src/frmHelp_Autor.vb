''' <summary>
''' Shows author contact details: Start fills the link and mail labels from Decrypt and the info
''' label from GloInfo, while Load sets their icons from ImageList1. Clicking a label or its icon
''' passes a web or mailto address to SendLink, and Escape or the myCL MyClick event closes the
''' form.
''' </summary>
Public Class frmHelp_Autor

    Private Sub frmHelp_Autor_Load( _
             ByVal sender As Object, _
             ByVal e As System.EventArgs) _
             Handles MyBase.Load
        picLink.Image = ImageList1.Images(0)
        picMail.Image = ImageList1.Images(1)

    End Sub


    Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' KeyPress delivers characters, so the character code is compared with the Keys.Escape
        ' value (27).
        If Asc(e.KeyChar) = System.Windows.Forms.Keys.Escape Then Me.Close()
    End Sub

    Public Sub Start(ByVal ProgNummer As Short)

        laLink.Text = Decrypt("8VQ2MIXeTJ6m8iyzodcDIioSfvIJMS6vAmSUem+B/UETnFalLRobybS74I/FTlGHuqvakMAT/DMYBr5BS5KW+cKDSjXRn6Gc")
        laMail.Text = Decrypt("")
        Label1.Text = GloInfo

    End Sub


    Private Sub laMail_Click1( _
            ByVal sender As Object, _
                ByVal e As System.EventArgs) _
            Handles laMail.Click, picMail.Click

        Call SendLink("mailto:" & Me.laMail.Text & "?Subject=" & Application.ProductName & " " & Application.ProductVersion)
    End Sub

    Private Sub laLink_Click1( _
            ByVal sender As Object, _
                ByVal e As System.EventArgs) _
            Handles laLink.Click, picLink.Click

        Call SendLink(laLink.Text)
    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Me.Close()
    End Sub

End Class
