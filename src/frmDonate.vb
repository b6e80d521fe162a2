''' <summary>
''' Donation form that, when loaded, shows the tail of GloInfo and registers a help topic, passes a
''' fixed PayPal URL to SendLink on click, and closes on myCL's MyClick.
''' </summary>
Public Class frmDonate

  Private Sub btnPayPal_Click(sender As System.Object, e As System.EventArgs) Handles btnPayPal.Click
    SendLink("https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID")
  End Sub

  Private Sub frmDonate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    StartPosition = FormStartPosition.CenterScreen

    ' Right keeps the last 27 characters, returns the whole string when it is shorter, and returns
    ' an empty string for Nothing.
    labIBAN.Text = Microsoft.VisualBasic.Right(GloInfo, 27)
    SetHelpTopic(Me, "MenuSpenden")
  End Sub

  Private Sub myCl_MyClick() Handles myCL.MyClick
    Me.Close()
  End Sub

End Class
