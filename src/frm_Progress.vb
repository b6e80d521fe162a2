''' <summary>
''' Shows a log of status lines above a percentage progress bar. Callers set MyProgSteps to the
''' expected number of steps, call MyProgAdd once per step and set MyFertig at the end. Each MyText
''' value is appended as a line, and the list scrolls so the newest line stays in view.
''' </summary>
Public Class frm_Progress
    Private MyFont As Font
    Private ProgSteps As Single
    Private ProgValue As Single
    Private RowsVisible As Integer = 0

    Friend WriteOnly Property MyText() As String
        Set(ByVal Value As String)
            ProgBar.Visible = True
            If Value = Nothing Then Value = ""
            Dim sign As String = ""
            If Value <> "" Then sign = Strings.Left(Value, 1)
            ' A line starting with "=" or "-" is cut to 40 characters and padded on both sides
            ' with that sign; "=Ende" (5 characters) gets 22 - CInt(2.5) = 20 signs on each side,
            ' as CInt rounds 2.5 to 2.
            If sign = "=" Or sign = "-" Then
                ' wenn erstes Zeichen bestimmtes Zeichen, dann zentrieren
                Value = Strings.Left(Value, 40)
                Dim Cent As String = StrDup(22 - CInt(Len(Value) / 2), sign)
                Me.listAction.Items.Add(Cent + Value + Cent)
            Else
                ' sonst links jusieren
                Me.listAction.Items.Add(Value)
            End If
            ' wieviele Zeilen im Fenster passen:
            If Me.listAction.Items.Count > RowsVisible Then Me.listAction.TopIndex = Me.listAction.Items.Count - RowsVisible

        End Set
    End Property
    Friend WriteOnly Property MyFertig() As Boolean
        Set(ByVal Value As Boolean)
            laFertig.Visible = Value
            ProgBar.Value = 100
        End Set
    End Property
    Friend WriteOnly Property MyProgSteps() As Single
        Set(ByVal Value As Single)
            ProgSteps = Value
            ProgValue = 0
            ProgBar.Value = 0
            ProgBar.Visible = True
        End Set
    End Property
    Friend Sub MyProgAdd()
        ' Each step adds 100/ProgSteps percent, for example 12.5 for 8 steps; the clamp keeps
        ' rounding overshoot within the bar's 100, and DoEvents lets the bar repaint during the
        ' caller's loop.
        ProgValue += 100 / ProgSteps
        If ProgValue > 100 Then ProgValue = 100
        ProgBar.Value = Int(ProgValue)
        Application.DoEvents()
    End Sub
    Private Sub myCancel_MyClick() Handles MyCL.MyClick
        Me.Close()
    End Sub
    Private Sub frm_Progress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Number of rows that fit in the list, used by MyText to keep the last line visible.
        RowsVisible = Me.listAction.ClientSize.Height / Me.listAction.ItemHeight
    End Sub

End Class
