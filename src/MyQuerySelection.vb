''' <summary>
''' Option selector that holds a reference value from 0 to 5 and shows the matching text in
''' laSelected. Setting MyTable picks the text set and enables ra4 and ra5 from global query
''' strings. MyRefValue or a click changes RefValue, and SetCheck then updates the checked buttons,
''' tooltips and label. Only user clicks raise MyRefChanged, which tells the host to re-read
''' MyRefValue. MyShape lays the buttons out horizontally or vertically and can place the label to
''' the right or below.
''' </summary>
Public Class MyQuerySelection
    ''' <summary>
    ''' Raised only from the click handlers, after RefValue and the display are updated; assigning
    ''' MyTable or MyRefValue in code does not raise it.
    ''' </summary>
    Friend Event MyRefChanged()
    Dim TableName As String = "Mitglieder"
    ''' <summary>
    ''' 0 and 1 both belong to ra1, and 2 to 5 belong to ra2 to ra5; the value indexes the six-entry
    ''' text arrays, so it must stay within 0 to 5.
    ''' </summary>
    Dim RefValue As Short = 1
    ''' <summary>
    ''' TexteKB is used only for table "Kassenbuch" and TexteDB for every other name, each indexed
    ''' by RefValue.
    ''' </summary>
    Dim TexteDB() As String = {"Alle", "Aktuelle", "Ehemalige", "Künftige", "Auswahl", "Favorit"}
    Dim TexteKB() As String = {"Alle Buchg", "Akt Abschn.", "Abs. rückw.", "Abs. vorw.", "Auswahl", "Favorit"}
    Dim Texte() As String = TexteDB
    Dim Shape As String = ""

    Public Property MyTable() As String
        Get
            Return TableName
        End Get
        Set(ByVal Name As String)
            TableName = Name
            ' Any name other than the four listed hides the control, but SetCheck still runs for
            ' it.
            Me.Visible = True
            Select Case TableName
                Case "Kassenbuch"
                    Texte = TexteKB
                    ' The two options are enabled only while the matching global query string for
                    ' this table is non-empty.
                    ra5.Enabled = (GloKBFvQuery <> "")
                    ra4.Enabled = (GloKBQuery <> "")
                Case "Mitglieder", "Notizen"
                    Texte = TexteDB
                    ra5.Enabled = (GloMiFvQuery <> "")
                    ra4.Enabled = (GloMiQuery <> "")
                Case "Gruppen"
                    Texte = TexteDB
                    ra5.Enabled = (GloGuFvQuery <> "")
                    ra4.Enabled = (GloGuQuery <> "")
                Case Else
                    Me.Visible = False
            End Select
            ' Reapplies the current RefValue so the checks, tooltips and label follow the new text
            ' set.
            SetCheck()
        End Set
    End Property

    Public Property MyShape() As String
        Get
            Return Shape
        End Get
        Set(ByVal name As String)
            Shape = name
            SetShape()
        End Set
    End Property

    Public ReadOnly Property MyText() As String
        Get
            Return laSelected.Text
        End Get
    End Property

    WriteOnly Property MyDisable() As Short
        Set(ByVal value As Short)
            ' -2 disables ra2, -3 disables ra3, and any other value enables both, so at most one
            ' of the two is off at a time.
            ra2.Enabled = (value <> -2)
            ra3.Enabled = (value <> -3)
        End Set
    End Property

    Property MyRefValue() As Short
        Get
            Return RefValue
        End Get
        Set(ByVal Wert As Short)
            RefValue = Wert
            ' Updates the display without raising MyRefChanged.
            SetCheck()
        End Set
    End Property

    Private Sub SetShape()
        ' The first letter sets the button positions, so "HR" and "HU" reuse the "H" layout and
        ' "VU" reuses the "V" layout.
        Select Case Strings.Left(Shape, 1)
            Case "H"
                ra2.Top = 0
                ra2.Left = 76
                ra1.Top = 0
                ra1.Left = 94
                ra3.Top = 0
                ra3.Left = 126
            Case "V"
                ra2.Top = 34
                ra2.Left = 0
                ra1.Top = 34
                ra1.Left = 18
                ra3.Top = 34
                ra3.Left = 50
        End Select

        ' The full name sets the size and label placement; "H" and "V" leave the label as it is,
        ' while "HR" starts the label at left 147, past ra3 at 126.
        Select Case Shape
            Case "H"
                Me.Width = 144
                Me.Height = 32
            Case "V"
                Me.Width = 75
                Me.Height = 64
            Case "HR"
                Me.Width = 200
                Me.Height = 32
                laSelected.Width = 200
                laSelected.Top = 5
                laSelected.Left = 147
                laSelected.TextAlign = ContentAlignment.MiddleLeft
            Case "HU"
                Me.Width = 144
                Me.Height = 54
                laSelected.Width = Me.Width
                laSelected.Top = 34
                laSelected.Left = 0
                laSelected.TextAlign = ContentAlignment.MiddleCenter
            Case "VU"
                Me.Width = 75
                Me.Height = 86
                laSelected.Width = Me.Width
                laSelected.Top = 66
                laSelected.Left = 0
                laSelected.TextAlign = ContentAlignment.MiddleCenter
        End Select
    End Sub
    Private Sub SetCheck()
        Select Case RefValue
            ' 0 only clears ra1 and 1 to 5 check the matching button; any other value changes
            ' nothing here.
            Case 0 : ra1.Checked = False
            Case 1 : ra1.Checked = True
            Case 2 : ra2.Checked = True
            Case 3 : ra3.Checked = True
            Case 4 : ra4.Checked = True
            Case 5 : ra5.Checked = True
        End Select
        SetToolTips()
        SetSelectedText()
    End Sub

    Private Sub AllClicks(ByVal sender As Object, ByVal e As System.EventArgs) Handles ra5.Click, ra4.Click, ra2.Click, ra3.Click
        ' While option 4 or 5 is current, any click on ra2 to ra5 falls back to 1; otherwise the
        ' last character of the sender's name gives the value, so "ra3" gives 3.
        If RefValue > 3 Then
            RefValue = 1
        Else
            RefValue = CShort(Strings.Right(sender.name, 1))
        End If
        SetCheck()
        Ra1Image()
        SetSelectedText()
        ' Choosing ra2 or ra3 re-enables the other one, which undoes a MyDisable.
        If sender.name = "ra2" Then ra3.Enabled = True
        If sender.name = "ra3" Then ra2.Enabled = True
        RaiseEvent MyRefChanged()
    End Sub

    Private Sub ra1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ra1.Click
        ' ra1 toggles between 0 and 1, and from 2 to 5 it always goes to 1; SetCheck is not
        ' called, so the button's own checked state is kept.
        If RefValue = 1 Then
            RefValue = 0
        Else
            RefValue = 1
        End If
        Ra1Image()
        SetSelectedText()
        ra2.Enabled = True
        ra3.Enabled = True
        RaiseEvent MyRefChanged()
    End Sub

    Private Sub ra1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ra1.CheckedChanged
        Ra1Image()
    End Sub

    Private Sub ra5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ra5.CheckedChanged
        ' A checked button gets image 4 and a yellow background, and an unchecked one gets image
        ' 3.
        If ra5.Checked Then
            ra5.ImageIndex = 4
            ra5.BackColor = Color.Yellow
        Else
            ra5.ImageIndex = 3
            ra5.BackColor = SystemColors.Control
        End If
    End Sub

    Private Sub ra4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ra4.CheckedChanged
        If ra4.Checked Then
            ra4.ImageIndex = 6
            ra4.BackColor = Color.Yellow
        Else
            ra4.ImageIndex = 5
            ra4.BackColor = SystemColors.Control
        End If
    End Sub

    Private Sub ra2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ra2.CheckedChanged
        If ra2.Checked Then
            ra2.ForeColor = Color.Red
        Else
            ra2.ForeColor = Color.Black
        End If
    End Sub

    Private Sub ra3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ra3.CheckedChanged
        If ra3.Checked Then
            ra3.ForeColor = Color.Red
        Else
            ra3.ForeColor = Color.Black
        End If
    End Sub

    Private Sub Ra1Image()
        ' Both ra1 values get a yellow background with image 0 or 2; when another option is
        ' current, ra1 shows image 1 on the normal background.
        Select Case RefValue
            Case 0
                ra1.ImageIndex = 0
                ra1.BackColor = Color.Yellow
            Case 1
                ra1.ImageIndex = 2
                ra1.BackColor = Color.Yellow
            Case Else
                ra1.ImageIndex = 1
                ra1.BackColor = SystemColors.Control
        End Select
    End Sub
    ' One ToolTip serves every call of SetToolTips; each call sets its texts again.
    Private ReadOnly mToolTip As New ToolTip()
    Private Sub SetToolTips()
        ' Picks the text set from TableName the same way as SetSelectedText.
        Dim Txt() As String = If(TableName = "Kassenbuch", TexteKB, TexteDB)
        mToolTip.SetToolTip(ra2, Txt(2))
        mToolTip.SetToolTip(ra3, Txt(3))
        mToolTip.SetToolTip(ra4, Txt(4))
        mToolTip.SetToolTip(ra5, Txt(5))
        ' ra1's tip changes only while ra1 holds the value, so otherwise it keeps its last text.
        If RefValue < 2 Then
            If RefValue = 0 Then
                mToolTip.SetToolTip(ra1, Txt(0))
            Else
                mToolTip.SetToolTip(ra1, Txt(1))
            End If
        End If
    End Sub
    Private Sub SetSelectedText()
        ' Indexes with RefValue directly, so a value outside 0 to 5 would fail here.
        If TableName = "Kassenbuch" Then
            laSelected.Text = TexteKB(RefValue)
        Else
            laSelected.Text = TexteDB(RefValue)
        End If
    End Sub

End Class
