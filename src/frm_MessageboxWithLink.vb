''' <summary>
''' Message for ADODB error 3706 (provider not found) in DBOpenMyADODBConn: the database driver for
''' Access files is missing, with a link to its download page.
''' </summary>
Public Class frm_MessageboxWithLink

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        LinkLabel1.LinkVisited = True
        Process.Start(LinkLabel1.Text)                                 ' Downloadseite aufrufen
    End Sub

    Private Sub myOK_MyClick() Handles myOK.MyClick
        Me.Close()
    End Sub

End Class
