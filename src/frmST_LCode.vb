''' <summary>
''' Edits the stored country-code option. Load checks the radio button that matches the saved value,
''' and OK writes the checked button's code back before closing. Cancel and Escape close without
''' saving.
''' </summary>
Public Class frmST_LCode

    Private Sub frmST_LCode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        If (Asc(e.KeyChar) = Keys.Escape) Then Me.Close()

    End Sub

    Private Sub frmST_LCode_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim VALUE As String = OptionGet("Landescode")
        SetHelpTopic(Me, "MenuStamm_Landescode")

        If VALUE = "DE" Then radDE.Checked = True
        If VALUE = "CH" Then radCH.Checked = True
        If VALUE = "AT" Then radAT.Checked = True
    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Me.Close()
    End Sub

    Private Sub myOK_MyClick() Handles myOK.MyClick
        ' If no button is checked, SPTL keeps this initial value, and that value is stored.
        Dim SPTL As String = ""
        If radDE.Checked = True Then SPTL = "DE"
        If radCH.Checked = True Then SPTL = "CH"
        If radAT.Checked = True Then SPTL = "AT"
        OptionPut("Landescode", SPTL)
        Me.Close()
    End Sub

End Class
