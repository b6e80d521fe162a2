''' <summary>
''' Start-up notice that uses the stored "Version" setting to tell a first start from a start after
''' an update. An empty setting shows the sample-database text, and any stored value shows the
''' update-check text. When the form closes, the current product version is saved. The myCL click
''' event closes the form.
''' </summary>
Public Class frm_StartFirst
    Private ErrorOccured As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Me.Close()
    End Sub

    Private Sub frm_StartFirst_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        If GetSetting(Application.ProductName, "Parameter", "Version", "") = "" Then
            Me.Text = "Erster Programmstart"
            laText1.Text = "Vermutlich starten Sie das Programm zum ersten Mal."
            laText2.Text = "Es wird die Beispieldatenbank geöffnet," & vbCrLf &
                           "mit der Sie die Funktionen des  Programms" & vbCrLf &
                           "ausprobieren können."
        Else
            Me.Text = "Neue Version installiert"
            laText1.Text = "Das Programm prüft automatisch auf Updates."
            laText2.Text = "Dazu wird einmal pro Woche versucht, eine" & vbCrLf &
                           "Verbindung zur Homepage herzustellen."
        End If

    End Sub

    Private Sub frm_StartFirst_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' The saved value is non-empty from then on, so later starts show the update text.
        SaveSetting(Application.ProductName, "Parameter", "Version", Application.ProductVersion)
    End Sub

End Class
