''' <summary>
''' Edits the pen width and colour of a print line whose settings arrive in the form's Tag as a
''' semicolon-separated string. On load the string is split into fields, and the width up-down and
''' colour dialog change those fields and repaint a preview line. OK rebuilds the string in a fixed
''' key order, writes it back to Tag and returns OK. Cancel leaves Tag unchanged, and fields the
''' form does not edit are passed back as they came in.
''' </summary>
Public Class frmDruck_LineProps
    Inherits System.Windows.Forms.Form

    Private pen As New Pen(Color.Black, 3)
    Private Objekt, FName, Conte As String
    Private FBold, FItal, FLine, FSOut As Boolean
    Private falig, FColr, PColr As Integer
    Private FSize, PWidt As Single

    Private Sub LineProps_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call SetHelpTopic(Me, "Druck Linie")

        Call LabPicTagsToVar(CStr(Tag), Objekt, FName, falig, FSize, FBold, FItal, FLine, FSOut, FColr, PWidt, PColr, Conte)

        ' Setting Value raises ValueChanged, which repaints the preview; a width outside the
        ' control's Minimum/Maximum makes this assignment throw.
        updownPen.Value = CDec(PWidt)
    End Sub

    Private Sub updownPen_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles updownPen.ValueChanged
        PWidt = CSng(updownPen.Value)

        picGrafik.Invalidate()
    End Sub

    Public Sub mybCancel_Click() Handles mybCancel.MyClick
        pen.Dispose()
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Public Sub mybOK_Click() Handles mybOK.MyClick
        Dim strLab As String = Objekt

        strLab = Objekt
        ' Each field is appended as ";Key=value" after the object part; CStr uses the current
        ' culture, so a width of 1.5 may be written as "1,5".
        strLab &= ";FName=" & FName
        strLab &= ";FAlig=" & CStr(falig)
        strLab &= ";FSize=" & CStr(FSize)
        strLab &= ";FBold=" & CStr(FBold)
        strLab &= ";FItal=" & CStr(FItal)
        strLab &= ";FLine=" & CStr(FLine)
        strLab &= ";FSOut=" & CStr(FSOut)
        strLab &= ";FColr=" & CStr(FColr)
        strLab &= ";PWidt=" & CStr(PWidt)
        strLab &= ";PColr=" & CStr(PColr)
        strLab &= ";Conte=" & Conte

        Tag = strLab
        pen.Dispose()
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnColorRand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnColorRand.Click
        If Not (ColorDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            Return
        End If

        ' Stored as an ARGB integer so the Paint handler can rebuild it with Color.FromArgb.
        PColr = ColorDialog1.Color.ToArgb

        picGrafik.Invalidate()
    End Sub

    Private Sub picGrafik_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) _
            Handles picGrafik.Paint
        pen.Color = Color.FromArgb(PColr)
        pen.Width = PWidt
        ' The line is centred on y=4, so widths above 8 lose their upper part to clipping.
        e.Graphics.DrawLine(pen, 0, 4, picGrafik.Width, 4)
    End Sub

    Private Sub frmDruck_LineProps_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
            Handles Me.FormClosed
        pen.Dispose()
    End Sub
End Class
