''' <summary>
''' Shows the program name, version, executable file date and startup folder on load, and registers
''' the MenuHilfe help topic. A system-information handler starts winmsd.exe from the Windows system
''' folder if it exists, and myCL's MyClick closes the form.
''' </summary>
Public Class frmHelp_ProgInfo

    Private Sub frmHelp_Sysinfo_Load( _
            ByVal sender As Object, _
                ByVal e As System.EventArgs) _
            Handles MyBase.Load

        SetHelpTopic(Me, "MenuHilfe")
        laName.Text = Application.ProductName
        laVersion.Text = Application.ProductVersion
        laDate.Text = FileDateTime(Application.ExecutablePath).ToShortDateString
        laPath.Text = Application.StartupPath
    End Sub

    Private Sub btnSysteminformation_Click( _
            ByVal sender As Object, _
                ByVal e As System.EventArgs)
        Dim WinMsdPath As String = Environment.GetFolderPath( _
         Environment.SpecialFolder.System)
        WinMsdPath &= "\winmsd.exe"
        ' Dir returns an empty string when the file is missing, so the user sees a message instead
        ' of a failed Shell call.
        If Dir(WinMsdPath) = "" Then
            MessageBox.Show( _
             "WINMSD.EXE ist nicht installiert.", _
             "Systeminformation", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Else
            Shell(WinMsdPath)
        End If
    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Me.Close()
    End Sub


End Class
