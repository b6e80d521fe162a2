Option Explicit On
Imports System.Globalization

''' <summary>
''' MyTextbox is a user control wrapping TextBox1, the PicDate button, ImageList1 for the Boolean
''' picture and ErrorProvider1. MyFormat decides how input is filtered, shown and sized. Changes
''' reach the host through the control's own Friend events rather than through the inner textbox's
''' events.
''' </summary>
Public Class MyTextbox


    ''' <summary>
    ''' Expected values are "", "Memo", "Date", "Boolean", "Integer", "Currency", "Decimal" and
    ''' "KontoCH". The MyFormat setter breaks into the debugger on any other value, and every
    ''' handler below branches on exact string matches of this field.
    ''' </summary>
    Private MyForm As String 'Contains the format (Date, Wholenumer etc..)
    ''' <summary>
    ''' Set through MyAutoComplete and cleared by MyFormat for Integer, Currency, Decimal and
    ''' KontoCH. Setting MyAutoComplete after MyFormat therefore leaves completion on even for a
    ''' numeric format.
    ''' </summary>
    Private MyComplete As Boolean 'If true, the input should be automaticly completed
    ''' <summary>
    ''' When True, TextChanged turns an empty text into "0", so the box cannot stay empty.
    ''' </summary>
    Private MyNoNULL As Boolean = False 'If true, the value should not be NULL
    Private MyMNrField As Boolean = False 'If true, Pressing a mouse right should search for a membernumer
    Private MyGNrField As Boolean = False 'If true, Pressing a mouse right should search for a gruppenummer
    Private Sizable As Boolean 'If true, the inputbox should be sizable
    ''' <summary>
    ''' Set in MouseMove while the width is being dragged, and read and cleared in MouseUp to snap
    ''' the width.
    ''' </summary>
    Private WidthChanged As Boolean  'Singel click detection supression when sizeing the inputbox
    ''' <summary>
    ''' Set by every KeyPress and cleared by the MyText setter. TextChanged only looks up a
    ''' completion while it is True, so text set by code does not start a database lookup.
    ''' </summary>
    Private MyKeyWasPressed As Boolean  'Indicates whether changes are manually (via keyboard) made

    Private ToolT As New ToolTip
    ''' <summary>
    ''' Fixed 20x20 size applied in Boolean format by both MyFormat and the Resize handler.
    ''' </summary>
    Private BoolSize As New Size(20, 20)
    Private FColor As Color 'Forecolor
    Private BColor As Color 'Backcolor
    Private R As New Random()

    'EVENTS
    Friend Event MyKeyPress(ByVal sender As Object) 'A valid key was pressed
    ''' <summary>
    ''' In read-only mode the Right arrow also raises MyKeyUp and the Left arrow also raises
    ''' MyKeyDown.
    ''' </summary>
    Friend Event MyKeyUp() 'The Up Arrow was pressed
    Friend Event MyKeyDown() 'The Down Arrow was pressed
    Friend Event MyPageUp() 'PageUp was pressed
    Friend Event MyPageDown() 'PageDown was pressed
    Friend Event MyPageHome() 'Home was pressed
    Friend Event MyPageEnd() 'End was pressed
    Friend Event MyMouseMoved(ByVal sender As Object) 'Mouse was moved over the inputbox
    Friend Event MyDoubleClick(ByVal sender As Object) 'The textbox was doubleclicked
    Friend Event MyClick(ByVal sender As Object)  'The textbox was clicked
    Friend Event MyRightClick(ByVal sender As Object)  'The mouse right button was pressed
    Friend Event MyTextChanged(ByVal sender As Object) 'The Text of the inputbox was changed by keyboard/code
    Friend Event MySizeChanged() 'The inputboxsize was changed

    '------------------------------------------------------------------------
    Private Sub MyTextbox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        ' In Boolean format TextBox1 is hidden, so clicks land on the control itself. Image 0
        ' stands for "True" and image 1 for "False", the same mapping TextChanged uses.
        If Not MyReadOnly Then
            If MyForm = "Boolean" Then 'Toggle if boolean
                If TextBox1.Text = "True" Then
                    BackgroundImage = ImageList1.Images(1)
                    TextBox1.Text = "False"
                Else
                    BackgroundImage = ImageList1.Images(0)
                    TextBox1.Text = "True"
                End If
                RaiseEvent MyKeyPress(Me) 'Change occured
            End If
        End If
    End Sub

    '------------------------------------------------------------------------
    Private Sub MyTextbox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' For Width 150, TextBox1 becomes 130 wide and PicDate.Left becomes 132, leaving the right
        ' strip for the button. A single-line TextBox takes its height from the font, so the
        ' control copies that height.
        If MyFormat = "Boolean" Then
            Size = BoolSize 'The size is fixed for boolean
        Else
            If Width < 40 Then Width = 40
            TextBox1.Width = Width - 20
            If TextBox1.Multiline = False Then Height = TextBox1.Height
        End If
        If MyFormat = "Date" Then PicDate.Left = Width - 18 'Respect the calendarbutton
        If MyFormat = "Memo" Then PicDate.Left = Width - 18 'Respect the Memobutton
    End Sub

    '------------------------------------------------------------------------
    Private Sub MyTextbox_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.FontChanged
        ' The bold state is read before TextBox1.Font is replaced, because the assignment would
        ' lose it.
        Dim MyFontBold As Boolean = TextBox1.Font.Bold
        TextBox1.Font = Font
        If MyFontBold Then TextBox1.Font = GloFontBold 'Never use BOLD as MyFont
        Height = TextBox1.Height 'Adjust hight after fontchange
    End Sub

    '------------------------------------------------------------------------
    Private Sub PicDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PicDate.Click
        Dim MySim As String
        Dim MyLen As Int16
        Dim frm_Edit As frm_Date
        ' Now is converted to a string in the current culture. A stamp longer than 12 characters
        ' loses its last three characters, so a 19-character stamp becomes 16 characters before
        ' ">" is appended.
        If MyForm = "Memo" Then 'Insert actual time
            MySim = Now
            MyLen = Len(MySim)
            If MyLen > 12 Then MySim = Microsoft.VisualBasic.Left(MySim, MyLen - 3) 'Drop the second
            Call TextInsertAtCursor(TextBox1, MySim & ">")
        Else 'Select date
            ' The dialog starts from the current text. The text is replaced and MyKeyPress raised
            ' only on OK. Dispose runs in both cases, since a form shown with ShowDialog is not
            ' disposed when it closes.
            frm_Edit = New frm_Date
            frm_Edit.SetMyDate = TextBox1.Text
            If frm_Edit.ShowDialog = DialogResult.OK Then
                Focus()
                TextBox1.Text = frm_Edit.MyDate
                RaiseEvent MyKeyPress(Me) 'Change occured
            End If
            frm_Edit.Dispose()
        End If
    End Sub

    '------------------------------------------------------------------------
    Public Property MyFormat() As String
        Get
            Return MyForm
        End Get
        Set(ByVal Value As String)
            MyForm = Value
            ' Boolean only hides the textbox and fixes the size, keeping any existing text. Every
            ' other known format resets alignment and clears the text. An unknown format stays
            ' stored in MyForm after the break.
            Select Case MyForm
                Case "", "Memo", "Date"
                    TextBox1.TextAlign = HorizontalAlignment.Left
                    TextBox1.Text = "" 'Suppress carrige return
                Case "Boolean"
                    TextBox1.Visible = False 'The checkbox is responsible
                    Size = BoolSize 'The size is fixed for boolean
                Case "Integer"
                    TextBox1.TextAlign = HorizontalAlignment.Right
                    TextBox1.Text = "" 'Suppress carrige return
                    MyComplete = False
                Case "Currency", "Decimal"
                    TextBox1.TextAlign = HorizontalAlignment.Right
                    TextBox1.Text = "" 'Suppress carrige return
                    MyComplete = False
                Case "KontoCH" 'Swiss bank account coding
                    TextBox1.TextAlign = HorizontalAlignment.Right
                    TextBox1.Text = "" 'Suppress carrige return
                    MyComplete = False
                Case Else
                    Debugger.Break() 'Unknown format
            End Select
        End Set
    End Property

    '------------------------------------------------------------------------
    WriteOnly Property MyNumNoNULL() As Boolean
        Set(ByVal Value As Boolean)
            ' Only affects TextChanged events raised after it is set.
            MyNoNULL = Value
        End Set
    End Property

    '------------------------------------------------------------------------
    Public Property MyToolTip() As String
        Get
            ' The tooltip is set on both the control and TextBox1, and read back from the control.
            Return ToolT.GetToolTip(Me)
        End Get
        Set(ByVal Value As String)
            ToolT.SetToolTip(TextBox1, Value) 'If form is disabled Me.value doesn´t show
            ToolT.SetToolTip(Me, Value)
        End Set
    End Property

    '------------------------------------------------------------------------
    Public Property MyForeColor() As Color
        Get
            Return FColor
        End Get
        Set(ByVal Value As Color)
            TextBox1.ForeColor = Value
            ' The getter returns this stored copy, so a colour later set directly on TextBox1 is
            ' not reported.
            FColor = TextBox1.ForeColor
        End Set
    End Property

    '------------------------------------------------------------------------
    Public Property MyBackColor() As Color
        Get
            Return BColor
        End Get
        Set(ByVal Value As Color)
            ' A colour whose ARGB value is 0, as Color.Empty gives, becomes SystemColors.Control.
            If Value.ToArgb = 0 Then Value = SystemColors.Control
            TextBox1.BackColor = Value
            BColor = TextBox1.BackColor
        End Set
    End Property

    '------------------------------------------------------------------------
    Public Property MyFontBold() As Boolean
        Get
            ' The setter swaps in GloFontBold or GloFontRegular instead of changing the style of
            ' the current font.
            Return TextBox1.Font.Bold
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                TextBox1.Font = GloFontBold
            Else
                TextBox1.Font = GloFontRegular
            End If
        End Set
    End Property

    '------------------------------------------------------------------------
    WriteOnly Property MyAutoComplete() As Boolean
        Set(ByVal Value As Boolean)
            MyComplete = Value
        End Set
    End Property

    '------------------------------------------------------------------------
    WriteOnly Property MyMultiline() As Boolean
        Set(ByVal Value As Boolean)
            ' The Resize handler forces the control height only while Multiline is False.
            TextBox1.Multiline = Value
        End Set
    End Property

    '------------------------------------------------------------------------
    WriteOnly Property MySizable() As Boolean
        Set(ByVal Value As Boolean)
            ' Both MouseMove resizing and MouseUp width snapping run only while this is True.
            Sizable = Value
        End Set
    End Property

    '------------------------------------------------------------------------
    Public Property MyHide() As Boolean
        Get
            Return Not Me.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.Visible = Not Value
        End Set
    End Property

    '------------------------------------------------------------------------
    Public Property MyReadOnlyTag() As Boolean
        Get
            ' Tag is an Object. An unset Tag converts to False, while True held there forces
            ' read-only in MyReadOnly.
            Return TextBox1.Tag
        End Get
        Set(ByVal Value As Boolean)
            ' Must be set before MyReadOnly, which reads this Tag when it runs.
            TextBox1.Tag = Value
        End Set
    End Property

    '------------------------------------------------------------------------
    Public Property MyMNrTag() As Boolean
        Get
            Return MyMNrField
        End Get
        Set(ByVal Value As Boolean)
            MyMNrField = Value
            'When pressed, shows the membername
        End Set
    End Property

    '------------------------------------------------------------------------
    Public Property MyGNrTag() As Boolean
        Get
            Return MyGNrField
        End Get
        Set(ByVal Value As Boolean)
            MyGNrField = Value
            'When pressed, opens a groupname windows
        End Set
    End Property

    Public Property MyReadOnly() As Boolean
        Get
            ' May read True after MyReadOnly was set to False, when MyReadOnlyTag forced it.
            Return TextBox1.ReadOnly
        End Get
        Set(ByVal Value As Boolean)
            ' When the tag is True, the box is forced read-only and all the visual changes below
            ' are skipped, so the look stays as it was.
            If TextBox1.Tag = True Then 'ReadOnlyTag overwrites
                TextBox1.ReadOnly = True
            Else
                TextBox1.ReadOnly = Value
            End If
            If Not TextBox1.Tag Then 'Disable BackColor
                If MyForm = "Boolean" Then
                    ' When read-only, Boolean boxes turn ControlDark and Date/Memo boxes hide
                    ' PicDate, so neither the calendar nor the time stamp can be used. The border
                    ' switches between Fixed3D and FixedSingle.
                    If Value Then BackColor = SystemColors.ControlDark Else BackColor = Color.White
                End If
                If MyForm = "Date" Then PicDate.Visible = Not Value
                If MyForm = "Memo" Then PicDate.Visible = Not Value
                If Value Then
                    TextBox1.BorderStyle = BorderStyle.Fixed3D
                Else
                    TextBox1.BorderStyle = BorderStyle.FixedSingle
                End If
            End If
        End Set
    End Property

    '------------------------------------------------------------------------
    Public Property MyText() As String
        Get
            ' Returns the displayed text, so a Currency value comes back in its formatted form
            ' rather than as a bare number.
            MyText = TextBox1.Text
        End Get
        Set(ByVal Value As String)
            Select Case MyForm
                Case "Currency"
                    TextBox1.Text = Format(Value, "currency") 'Format
                Case "Boolean"
                    ' With GloServerSelected, Val maps numeric text to a number and anything
                    ' nonzero becomes "True". For example "1" gives "True" and "0" gives "False".
                    If GloServerSelected Then
                        'MYSQL boolean, VAL makes LetType conversion
                        TextBox1.Text = IIf(Val(Value) = 0, "False", "True") 'If Value = 0
                    Else
                        TextBox1.Text = Value
                    End If
                Case Else
                    TextBox1.Text = Value
            End Select
            ' Cleared only after the assignment, so the TextChanged raised by that assignment
            ' still sees the earlier value. Later changes skip completion until the next
            ' keystroke.
            MyKeyWasPressed = False 'Microsoft set Text before normal propertys

            ' The numeric value from Val is passed to MitgliedPlusID or GruppePlusID, and the
            ' result becomes the tooltip.
            If MyMNrTag Then MyToolTip = MitgliedPlusID(Val(Value), False) 'Set tooltip to membername
            If MyGNrTag Then MyToolTip = GruppePlusID(Val(Value), False) 'Set tooltip to groupname
        End Set
    End Property

    '------------------------------------------------------------------------
    Public Property MyMaxLength() As Integer
        Get
            Return TextBox1.MaxLength
        End Get
        Set(ByVal Value As Integer)
            TextBox1.MaxLength = Value
        End Set
    End Property

    '------------------------------------------------------------------------
    Private Sub TextBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.DoubleClick
        ' The local MyText shadows the property, hence the explicit Me. on both sides. When
        ' editable, the local is written back and MyKeyPress raised whether or not the editor
        ' changed it.
        If MyFormat = "Memo" Then
            Dim MyTextForm As New frmTextEditor
            Dim MyText As String = Me.MyText
            Dim MyReadWrite As Boolean = Not Me.MyReadOnly
            MyTextForm.Start(MyReadWrite, MyText, "")
            If MyReadWrite Then
                Me.MyText = MyText
                RaiseEvent MyKeyPress(Me) 'Change occured
            End If
            Exit Sub
        End If
        ' Outside Memo format, a double-click is only reported when read-only.
        If TextBox1.ReadOnly Then
            RaiseEvent MyDoubleClick(Me)
        End If
    End Sub

    '------------------------------------------------------------------------
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If GloManipuliert Then
            If R.Next Mod 256 = 0 Then Application.Exit()
        End If
        If TextBox1.ReadOnly Then Exit Sub

        Dim AscCode As Int16
        Dim nfi As NumberFormatInfo = New CultureInfo(CultureInfo.CurrentCulture.Name).NumberFormat
        Dim NumberDecimalSeparator As String = nfi.NumberDecimalSeparator

        ' Backspace leaves before the filters and before MyKeyPress. KeyDown reports it instead.
        If e.KeyChar = Chr(8) Then Exit Sub 'BackSpace was pressed
        ' The quote is blocked but the handler goes on, so MyKeyPress is still raised. TextChanged
        ' also skips completion for text containing a quote.
        If e.KeyChar = """" Then e.Handled = True 'Double quotes are not allowed

        ' Runs before any format check, so Enter moves focus even in a multiline box. Handled
        ' keeps the Enter from being inserted.
        If e.KeyChar = Chr(13) Then 'Pressing enter is equal Tab
            SendKeys.Send("{TAB}")
            e.Handled = True
            Exit Sub
        End If

        If MyForm = "Boolean" Then
            If UCase(Trim(TextBox1.Text)) = "TRUE" Then TextBox1.Text = "False" Else TextBox1.Text = "True"
            e.Handled = True
        End If

        If MyForm = "Integer" Then
            ' InStr returns 0 when the character is not among the digits, so a minus sign is
            ' rejected too.
            If InStr("0123456789", e.KeyChar) = 0 Then
                ErrorProvider1.SetError(TextBox1, "Es sind nur Ziffern erlaubt.")
                e.Handled = True
            End If
        End If

        If MyForm = "KontoCH" Then
            AscCode = Asc(e.KeyChar)
            ' And binds tighter than Or, so this reads code<48 Or (code>57 And code<65) Or
            ' code>90. Only "0"–"9" and "A"–"Z" pass: "5" (53) passes, while ":" (58) and "a" (97)
            ' are rejected.
            If AscCode < 48 Or AscCode > 57 And AscCode < 65 Or AscCode > 90 Then
                ErrorProvider1.SetError(TextBox1, "Es sind nur Ziffern und Großbuchstaben erlaubt.")
                e.Handled = True
            End If
        End If

        ' The decimal separator comes from the current culture, so "." or "," is accepted
        ' depending on the user settings.
        If MyForm = "Currency" Or MyForm = "Decimal" Then
            On Error Resume Next
            If InStr("0123456789+-" & NumberDecimalSeparator, e.KeyChar) = 0 Then
                ErrorProvider1.SetError(TextBox1, "Erlaubt sind nur Ziffern und +-" & NumberDecimalSeparator)
                e.Handled = True
            End If
            ' "+" removes every minus and "-" toggles a leading minus, so "12,5" becomes "-12,5"
            ' and then "12,5" again. Both keys are handled so the sign itself is never typed in.
            If e.KeyChar = "+" Then
                TextBox1.Text = TextBox1.Text.Replace("-", "")
                e.Handled = True
            End If
            If e.KeyChar = "-" Then
                If Microsoft.VisualBasic.Left(TextBox1.Text, 1) = "-" Then
                    TextBox1.Text = TextBox1.Text.Replace("-", "")
                Else
                    TextBox1.Text = "-" & TextBox1.Text
                End If
                e.Handled = True
            End If
            ' A second separator is refused, so typing the separator into "3,1" is rejected.
            If e.KeyChar = NumberDecimalSeparator Then
                If InStr(TextBox1.Text, NumberDecimalSeparator) > 0 Then
                    ErrorProvider1.SetError(TextBox1, "Bitte nur ein Dezimaltrennzeichen")
                    e.Handled = True
                End If
            End If
        End If

        ' Set even for rejected characters, so the next text change may look up a completion.
        MyKeyWasPressed = True
        RaiseEvent MyKeyPress(Me) 'Change occured
    End Sub


    '------------------------------------------------------------------------
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Dim Value As String
        Dim BoolVal As Short
        Static ErgaenzungGesetzt As Boolean
        Dim MyRecordset As ADODB.Recordset
        Dim Criteria As String

        ' The assignment raises TextChanged again, and that nested call runs the whole handler
        ' with "0" before this call continues with the same text.
        If MyNoNULL = True And TextBox1.Text = "" Then TextBox1.Text = "0"

        ErrorProvider1.Dispose()
        ' Empty text returns before MyTextChanged, so hosts are not told when the box is cleared
        ' unless MyNoNULL turned it into "0".
        If TextBox1.Text = "" Then Exit Sub

        If MyForm = "" Then
            ' MaxLength only limits typing, not text set from code, so plain-format text is cut
            ' here.
            If Len(TextBox1.Text) > TextBox1.MaxLength Then
                TextBox1.Text = Microsoft.VisualBasic.Left(TextBox1.Text, TextBox1.MaxLength)
            End If
        End If

        If MyForm = "Boolean" Then
            If UCase(TextBox1.Text) = "TRUE" Then BackgroundImage = ImageList1.Images(0) Else BackgroundImage = ImageList1.Images(1)
        End If

        ' Setting TextBox1.Text below raises this event again, so the flag set before a completion
        ' makes the next TextChanged return here without another lookup and without raising
        ' MyTextChanged. As a Static local it keeps its value between calls.
        If ErgaenzungGesetzt = True Then
            ErgaenzungGesetzt = False
            Exit Sub
        End If

        ' A lookup needs the global GloAutoCmpl switch, a keystroke since the last MyText set,
        ' MyComplete and text without a quote.
        If GloAutoCmpl And MyKeyWasPressed Then
            If MyComplete Then
                If InStr(TextBox1.Text, """") = 0 Then

                    ' This is the number of characters before the selected tail, which is the
                    ' typed prefix once a suggestion is highlighted. For example, "Bern" with "rn"
                    ' selected gives 2.
                    BoolVal = TextBox1.TextLength - TextBox1.SelectionLength
                    If BoolVal > 0 Then 'Minimum One character
                        MyRecordset = New ADODB.Recordset
                        ' Matches rows for the first 12 characters of the control name whose text
                        ' starts with the typed text. Highest ID first, so the most recently
                        ' stored match wins.
                        Criteria = "SELECT * FROM AutoComplete WHERE " & _
                         "TBoxName='" & Microsoft.VisualBasic.Left(Me.Name, 12) & "' AND " & _
                         "TBoxText LIKE """ & DoubleQuote(TextBox1.Text) & "%"" " & _
                         "ORDER BY ID DESC"
                        DBOpenADODBRecordSet(True, GloADOConn, MyRecordset, Criteria, False)
                        If Not MyRecordset.BOF Then
                            ' Keeps the user's first character and takes the rest from TBoxText
                            ' (field 2). Typing "b" against a stored "Bern" therefore yields
                            ' "bern".
                            Value = Microsoft.VisualBasic.Left(TextBox1.Text, 1) & Mid$(MyRecordset.Fields(2).Value, 2)

                            If TextBox1.MaxLength >= Len(Value) Then 'Do not exceed fieldlenght
                                ' The flag is set only when the text really changes. Assigning
                                ' equal text raises no TextChanged, and a set flag would then
                                ' swallow the next real change.
                                ErgaenzungGesetzt = (TextBox1.Text <> Value)
                                TextBox1.Text = Microsoft.VisualBasic.Left(TextBox1.Text, 1) & Mid(MyRecordset.Fields(2).Value, 2)
                                ' Selects up to 100 characters from the typed prefix on, so the
                                ' next keystroke replaces the suggested tail.
                                TextBox1.SelectionStart = BoolVal
                                TextBox1.SelectionLength = 100
                            End If
                        End If
                        MyRecordset.Close()
                    End If

                End If
            End If
        End If

        ' Reached for typed and code changes alike, apart from the empty and post-completion exits
        ' above.
        RaiseEvent MyTextChanged(Me) 'The text has changed
    End Sub

    '------------------------------------------------------------------------
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        'Highlight all, while cursor is entering
        TextBox1.SelectionStart = 0
        TextBox1.SelectionLength = TextBox1.TextLength
    End Sub

    '------------------------------------------------------------------------
    Private Sub TextBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Click
        Dim NameListe As frm_NamenWahl
        ' A read-only box only reports the click. An editable member or group number field opens
        ' the name picker instead of placing the caret.
        If TextBox1.ReadOnly Then
            RaiseEvent MyClick(Me) 'Click on readonly inputbox
            Exit Sub
        End If
        If MyMNrField Or MyGNrField Then
            NameListe = New frm_NamenWahl
            NameListe.SingleName() 'Search only one name
            If MyGNrField Then NameListe.ShowGruppen()
            If NameListe.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' OK writes InValue of the picked entry. Cancel offers to clear the field, and
                ' MyClick follows either way.
                TextBox1.Text = InValue(NameListe.lisMitgl.SelectedItem)
            Else
                If MessageBox.Show("Eintrag löschen?", "Verweis auf einen Datensatz", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                    = DialogResult.Yes Then TextBox1.Text = ""
            End If
            RaiseEvent MyClick(Me) 'Click on keyfield
            Exit Sub
        End If
        ' A click at position 0 selects all the text, while a click elsewhere keeps the caret
        ' where it landed.
        If TextBox1.SelectionStart = 0 Then
            TextBox1.SelectionLength = TextBox1.TextLength
        End If
    End Sub

    '------------------------------------------------------------------------
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Up and Down either navigate in read-only mode or step the value by one. Handled stops
        ' the caret from moving.
        If e.KeyCode = System.Windows.Forms.Keys.Up Or e.KeyCode = System.Windows.Forms.Keys.Down Then
            If MyReadOnly Then
                If e.KeyCode = System.Windows.Forms.Keys.Up Then RaiseEvent MyKeyUp()
                If e.KeyCode = System.Windows.Forms.Keys.Down Then RaiseEvent MyKeyDown()
            Else
                If MyForm = "Integer" Then
                    ' Val turns empty text into 0, so Up on an empty Integer box steps to 1 before
                    ' Dec_Right formats it with "0000".
                    If e.KeyCode = System.Windows.Forms.Keys.Up Then TextBox1.Text = Dec_Right(CInt(Val(TextBox1.Text)) + 1, "0000") 'Step next number
                    If e.KeyCode = System.Windows.Forms.Keys.Down Then TextBox1.Text = Dec_Right(CInt(Val(TextBox1.Text)) - 1, "0000") 'Step last number
                    TextBox1.SelectionStart = Len(TextBox1.Text) - 1 'Select the
                    TextBox1.SelectionLength = 1 'last digit
                End If
                If MyForm = "Currency" Then
                    ' Empty text counts as 0 before adding or subtracting 1.
                    If e.KeyCode = System.Windows.Forms.Keys.Up Then TextBox1.Text = CDec(IIf(TextBox1.Text = "", 0, TextBox1.Text)) + 1
                    If e.KeyCode = System.Windows.Forms.Keys.Down Then TextBox1.Text = CDec(IIf(TextBox1.Text = "", 0, TextBox1.Text)) - 1
                End If
            End If
            e.Handled = True 'Suppress default action
        End If
        ' The read-only navigation keys map to host events: Keys.Next is PageDown and Keys.Prior
        ' is PageUp.
        If MyReadOnly Then
            If e.KeyCode = System.Windows.Forms.Keys.Right Then RaiseEvent MyKeyUp()
            If e.KeyCode = System.Windows.Forms.Keys.Left Then RaiseEvent MyKeyDown()
            If e.KeyCode = System.Windows.Forms.Keys.Next Then RaiseEvent MyPageDown()
            If e.KeyCode = System.Windows.Forms.Keys.Prior Then RaiseEvent MyPageUp()
            If e.KeyCode = System.Windows.Forms.Keys.Home Then RaiseEvent MyPageHome()
            If e.KeyCode = System.Windows.Forms.Keys.End Then RaiseEvent MyPageEnd()
        End If

        ' Delete never reaches KeyPress and Backspace leaves it early, so both are reported as
        ' changes here.
        If e.KeyCode = System.Windows.Forms.Keys.Delete Then RaiseEvent MyKeyPress(Me)
        If e.KeyCode = System.Windows.Forms.Keys.Back Then RaiseEvent MyKeyPress(Me)
    End Sub

    '------------------------------------------------------------------------
    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        Dim MyRecordset As ADODB.Recordset
        Dim Criteria As String

        ' Currency text is reformatted on leaving. Read-only or empty boxes skip both formatting
        ' and storing.
        If MyReadOnly Then Exit Sub
        If TextBox1.Text = "" Then Exit Sub

        If MyForm = "Currency" Then TextBox1.Text = FormatCurrency(TextBox1.Text)
        If Not GloAutoCmpl Then Exit Sub

        If MyComplete Then
            ' Only texts longer than 3 characters are remembered, stored cut to 30 characters.
            ' Find checks that same 30-character prefix so duplicates are not added.
            If Len(TextBox1.Text) > 3 Then
                MyRecordset = New ADODB.Recordset
                ' Only this box's entries are loaded, so Find only looks for duplicates within
                ' this box. The name is stored cut to the 12 characters of TBoxName.
                DBOpenADODBRecordSet(False, GloADOConn, MyRecordset, "SELECT * FROM AutoComplete WHERE TBoxName='" & Microsoft.VisualBasic.Left(Me.Name, 12) & "'", False) 'Read columnname

                Criteria = "TBoxText = '" & DoubleQuote(Microsoft.VisualBasic.Left(TextBox1.Text, 30)) & "'" 'Suche nach MyKey
                MyRecordset.Find(Criteria)
                If MyRecordset.EOF Then
                    MyRecordset.AddNew()
                    ' Field 1 holds the control name cut to 12 characters and field 2 the text,
                    ' the same columns the TextChanged lookup reads.
                    MyRecordset.Fields(1).Value = Microsoft.VisualBasic.Left(Me.Name, 12)
                    MyRecordset.Fields(2).Value = Microsoft.VisualBasic.Left(TextBox1.Text, 30)
                    MyRecordset.Update()
                End If
                MyRecordset.Close()

                'Remove the belly
                DBOpenADODBRecordSet(False, GloADOConn, MyRecordset, "SELECT * FROM AutoComplete ORDER BY ID", False) 'Sort after ID
                If MyRecordset.RecordCount > 200 Then MyRecordset.Delete(ADODB.AffectEnum.adAffectCurrent)
                MyRecordset.Close()
            End If
        End If
    End Sub

    '------------------------------------------------------------------------
    Private Sub TextBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox1.MouseMove
        ' Static, so each move changes the size by the distance since the previous event. With
        ' LastX 100 and e.X 107, the width grows by 7.
        Static LastX As Int16 'Holds the last x position
        Static LastY As Int16 'Holds the last y position
        'Changes forms size on mouse move
        If Sizable Then
            If e.Button = System.Windows.Forms.MouseButtons.None Then 'If no button is pressed
                ' The grab zone is the rightmost 20 pixels of the textbox, and only while bit 4 of
                ' GloFunctionReduc is clear. The lower half of the control gives the vertical
                ' cursor and the upper half the horizontal one.
                If e.X > (TextBox1.Width - 20) And (GloFunctionReduc And 4) = 0 Then
                    If e.Y > Me.Height \ 2 Then
                        TextBox1.Cursor = System.Windows.Forms.Cursors.SizeNS
                    Else
                        TextBox1.Cursor = System.Windows.Forms.Cursors.SizeWE
                    End If
                ElseIf MyReadOnly Then
                    If IsUrlOrMailOrFile(TextBox1.Text) Then
                        TextBox1.Cursor = System.Windows.Forms.Cursors.Hand
                    Else
                        TextBox1.Cursor = System.Windows.Forms.Cursors.Default
                    End If
                Else
                    TextBox1.Cursor = System.Windows.Forms.Cursors.IBeam
                End If

            ElseIf e.Button = System.Windows.Forms.MouseButtons.Left Then
                ' The cursor chosen while hovering is not updated while the button is held, so it
                ' fixes which dimension a drag changes.
                If TextBox1.Cursor Is System.Windows.Forms.Cursors.SizeWE Then
                    Me.Width = Me.Width - LastX + e.X
                    RaiseEvent MySizeChanged()
                    WidthChanged = True 'If width changed
                End If
                If TextBox1.Cursor Is System.Windows.Forms.Cursors.SizeNS Then
                    Me.Height = Me.Height - LastY + e.Y
                    RaiseEvent MySizeChanged()
                End If
            End If
            LastX = e.X
            LastY = e.Y

            ' Raised only while Sizable is True, since the whole handler sits inside that check.
            RaiseEvent MyMouseMoved(Me)
        End If
    End Sub

    '------------------------------------------------------------------------
    Private Sub TextBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox1.MouseUp
        If Sizable And WidthChanged Then 'Only if the width was changed
            ' Int(x/10+0.5)*10 rounds to the nearest 10, so 134 becomes 130 and 135 becomes 140.
            ' Only the inner textbox is snapped and the control keeps its dragged Width.
            TextBox1.Width = Int(TextBox1.Width / 10 + 0.5) * 10 'Round to 10
            WidthChanged = False
        End If
    End Sub

    '------------------------------------------------------------------------
    Private Sub TextBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox1.MouseDown
        ' Only raises MyRightClick. The member and group name search runs from the left-click
        ' handler TextBox1_Click.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            RaiseEvent MyRightClick(Me)
        End If
    End Sub

End Class
