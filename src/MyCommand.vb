''' <summary>
''' Wraps Button1 so a host form sees one MyClick event, raised by a click, or by Enter when Grafik
''' is "OK" or by Escape when it is "CL". Grafik picks a graphic mode: "OK" and "CL" use image
''' indexes 0 and 2 at rest and 1 and 3 while the mouse is down, while an empty value shows the
''' MyText caption instead. Graf and BtnText hold the state shared by all these handlers.
''' </summary>
Public Class MyCommand
    Dim Graf As String
    Dim BtnText As String
    Friend Event MyClick()

    Public Property Grafik() As String
        Get
            Return Graf
        End Get
        Set(ByVal value As String)
            Graf = value
            ' An empty value clears the image and brings back the caption kept in BtnText.
            If Graf = "" Then
                Button1.Image = Nothing
                Button1.Text = BtnText
            Else
                ' A non-empty value other than "OK" or "CL" keeps the current index but still
                ' blanks the text.
                If Graf = "OK" Then Button1.ImageIndex = 0
                If Graf = "CL" Then Button1.ImageIndex = 2
                Button1.Text = ""
            End If
        End Set
    End Property
    Public Property MyText() As String
        Get
            Return BtnText
        End Get
        Set(ByVal value As String)
            BtnText = value
            ' This writes straight to the button, so the caption shows even while Grafik is set.
            Button1.Text = BtnText
        End Set
    End Property
    Private Sub Button1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseDown
        ' Swaps to the pressed index, and MouseUp restores the resting one.
        If Graf = "OK" Then Button1.ImageIndex = 1
        If Graf = "CL" Then Button1.ImageIndex = 3
    End Sub
    Private Sub Button1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseUp
        If Graf = "OK" Then Button1.ImageIndex = 0
        If Graf = "CL" Then Button1.ImageIndex = 2
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        RaiseEvent MyClick()
    End Sub

    Private Sub MyCommand_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim oToolTip As New ToolTip
        Dim sTxt As String = ""
        ' The tooltip is read only once, at load, so Grafik has to be set before Load for it to
        ' match; any other value gets an empty tip.
        If Graf = "OK" Then sTxt = "Änderungen speichern"
        If Graf = "CL" Then sTxt = "Fenster schließen"
        oToolTip.SetToolTip(Button1, sTxt)
    End Sub

    Public Overrides Property BackgroundImage() As System.Drawing.Image
        Get
            BackgroundImage = Button1.BackgroundImage
        End Get
        Set(ByVal value As System.Drawing.Image)
            Button1.BackgroundImage = value
        End Set
    End Property

    Private Sub Button1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Button1.KeyPress
        ' Key 13 is Enter and 27 is Escape, so each mode answers only its own key.
        If Graf = "OK" And AscW(e.KeyChar) = 13 Then RaiseEvent MyClick()
        If Graf = "CL" And AscW(e.KeyChar) = 27 Then RaiseEvent MyClick()
    End Sub
End Class
