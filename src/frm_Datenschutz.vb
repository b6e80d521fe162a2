''' <summary>
''' Datenschutzhinweise of the program (Hilfe > Datenschutzhinweise, frmRegistrieren): which data it
''' keeps where and what leaves the computer.
''' </summary>
Public Class frm_Datenschutz

    Private Sub frm_Datenschutz_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetControlFont(Me)                                             ' Standard-Font setzen
        teHinweise.Select(0, 0)
    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Me.Close()
    End Sub

End Class
