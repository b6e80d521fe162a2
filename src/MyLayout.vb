''' <summary>
''' Provides a design surface with a grid where labels and picture boxes are placed, dragged,
''' resized, snapped to the grid and edited, and it converts them to and from semicolon-separated
''' strings. The labels are text and data fields; the picture boxes hold frames, images, QR codes
''' and lines. Each object keeps its settings in its Tag as a type code followed by Name=Value
''' pairs. SetTagToLabelProp and BildPaint turn that Tag into the object's appearance, and the
''' property dialogs edit it. Controls live in two arrays that start at index 1 and are named "La n"
''' or "Pi n", so every event handler recovers the array index from the sender's name. The Objekt
''' getter walks the visible objects one per call until it returns an empty string, while the setter
''' or a click on the surface creates new objects.
''' </summary>
Public Class MyLayout
    ''' <summary>
    ''' Grab point inside the control at the moment of a left mouse-down, shared by labels and
    ''' pictures; drags subtract it so the control stays under the same spot of the cursor.
    ''' </summary>
    Private XOffs, YOffs As Short
    ''' <summary>
    ''' Both arrays use indices 1 to UBound and element 0 is never filled; Nothing means no object
    ''' of that kind has been created yet or since the last Wipe.
    ''' </summary>
    Private labFeld() As Label
    Private picBild() As PictureBox
    ''' <summary>
    ''' When True, the Objekt getter returns pictures before labels.
    ''' </summary>
    Private PicObjFirst As Boolean
    ''' <summary>
    ''' Set by any label mouse move and cleared on label mouse-down, so a label mouse-up without
    ''' movement counts as a click that toggles selection.
    ''' </summary>
    Private MouseWasMoved As Boolean
    ''' <summary>
    ''' Grid spacing in pixels for drawing and snapping; 0 turns both off.
    ''' </summary>
    Private MyRaster As Short = 16
    ''' <summary>
    ''' Current tool code: clicks on the surface create this type, and "Delt" makes clicks on
    ''' objects offer deletion.
    ''' </summary>
    Private MyObjType As String
    Private MyObject As String
    ''' <summary>
    ''' Y positions of two solid horizontal marker lines drawn over the grid; a value of 0 or less
    ''' hides that line.
    ''' </summary>
    Private Line1 As Short
    Private Line2 As Short

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    Public Property ObjType() As String
        Get
            Return MyObjType
        End Get
        Set(ByVal value As String)
            MyObjType = value
        End Set
    End Property

    Public Property Raster() As Short
        Get
            Return MyRaster
        End Get
        Set(ByVal Value As Short)
            MyRaster = Value
            ' A negative spacing is clamped to 0, which disables grid and snapping; the invalidate
            ' redraws the grid at the new spacing.
            If MyRaster < 0 Then MyRaster = 0
            picCont.Invalidate()
        End Set
    End Property

    Public WriteOnly Property Bereich1() As Short
        Set(ByVal Value As Short)
            ' Only stored; the marker line appears on the next repaint of the surface.
            Line1 = Value
        End Set
    End Property

    Public WriteOnly Property Bereich2() As Short
        Set(ByVal Value As Short)
            Line2 = Value
        End Set
    End Property

    Public WriteOnly Property GetPicObjFirst() As Boolean
        Set(ByVal Value As Boolean)
            PicObjFirst = Value
        End Set
    End Property

    Public Property Objekt() As String
        Get
            ' Static counters keep the read position between calls, so repeated reads return
            ' successive objects; both restart at 1 once a read returns an empty string.
            Static LabNr As Short = 1
            Static PicNr As Short = 1
            Dim LLa, LPi As Short
            MyObject = ""
            ' UBound gives the highest used index; 0 for a missing array makes the skip loops and
            ' the branches below do nothing for that kind.
            If labFeld Is Nothing Then LLa = 0 Else LLa = UBound(labFeld)
            If picBild Is Nothing Then LPi = 0 Else LPi = UBound(picBild)
            ' Skips hidden (deleted) objects; OrElse stops before indexing past the end of the
            ' array.
            Do Until LabNr > LLa OrElse labFeld(LabNr).Visible
                LabNr += 1
            Loop
            Do Until PicNr > LPi OrElse picBild(PicNr).Visible
                PicNr += 1
            Loop
            ' All objects of one kind come before any of the other, and each read returns at most
            ' one object. Example with two labels and one picture, labels first: the reads give
            ' label 1, label 2, picture 1, then an empty string and a reset.
            If PicObjFirst Then
                If LPi >= PicNr Then
                    If picBild(PicNr).Visible Then
                        MyObject = AddToObjektPic(picBild(PicNr))
                    End If
                    PicNr += 1
                ElseIf LLa >= LabNr Then
                    MyObject = AddToObjektLab(labFeld(LabNr))
                    LabNr += 1
                End If
            Else
                If LLa >= LabNr Then
                    MyObject = AddToObjektLab(labFeld(LabNr))
                    LabNr += 1
                ElseIf LPi >= PicNr Then
                    If picBild(PicNr).Visible Then
                        MyObject = AddToObjektPic(picBild(PicNr))
                    End If
                    PicNr += 1
                End If
            End If
            If MyObject = "" Then
                LabNr = 1
                PicNr = 1
            End If
            Return MyObject
        End Get
        Set(ByVal Value As String)
            MyObject = Value
            ' An empty value only clears the stored string. Otherwise the value must have at least
            ' four characters; its type code picks a label for the four field and text types and a
            ' picture for all others. The position comes from the string, not from the 0,0 passed
            ' here.
            If MyObject <> "" Then
                Dim LoF As String = MyObject.Substring(0, 4)
                If LoF = "FFix" OrElse LoF = "FVar" OrElse LoF = "FSum" OrElse LoF = "Text" Then
                    CreateLabel(0, 0, MyObject)
                Else
                    CreatePicture(0, 0, MyObject)
                End If
            End If
        End Set
    End Property

    Private Function AddToObjektPic(ByVal P As PictureBox) As String
        Dim O As String = ""
        If P.Visible Then
            ' Builds the serialized form: the 4-character type code, then position and size, then
            ' the tag from character 6 on. That skips the type code and its semicolon, giving
            ' TYPE;OPosX=..;OPosY=..;OWidt=..;OHeig=..;FName=...;Conte=...
            O = Microsoft.VisualBasic.Left(CStr(P.Tag), 4)
            O &= ";OPosX=" & CStr(P.Left)
            O &= ";OPosY=" & CStr(P.Top)
            O &= ";OWidt=" & CStr(P.Width)
            O &= ";OHeig=" & CStr(P.Height)
            O &= ";" & Mid(CStr(P.Tag), 6)
        End If
        Return O
    End Function

    Private Function AddToObjektLab(ByVal L As Label) As String
        ' Same layout as the picture form; there is no visibility check here because the Objekt
        ' getter only passes labels its skip loop found visible.
        Return Microsoft.VisualBasic.Left(CStr(L.Tag), 4) & ";OPosX=" & CStr(L.Left) & ";OPosY=" & CStr(L.Top) & ";OWidt=" & CStr(L.Width) & ";OHeig=" & CStr(L.Height) & ";" & Mid(CStr(L.Tag), 6)
    End Function

    Public Function ObjektExist() As Boolean
        ' True as soon as either array exists, even when all of its objects have been hidden by
        ' deletion.
        If labFeld Is Nothing And picBild Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' The controls are disposed, which also removes them from picCont; dropping the arrays makes
    ''' the next object get index 1 again.
    ''' </summary>
    Public Sub Wipe()
        Dim MaxI, I As Short
        If labFeld IsNot Nothing Then
            MaxI = UBound(labFeld)
            ' Index 0 is skipped because it never holds a control.
            For I = 1 To MaxI
                labFeld(I).Dispose()
            Next I
            labFeld = Nothing
        End If
        If picBild IsNot Nothing Then
            MaxI = UBound(picBild)
            For I = 1 To MaxI
                picBild(I).Dispose()
            Next I
            picBild = Nothing
        End If
    End Sub

    Private Sub picCont_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picCont.MouseDown
        ' Creates a new object of the current tool type with its top-left corner at the click
        ' point; other codes, including "Delt", do nothing here. FVar and FSum fields are not
        ' created by a click, only through the Objekt setter.
        Select Case MyObjType
            Case "FFix", "Text"
                CreateLabel(e.X, e.Y, MyObjType)
            Case "RaRe", "BiQT", "BiQD"
                CreatePicture(e.X, e.Y, MyObjType)
            Case "LinH"
                CreatePicture(e.X, e.Y, MyObjType)
            Case "LinV"
                CreatePicture(e.X, e.Y, MyObjType)
        End Select
    End Sub

    ''' <summary>
    ''' Creates a label either from a bare type code shorter than 10 characters at X,Y with default
    ''' settings, or from a full serialized string, whose position and size replace X and Y.
    ''' </summary>
    Private Sub CreateLabel(ByVal X As Short, ByVal Y As Short, ByVal T As String)
        Dim MaxI, MaxB As Short
        Dim LoT, FtN, PkC As String
        Dim LoX, LoY, LoW, LoH As Short
        Dim LoU As Boolean
        If Len(T) < 10 Then
            Dim LoLaFeN As String = Me.Font.Name
            Dim LoLaFeS As Single = Me.Font.Size
            LoT = T : LoX = X : LoY = Y : LoW = 160 : PkC = Str(Color.Black.ToArgb)
            ' Default tag: the form's font, alignment 0, black text and pen, pen width 3 and empty
            ' content; the empty content makes SetTagToLabelProp fill in a placeholder text.
            FtN = LoT & ";FName=" & LoLaFeN & ";FAlig=0;FSize=" & LoLaFeS & ";FBold=False;FItal=False;FLine=False;FSOut=False;FColr=" & PkC & ";PWidt=3;PColr=" & PkC & ";Conte="
            LoU = True  'Label soll autogroß sein
        Else
            Dim aFeld() As String
            aFeld = Split(T, ";")
            ' Fields 1 to 4 are OPosX, OPosY, OWidt and OHeig; Mid from 7 drops the six-character
            ' "Name=" prefix, so "OPosX=120" gives 120.
            LoT = aFeld(0) : LoX = CShort(Mid(aFeld(1), 7)) : LoY = CShort(Mid(aFeld(2), 7)) : LoW = CShort(Mid(aFeld(3), 7))
            LoH = CShort(Mid(aFeld(4), 7))
            MaxB = CInt(Mid(aFeld(6), 7))
            ' The stored tag is the type code plus everything from ";FName" on, i.e. the
            ' serialized string without its position and size fields.
            FtN = LoT & Mid$(T, InStr(T, ";FName"))
            LoU = False  'Label soll keine Autogröße haben, wird aus Objekt übernommen
        End If
        If labFeld Is Nothing Then MaxI = 0 Else MaxI = UBound(labFeld)
        ' Grows the array by one and keeps the earlier controls; the first control gets index 1.
        MaxI += 1
        ReDim Preserve labFeld(MaxI)
        labFeld(MaxI) = New Label
        Try
            With labFeld(MaxI)              'Laffen werden hier erstellt mit wenig Eigenschaften, fehlende kommen vom Tag!
                ' Str puts a leading space before positive numbers, so the name is e.g. "La 3";
                ' the handlers read it back with Val(Mid(name, 3)), which gives 3.
                .Name = "La" & Str(MaxI)
                .BorderStyle = BorderStyle.FixedSingle
                If LoT = "Text" Then .BackColor = Color.White
                .Tag = FtN                      'In Tag meine Tagmarkierung und meine NamedetailInfos
                ' Must come after the tag is set, since font, colours, alignment and text are
                ' built from it; it also turns AutoSize off, which the following lines turn back
                ' on for new labels.
                SetTagToLabelProp(False, MaxI)  'Für den Moment aktualisiere auch gleich die labelfelder... #75
                .Location = New Point(LoX, LoY)    'Setzen wo ich das haben will
                .Parent = picCont               'Zu sehen ist es bei mir auf meiner Karte
                .Show()
                ' New labels size to their text and are then snapped; restored labels keep the
                ' stored width, height and position.
                If LoU Then .AutoSize = True Else .Width = LoW : .Height = LoH
                AddHandler .Click, AddressOf FeldMouseClicked
                AddHandler .MouseMove, AddressOf FeldMouseMoved
                AddHandler .MouseDown, AddressOf FeldMouseDown
                AddHandler .MouseUp, AddressOf FeldMouseUp
                If LoU Then FeldRasten(MaxI, LoX, LoY)
            End With
        Catch
            ' Any exception while configuring the label is reported with the label's text; the
            ' control stays in the array at its index.
            MessageBox.Show("Das Feld mit dem Inhalt:" & vbCrLf & vbCrLf & labFeld(MaxI).Text & vbCrLf & vbCrLf & _
                "konnte nicht angelegt werden.", "Fehler in der Listenbeschreibung", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Applies a label's tag to its appearance: background colour by type code, font, alignment,
    ''' text colour and displayed text.
    ''' </summary>
    Private Sub SetTagToLabelProp(ByVal SizeChanged As Boolean, ByVal Index As Short)
        Dim bFettF, bKursF, bUnderF, bStrikeoutF As Boolean
        Dim LoF As String = ""
        Dim LoN As String = ""
        Dim LoT As String = ""
        Dim LoA, MyColor, LineColor As Integer
        Dim MySize, LineWidth As Single
        Dim MyFontStyle As Drawing.FontStyle
        With labFeld(Index)
            .AutoSize = False
            'Tag erstmal in seine handliche Form bringen.
            LabPicTagsToVar(.Tag, LoF, LoN, LoA, MySize, bFettF, bKursF, bUnderF, bStrikeoutF, MyColor, LineWidth, LineColor, LoT)
            ' FFix, FVar and FSum each get their own background colour; FeldMouseMoved relies on
            ' exactly these colours to allow resizing.
            If LoF = "FFix" Then .BackColor = Color.LightSkyBlue
            If LoF = "FVar" Then .BackColor = Color.Yellow
            If LoF = "FSum" Then .BackColor = Color.Silver
            ' The style starts as Regular (0) and the flags are OR-ed in, so bold plus italic
            ' gives Bold Or Italic.
            If bFettF Then MyFontStyle = Drawing.FontStyle.Bold
            If bKursF Then MyFontStyle = MyFontStyle Or Drawing.FontStyle.Italic
            If bUnderF Then MyFontStyle = MyFontStyle Or Drawing.FontStyle.Underline
            If bStrikeoutF Then MyFontStyle = MyFontStyle Or Drawing.FontStyle.Strikeout
            .Font = New Drawing.Font(LoN, MySize, MyFontStyle)
            ' Alignment codes 1 to 5; any other value keeps the label's current alignment. Code 4
            ' aligns like 2 and code 5 aligns top-left, and both also get a text prefix below.
            Select Case LoA
                Case 1
                    .TextAlign = ContentAlignment.MiddleLeft
                Case 2
                    .TextAlign = ContentAlignment.MiddleRight
                Case 3
                    .TextAlign = ContentAlignment.MiddleCenter
                Case 4
                    .TextAlign = ContentAlignment.MiddleRight
                Case 5
                    .TextAlign = ContentAlignment.TopLeft
            End Select
            .ForeColor = Color.FromArgb(MyColor)
            ' Empty content gets a numbered placeholder, which is also appended to the tag so
            ' later reads and serialization see it; this fills the content because "Conte=" is the
            ' tag's last field.
            If LoT = "" Then
                LoT = "ich bin Feld Nr.:" & Str(Index)
                .Tag = .Tag & LoT
            End If
            ' Example: content "Summe" shows as "$Summe" with code 4 and "!Summe" with code 5; the
            ' tag keeps the text without the prefix.
            Select Case LoA
                Case 4
                    .Text = "$" & LoT
                Case 5
                    .Text = "!" & LoT
                Case Else
                    .Text = LoT
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Creates a picture box either from a bare type code at X,Y with default size and tag, or from
    ''' a serialized string holding its position, size and settings.
    ''' </summary>
    Private Sub CreatePicture(ByVal X As Short, ByVal Y As Short, ByVal T As String)
        Dim LoT, FtN, OPF, PkC As String
        Dim LoX, LoY, LoW, LoH As Short
        Dim LoS As Boolean
        If Len(T) < 10 Then
            ' New objects are 80 by 80; lines are 3 pixels thick across their direction, which
            ' matches the default pen width.
            LoT = T : LoX = X : LoY = Y : LoW = 80 : LoH = 80
            If LoT = "LinH" Then LoH = 3
            If LoT = "LinV" Then LoW = 3
            PkC = Str(Color.Black.ToArgb)
            FtN = LoT & ";FName=Arial;FAlig=0;FSize=12;FBold=False;FItal=False;FLine=False;FSOut=False" & _
                    ";FColr=" & PkC & ";PWidt=3;PColr=" & PkC & ";Conte="
            LoS = True
        Else
            Dim aFeld() As String
            aFeld = Split(T, ";")
            ' Fields 1 to 4 hold position and size, parsed after their six-character "Name="
            ' prefix.
            LoT = aFeld(0) : LoX = Mid(aFeld(1), 7) : LoY = Mid(aFeld(2), 7) : LoW = Mid(aFeld(3), 7) : LoH = Mid(aFeld(4), 7)
            'LinH and LinV: Grösse aus DB entnehmen
            If LoT = "LinH" Then LoH = Mid(aFeld(13), 7)
            ' Together with the LinH case above, field 13 (PWidt) sets the line's thickness:
            ' PWidt=5 gives a horizontal line a height of 5 and a vertical line a width of 5.
            If LoT = "LinV" Then LoW = Mid(aFeld(13), 7)
            OPF = Mid(aFeld(15), 7)
            FtN = LoT & Mid(T, InStr(T, ";FName"))
            LoS = False
        End If

        Dim MaxI As Short
        If picBild Is Nothing Then MaxI = 0 Else MaxI = UBound(picBild)
        MaxI += 1
        ReDim Preserve picBild(MaxI)
        picBild(MaxI) = New PictureBox

        ' The first letter of the type selects the setup: "R" and "B" boxes get their size and
        ' stretch mode, "L" lines get their size.
        Dim L As String = Microsoft.VisualBasic.Left(LoT, 1)
        Try
            With picBild(MaxI)              'Laffen werden hier erstellt mit wenig Eigenschaften, fehlende kommen vom Tag!
                .Name = "Pi" & Str(MaxI)
                .BackColor = Color.Transparent
                If L = "R" Or L = "B" Then
                    .BorderStyle = BorderStyle.None
                    .Size = New Size(LoW, LoH)
                    .SizeMode = PictureBoxSizeMode.StretchImage
                End If
                If L = "L" Then
                    .BorderStyle = BorderStyle.None
                    .BackColor = Color.Transparent
                    .Size = New Size(LoW, LoH)
                End If
                .Tag = FtN                      'In Tag meine Tagmarkierung und meine NamedetailInfos
                picBild(MaxI).Location = New Point(LoX, LoY)
                .Parent = picCont
                .Show()
                ' Only new objects snap here; restored ones keep their stored geometry.
                If LoS Then PicRasten(MaxI)
                AddHandler .Click, AddressOf BildMouseClicked
                AddHandler .MouseMove, AddressOf BildMouseMoved
                AddHandler .DoubleClick, AddressOf BildMouseDouble
                AddHandler .MouseDown, AddressOf BildMouseDown
                AddHandler .MouseUp, AddressOf BildMouseUp
                ' All drawing is done by BildPaint, which reads the tag again on every repaint.
                AddHandler .Paint, AddressOf BildPaint
            End With
        Catch
            MessageBox.Show("Das Grafikelement" & Str(MaxI) & " konnte nicht angelegt werden.", "Fehler in der Listenbeschreibung", MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub picCont_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picCont.Paint
        ' Draws only when the grid is enabled. Example: height 400 and spacing 16 give 25 dotted
        ' horizontal lines at 16, 32, ... 400.
        If CType(sender, Control).Name = "picCont" And MyRaster > 0 Then
            Dim I, MaxX, MaxY As Short
            Dim myPen As Pen = New Pen(Drawing.Color.Black, 1.0F)
            myPen.DashStyle = Drawing2D.DashStyle.Dot
            MaxY = CShort(picCont.Height / MyRaster)
            For I = 1 To MaxY
                e.Graphics.DrawLine(myPen, 0, I * MyRaster, picCont.Width, I * MyRaster)
            Next I
            MaxX = CShort(picCont.Width / MyRaster)
            For I = 1 To MaxX
                e.Graphics.DrawLine(myPen, I * MyRaster, 0, I * MyRaster, picCont.Height)
            Next I
            ' The marker lines are drawn solid with the same pen after the grid.
            myPen.DashStyle = Drawing2D.DashStyle.Solid
            If Line1 > 0 Then e.Graphics.DrawLine(myPen, 0, Line1, picCont.Width, Line1)
            If Line2 > 0 Then e.Graphics.DrawLine(myPen, 0, Line2, picCont.Width, Line2)
            myPen.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Requested positions more than 10 pixels above or left of the surface, or too close to the
    ''' control's right or bottom edge, are ignored and the label stays where it is.
    ''' </summary>
    Private Sub FeldRasten(ByVal LaFX As Short, ByVal X As Short, ByVal Y As Short)
        If X > -10 And Y > -10 And X < Me.Width - 50 And Y < Me.Height - 10 Then
            Dim H As Short = labFeld(LaFX).Height
            ' Snaps the left edge and the bottom edge rather than the top. Example: spacing 16,
            ' height 23, Y 40: Rasten(63) is 64, so Y becomes 41. With the +1 the label spans rows
            ' 42 to 64, and its last row lies on the grid line.
            X = Rasten(X)
            Y = Rasten(Y + H)
            Y -= H
            labFeld(LaFX).Location = New Point(X, Y + 1)
        End If
    End Sub

    ''' <summary>
    ''' Lines get their length and their centre line snapped and keep their thickness; all other
    ''' pictures get their size and top-left corner snapped.
    ''' </summary>
    Private Sub PicRasten(ByVal PiFX As Short)
        Dim W, H, PW, PH, PX, PY As Short
        W = picBild(PiFX).Width : H = picBild(PiFX).Height
        PX = picBild(PiFX).Left : PY = picBild(PiFX).Top
        Select Case Microsoft.VisualBasic.Left(CStr(picBild(PiFX).Tag), 4)
            Case "LinH"
                W = Rasten(W) : picBild(PiFX).Size = New Size(W, H)
                ' PH is half the thickness, so the snapped point is where BildPaint draws the
                ' line. Example: height 3, top 30: Rasten(31) is 32, so the top becomes 31 and the
                ' line drawn at row 31 + 1 = 32 lies on the grid.
                PW = 0 : PH = H \ 2
            Case "LinV"
                H = Rasten(H) : picBild(PiFX).Size = New Size(W, H)
                PW = W \ 2 : PH = 0
            Case Else
                W = Rasten(W) : H = Rasten(H) : picBild(PiFX).Size = New Size(W, H)
                PW = 0 : PH = 0
        End Select
        PX = Rasten(PX + PW) : PY = Rasten(PY + PH)
        PX -= PW : PY -= PH
        picBild(PiFX).Location = New Point(PX, PY)
    End Sub

    Private Function Rasten(ByRef X As Short) As Short
        ' Rounds to the nearest multiple of the spacing, with halves going up: at spacing 16, 23
        ' gives 16 and 24 gives 32; spacing 0 returns the value unchanged.
        If MyRaster > 0 Then Return CShort(Int((X / MyRaster) + 0.5) * MyRaster) Else Return X
    End Function

    Public Sub FeldMouseClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' In delete mode a confirmed click only hides the label; the Objekt getter skips hidden
        ' objects, but they stay in the array and keep their index.
        If MyObjType = "Delt" Then
            Dim M, T As Short
            M = Val(Mid(CType(sender, Control).Name, 3))
            T = MessageBox.Show("Wirklich?", "Objekt löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If T = System.Windows.Forms.DialogResult.Yes Then labFeld(M).Visible = False
        End If
    End Sub

    Public Sub FeldMouseMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Previous pointer position within a label, kept between events, shared by all labels and
        ' used for resize steps.
        Static OldX, OldY As Short
        Dim I, M, X, Y As Short
        M = Val(Mid(CType(sender, Control).Name, 3))
        With labFeld(M)
            ' With no button pressed, the cursor chosen here also decides what a following left
            ' drag does: move, change width or change height.
            If e.Button = Windows.Forms.MouseButtons.None Then  'D.h. weder Rechte noch Linke noch Mittel-Taste wird gedrückt
                .Cursor = Windows.Forms.Cursors.SizeAll
                ' Only labels with one of the field background colours can be resized, within 5
                ' pixels of the right or bottom edge; in the corner the height cursor wins because
                ' it is set last. Text labels keep a white background and can only be moved.
                If .BackColor.ToArgb = Color.LightSkyBlue.ToArgb Or .BackColor.ToArgb = Color.Yellow.ToArgb _
                    Or .BackColor.ToArgb = Color.Silver.ToArgb Then 'Controls mit Hintergrundfarbe verändern ihre Größe
                    If e.X > .Width - 5 Then
                        .Cursor = Windows.Forms.Cursors.SizeWE
                    End If
                    If e.Y > .Height - 5 Then
                        .Cursor = Windows.Forms.Cursors.SizeNS
                    End If
                End If
            End If
            If e.Button = Windows.Forms.MouseButtons.Left And .Cursor Is Windows.Forms.Cursors.SizeWE Then
                ' The width grows by the pointer movement since the last event. Example: width
                ' 100, OldX 98 and e.X 103 give 105. Widths of 50 or less and heights of 10 or
                ' less are refused.
                X = .Width - OldX + e.X 'e.X ist die aktuelle Maus_X_Position, OldX die letzte Position,'X = Differenz
                If X > 50 Then
                    .Width = X 'Größe verändern
                End If
            End If
            If e.Button = Windows.Forms.MouseButtons.Left And .Cursor Is Windows.Forms.Cursors.SizeNS Then
                Y = .Height - OldY + e.Y 'e.Y ist die aktuelle Maus_Y_Position, OldY die letzte Position,'Y = Differenz
                If Y > 10 Then
                    .Height = Y 'Größe verändern
                End If
            End If
            ' e.X and e.Y are relative to the label, so location plus pointer minus the grab point
            ' from mouse-down gives the new top-left corner, which FeldRasten then snaps.
            If e.Button = Windows.Forms.MouseButtons.Left And .Cursor Is Windows.Forms.Cursors.SizeAll Then
                If .Image Is Nothing Then
                    X = .Location.X + e.X - XOffs
                    Y = .Location.Y + e.Y - YOffs
                    FeldRasten(M, X, Y)
                Else
                    ' Dragging a label that shows the selection image moves every selected label
                    ' by the same pointer offset, each one snapped on its own.
                    For I = 1 To UBound(labFeld)
                        If labFeld(I).Image IsNot Nothing Then
                            X = labFeld(I).Location.X + e.X - XOffs
                            Y = labFeld(I).Location.Y + e.Y - YOffs
                            FeldRasten(I, X, Y)
                        End If
                    Next I
                End If
            End If
        End With
        OldX = e.X
        OldY = e.Y
        MouseWasMoved = True
    End Sub

    Private Sub FeldMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim M As Short
        M = Val(Mid(CType(sender, Control).Name, 3))
        ' The right button opens the property dialog; the left one records the grab point for
        ' dragging.
        If e.Button = Windows.Forms.MouseButtons.Right Then FieldPropsShow(M)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            XOffs = e.X : YOffs = e.Y
        End If
        MouseWasMoved = False
    End Sub

    Private Sub FeldMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' A left click without movement toggles selection by showing or removing the first image
        ' of ImageList1; selected labels move together and share font changes.
        If e.Button = Windows.Forms.MouseButtons.Left And Not MouseWasMoved Then
            Dim M As Short
            M = Val(Mid(CType(sender, Control).Name, 3))
            If labFeld(M).Image Is Nothing Then
                labFeld(M).Image = ImageList1.Images(0) 'Im Objekt wählen Bereich
            Else
                labFeld(M).Image = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Edits a label's tag in a modal dialog, passing it in and back out through the dialog's Tag.
    ''' </summary>
    Private Sub FieldPropsShow(ByVal Index As Short)
        Dim frmFp As New frmDruck_FieldProps
        Dim PF As New Drawing.Font(Me.Font, Me.Font.Style)
        frmFp.Tag = labFeld(Index).Tag
        frmFp.Font = PF
        ' For a selected label the database field choice is disabled, since on OK only font name
        ' and size are taken over.
        If labFeld(Index).Image IsNot Nothing Then
            frmFp.coxDBFields.Enabled = False
        End If
        If frmFp.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim A, H As Short
            Dim N, S As String
            If labFeld(Index).Image Is Nothing Then
                labFeld(Index).Tag = frmFp.Tag
                SetTagToLabelProp(True, Index)
                ' Text labels take their width from the dialog's reference label.
                If Microsoft.VisualBasic.Left(CStr(frmFp.Tag), 4) = "Text" Then labFeld(Index).Width = frmFp.labReferenz.Width
                ' Except with alignment 5, the height also comes from the reference label, and the
                ' top moves by the difference so the bottom edge stays in place; a height of 23
                ' becoming 30 moves the top up by 7.
                If PropGet(frmFp.Tag, "FAlig") <> "5" Then
                    H = labFeld(Index).Height
                    labFeld(Index).Height = frmFp.labReferenz.Height
                    labFeld(Index).Top += (H - labFeld(Index).Height)
                End If
            Else
                ' Copies only the font name and size to every selected label, keeping each label's
                ' other settings and content.
                N = PropGet(frmFp.Tag, "FName")
                S = PropGet(frmFp.Tag, "FSize")
                For A = 1 To UBound(labFeld)
                    If labFeld(A).Image IsNot Nothing Then
                        PropChange(labFeld(A).Tag, "FName", N)
                        PropChange(labFeld(A).Tag, "FSize", S)
                        SetTagToLabelProp(True, A)
                    End If
                Next A
            End If
        End If
        frmFp.Dispose()
        PF.Dispose()
    End Sub

    ''' <summary>
    ''' Replaces the value of property P in tag T in place. Example: in
    ''' "FFix;FName=Arial;FSize=12;..." with P "FSize", B is the position of the "=" after it and E
    ''' the position of the next ";", so V "14" yields "FSize=14;". P must be present and followed
    ''' by a semicolon.
    ''' </summary>
    Private Sub PropChange(ByRef T As String, ByVal P As String, ByVal V As String)
        Dim B, E As Short
        B = InStr(1, T, P) + Len(P)
        E = InStr(B, T, ";")
        T = Microsoft.VisualBasic.Left(T, B) & V & Mid(T, E)
    End Sub

    ''' <summary>
    ''' Returns the text between "P=" and the next semicolon; for the example tag, "FSize" gives
    ''' "12". Like PropChange, it uses the first occurrence of P and needs a following semicolon.
    ''' </summary>
    Private Function PropGet(ByRef T As String, ByVal P As String) As String
        Dim B, E As Short
        B = InStr(1, T, P) + Len(P) + 1
        E = InStr(B, T, ";")
        Return Mid(T, B, E - B)
    End Function

    Public Sub BildMouseClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Delete mode for pictures: a confirmed click hides the picture, as for labels.
        If MyObjType = "Delt" Then
            Dim M, T As Short
            M = Val(Mid(CType(sender, Control).Name, 3))
            T = MessageBox.Show("Wirklich?", "Objekt löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If T = System.Windows.Forms.DialogResult.Yes Then picBild(M).Visible = False
        End If
    End Sub

    Public Sub BildMouseMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) 'e ist Eigenschaft des Pfeils
        ' Kept apart from the label handler's statics; holds the previous pointer position for
        ' resize steps.
        Static OldX, OldY As Short
        Dim X, Y, M As Short
        M = Val(Mid(CType(sender, Control).Name, 3))
        With picBild(M)
            If e.Button = Windows.Forms.MouseButtons.None Then  'D.h. weder Rechte noch Linke noch Mittel-Taste wird gedrückt
                .Cursor = Windows.Forms.Cursors.SizeAll
                ' Boxes (Ra, Bi) resize in both directions within 7 pixels of the right or bottom
                ' edge; lines resize only along their length.
                If Microsoft.VisualBasic.Left(CStr(.Tag), 2) = "Ra" Or Microsoft.VisualBasic.Left(CStr(.Tag), 2) = "Bi" Then
                    If e.X > .Width - 7 Then
                        .Cursor = Windows.Forms.Cursors.SizeWE
                    End If
                    If e.Y > .Height - 7 Then
                        .Cursor = Windows.Forms.Cursors.SizeNS
                    End If
                End If
                If Microsoft.VisualBasic.Left(CStr(.Tag), 4) = "LinH" AndAlso e.X > .Width - 7 Then .Cursor = Windows.Forms.Cursors.SizeWE
                If Microsoft.VisualBasic.Left(CStr(.Tag), 4) = "LinV" AndAlso e.Y > .Height - 7 Then .Cursor = Windows.Forms.Cursors.SizeNS
            End If
            ' Resizes by the pointer movement since the last event, with a minimum of 10 pixels,
            ' then repaints because the drawing depends on the size; snapping waits for mouse-up.
            If e.Button = Windows.Forms.MouseButtons.Left And .Cursor Is Windows.Forms.Cursors.SizeWE Then
                .Width += (-OldX + e.X) 'OldX: alter X_Positionswert; e.X ist aktuelle X-Position
                If .Width < 10 Then .Width = 10
                picBild(M).Invalidate()
            End If
            If e.Button = Windows.Forms.MouseButtons.Left And .Cursor Is Windows.Forms.Cursors.SizeNS Then
                .Height += (-OldY + e.Y)
                If .Height < 10 Then .Height = 10
                picBild(M).Invalidate()
            End If
            If e.Button = Windows.Forms.MouseButtons.Left And .Cursor Is Windows.Forms.Cursors.SizeAll Then
                X = .Location.X + e.X - XOffs 'XOffs ist die X-Position des Cursors (beim Erstklicken des Controls)
                Y = .Location.Y + e.Y - YOffs
                ' A move is accepted only while the picture's centre stays within the control's
                ' width and height; otherwise the picture stays where it is.
                If X > -.Width / 2 And Y > -.Height / 2 And X < Me.Width - .Width / 2 And Y < Me.Height - .Height / 2 Then
                    .Location = New Point(X, Y)
                End If
            End If
        End With
        OldX = e.X
        OldY = e.Y
    End Sub

    ''' <summary>
    ''' The right button opens the matching property dialog; the left one records the grab point
    ''' used by BildMouseMoved.
    ''' </summary>
    Private Sub BildMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim M As Short
        If e.Button = Windows.Forms.MouseButtons.Right Then
            M = Val(Mid(CType(sender, Control).Name, 3))
            GrafLinePropsShow(M)
        End If
        If e.Button = Windows.Forms.MouseButtons.Left Then
            XOffs = e.X : YOffs = e.Y
        End If
    End Sub

    Private Sub BildMouseDouble(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim M As Short
        M = Val(Mid(CType(sender, Control).Name, 3))
        GrafLinePropsShow(M)
    End Sub

    Private Sub BildMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim M As Short
        ' Snaps the released picture to the grid after every drag or resize; the "picCont" case
        ' does nothing.
        Select Case CType(sender, Control).Name
            Case "picCont"
            Case Else
                M = Val(Mid(CType(sender, Control).Name, 3))
                PicRasten(M)
        End Select
    End Sub

    Private Sub BildPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Draws a picture entirely from its tag: a frame or ellipse with the pen settings, an
        ' image or QR code, centred text, or a line.
        If CType(sender, Control).Name.Substring(0, 2) = "Pi" Then
            Dim myPen As Pen = New Pen(Drawing.Color.Black, 2.0F)
            Dim M As Short = Val(Mid(CType(sender, Control).Name, 3))
            Dim T As String = ""
            Dim FtN As String = ""
            Dim NaD As String = ""  'NamedetailInfos sind in unserem Fall bei Rechteck, Qr-Code, Bilddatei,...
            Dim FtS, CLW As Single
            Dim FbB, FkK, FUL, FkS As Boolean
            Dim CAl, FCl, PVl As Integer
            LabPicTagsToVar(picBild(M).Tag, T, FtN, CAl, FtS, FbB, FkK, FUL, FkS, FCl, CLW, PVl, NaD)
            Dim MyW As Integer = picBild(M).Width
            Dim MyH As Integer = picBild(M).Height
            myPen.Width = CLW
            ' A pen width of 0 is drawn as a thin dotted line instead of being hidden.
            If myPen.Width = 0 Then
                myPen.DashStyle = Drawing2D.DashStyle.Dot
            Else
                myPen.DashStyle = Drawing2D.DashStyle.Solid
            End If
            myPen.Color = Color.FromArgb(PVl)
            Dim R As Rectangle = New Rectangle
            With R
                ' The frame is inset by about half the pen width so the stroke stays inside the
                ' box; with width 3 on an 80 by 80 box it measures 76 by 76.
                .X = CLW / 2 : .Y = CLW / 2
                .Width = MyW - CLW - 1
                .Height = MyH - CLW - 1
            End With
            ' Image types: a type ending in "Ru" is clipped to the ellipse that fills the box.
            If T.Substring(0, 2) = "Bi" Then
                Dim RX As Rectangle = New Rectangle(0, 0, MyW, MyH)
                If Mid(T, 3) = "Ru" Then
                    Dim P As System.Drawing.Drawing2D.GraphicsPath = New System.Drawing.Drawing2D.GraphicsPath
                    P.AddEllipse(RX)
                    e.Graphics.SetClip(P)
                End If
                Dim MyImage As Image
                ' A third letter Q draws a QR code generated from the content. Otherwise the
                ' content is read as a file path, and if that file does not exist, the image of
                ' PictureBox1 is shown instead.
                If Mid(T, 3, 1) = "Q" Then
                    MyImage = GenerateQRCode(NaD)
                ElseIf IO.File.Exists(NaD) Then
                    MyImage = Image.FromFile(NaD)
                Else
                    MyImage = PictureBox1.Image
                End If
                Dim NewDraw As Rectangle
                ' Alignment 1 keeps the aspect ratio and centres the image; any other value
                ' stretches it. Example: a 200 by 100 image in an 80 by 80 box has ratio 2, so it
                ' is drawn 80 by 40 starting at y 20.
                If CAl = 1 Then
                    Dim AspectRatio As Single = MyImage.Width / MyImage.Height
                    If AspectRatio > MyW / MyH Then
                        Dim NewH As Single = CSng(MyW / AspectRatio)
                        NewDraw = New Rectangle(0, (MyH - NewH) / 2, MyW, NewH)
                    Else
                        Dim NewW As Single = CSng(MyH * AspectRatio)
                        NewDraw = New Rectangle((MyW - NewW) / 2, 0, NewW, MyH)
                    End If
                Else
                    NewDraw = RX
                End If
                e.Graphics.DrawImage(MyImage, NewDraw)
                ' Images created here are disposed after drawing; the shared PictureBox1 image is
                ' not, since later repaints draw it again.
                If MyImage IsNot PictureBox1.Image Then MyImage.Dispose()

            End If
            ' Types with "Re" after the prefix and QR codes get a rectangular frame; "Ru" types
            ' get an ellipse.
            If Mid(T, 3) = "Re" Or Mid(T, 3, 1) = "Q" Then e.Graphics.DrawRectangle(myPen, R)
            If Mid(T, 3) = "Ru" Then e.Graphics.DrawEllipse(myPen, R)

            ' Ra types draw their content as text centred in the inset frame, using the tag's font
            ' settings and text colour.
            If T.Substring(0, 2) = "Ra" Then
                Dim FsF As FontStyle = Nothing
                If FbB Then FsF = Drawing.FontStyle.Bold
                If FkK Then FsF = FsF Or Drawing.FontStyle.Italic
                If FUL Then FsF = FsF Or Drawing.FontStyle.Underline
                If FkS Then FsF = FsF Or Drawing.FontStyle.Strikeout
                Dim MyFont As System.Drawing.Font = New System.Drawing.Font(FtN, FtS, FsF)
                Dim MyBrush As SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.FromArgb(FCl))
                Dim SF As StringFormat = New StringFormat()
                SF.Alignment = StringAlignment.Center
                SF.LineAlignment = StringAlignment.Center
                Dim MyRec As System.Drawing.RectangleF = New System.Drawing.RectangleF(R.X, R.Y, R.Width, R.Height)
                e.Graphics.DrawString(NaD, MyFont, MyBrush, MyRec, SF)
                SF.Dispose()
                MyBrush.Dispose()
                MyFont.Dispose()
            End If
            ' Lines are drawn through the centre along their full length, which is the point
            ' PicRasten snaps to the grid.
            If T = "LinH" Then
                e.Graphics.DrawLine(myPen, 0, MyH \ 2, MyW, MyH \ 2)
            End If
            If T = "LinV" Then
                e.Graphics.DrawLine(myPen, MyW \ 2, 0, MyW \ 2, MyH)
            End If
            myPen.Dispose()
        End If
    End Sub

    Private Sub GrafLinePropsShow(ByVal Index As Short)
        ' Lines and other pictures have separate dialogs. Both take the tag in and, on OK, hand it
        ' back through Tag, and the repaint shows any change.
        If Microsoft.VisualBasic.Left(CStr(picBild(Index).Tag), 3) = "Lin" Then
            Dim frmLP As New frmDruck_LineProps
            frmLP.Tag = picBild(Index).Tag
            If frmLP.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then picBild(Index).Tag = frmLP.Tag
            frmLP.Dispose()
            picBild(Index).Invalidate()
        Else
            Dim frmGP As New frmDruck_GrafProps
            frmGP.Tag = picBild(Index).Tag
            If frmGP.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then picBild(Index).Tag = frmGP.Tag
            frmGP.Dispose()
            picBild(Index).Invalidate()
        End If
    End Sub

End Class
