''' <summary>
''' Dialog for editing how a data field is displayed, using the label laMuster as a live preview.
''' The caller sets the My… properties before showing the dialog and reads them back once it returns
''' OK. Colours and the bold state live on the label itself, while read-only and hide live on their
''' check boxes. The radio buttons choose how widely the settings apply, and rad_CheckedChanged
''' unlocks the editing controls only when radSingle is selected. The window position is restored on
''' load and saved on closing through OptionGetLocation and OptionPutLocation.
''' </summary>
Public Class frmDB_MaskeColor
#Region "Form Methoden"
    Private Sub frmDB_MaskeColor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        OptionGetLocation(Me, "")
        SetHelpTopic(Me, "MenuMitglieder_MaskColor")
    End Sub
    Private Sub frmDB_MaskeColor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        OptionPutLocation(Me, "")
    End Sub
#End Region

#Region "Beim Öffnen des Form zu füllen oder auszulesen beim Schließen"
    ''' <summary>
    ''' The field name is only shown as text on the preview label and is not stored anywhere for
    ''' reading back.
    ''' </summary>
    WriteOnly Property MyActField As String
        Set(value As String)
            laMuster.Text = "Datenfeld: " & value
        End Set
    End Property

    Property MyForeColor As Color
        Get
            MyForeColor = laMuster.ForeColor
        End Get
        Set(value As Color)
            laMuster.ForeColor = value
        End Set
    End Property

    Property MyBackColor As Color
        Get
            MyBackColor = laMuster.BackColor
        End Get
        Set(value As Color)
            laMuster.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' The getter reads the label's font, but the setter goes through checkBold and SetFontStyle,
    ''' so a value that is set and then read back round-trips through the rebuilt font.
    ''' </summary>
    Property MyFontBold As Boolean
        'Status Font bold
        Get
            MyFontBold = laMuster.Font.Bold
        End Get
        Set(value As Boolean)
            checkBold.Checked = value
            SetFontStyle()
        End Set
    End Property

    ''' <summary>
    ''' The setter changes only the check box. laMuster.Enabled is updated only when the user clicks
    ''' checkRO.
    ''' </summary>
    Property MyReadOnly As Boolean
        'Status Readonly = not enabled
        Get
            MyReadOnly = checkRO.Checked
        End Get
        Set(value As Boolean)
            checkRO.Checked = value
            SetFontStyle()
        End Set
    End Property

    Property MyHide As Boolean
        'Status Hide = Visible
        Get
            MyHide = checkHide.Checked
        End Get
        Set(value As Boolean)
            checkHide.Checked = value
            SetFontStyle()
        End Set
    End Property

    ReadOnly Property MyWindows As Boolean
        'Status : OS DeviceCap Windows / TaltaNo InputBox / Frame
        Get
            MyWindows = radWindows.Checked
        End Get
    End Property

    ReadOnly Property MyTaltaNo As Boolean
        Get
            'Status TaltaNo InputBox 
            MyTaltaNo = radTaltaNo.Checked
        End Get
    End Property

    ReadOnly Property MyActColor As Boolean
        'Nur das gelistete Datenfeld ändern
        Get
            MyActColor = radActColor.Checked
        End Get
    End Property

    ReadOnly Property MyFontBoldAll As Boolean
        'Alle Datenfelder als Font.bold definieren
        Get
            MyFontBoldAll = radBold.Checked
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other scope radio buttons, this one can also be preset by the caller.
    ''' </summary>
    Property MyShowAll As Boolean
        'Alle Datenfelder explizit zeigen
        Get
            MyShowAll = radAll.Checked
        End Get
        Set(value As Boolean)
            radAll.Checked = value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' Cancelling the colour dialog leaves the preview as it was. The same dialog serves both
    ''' colour buttons.
    ''' </summary>
    Private Sub btnBackColor_Click(sender As Object, e As EventArgs) Handles btnBackColor.Click
        If ColorDialog1.ShowDialog(Me) = DialogResult.OK Then
            laMuster.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub btnForeColor_Click(sender As Object, e As EventArgs) Handles btnForeColor.Click
        If ColorDialog1.ShowDialog(Me) = DialogResult.OK Then
            laMuster.ForeColor = ColorDialog1.Color
        End If
    End Sub

#Region "Eventhandlers"
    Private Sub myCancel_MyClick() Handles myCancel.MyClick
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The OK result tells the caller that the preview and check boxes now hold the values to read
    ''' back through the properties.
    ''' </summary>
    Private Sub myOK_MyClick() Handles myOK.MyClick
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub checkBold_Click(sender As Object, e As EventArgs) Handles checkBold.Click
        SetFontStyle()
    End Sub

    ''' <summary>
    ''' Builds the font from the form's font, not the label's current one, so the family and size
    ''' always follow the form and only the bold flag changes.
    ''' </summary>
    Private Sub SetFontStyle()
        Dim myFS As FontStyle
        Dim myNewFont As Font

        If checkBold.Checked Then
            myFS = FontStyle.Bold
        Else
            myFS = FontStyle.Regular
        End If
        myNewFont = New Font(Me.Font, myFS)

        laMuster.Font = myNewFont
    End Sub

    ''' <summary>
    ''' Read-only is previewed as a disabled label and hide as an invisible one, each the inverse of
    ''' its check box.
    ''' </summary>
    Private Sub checkcheckRO_Click(sender As Object, e As EventArgs) Handles checkRO.Click
        laMuster.Enabled = Not checkRO.Checked
    End Sub

    Private Sub checkHide_Click(sender As Object, e As EventArgs) Handles checkHide.Click
        laMuster.Visible = Not checkHide.Checked
    End Sub

    ''' <summary>
    ''' One handler serves three radio buttons. A switch fires CheckedChanged on both the old and
    ''' the new button, so radSingle is always re-evaluated.
    ''' </summary>
    Private Sub rad_CheckedChanged(sender As Object, e As EventArgs) Handles radTaltaNo.CheckedChanged, radWindows.CheckedChanged, radSingle.CheckedChanged
        btnBackColor.Enabled = radSingle.Checked
        btnForeColor.Enabled = radSingle.Checked
        checkBold.Enabled = radSingle.Checked
        checkRO.Enabled = radSingle.Checked
        checkHide.Enabled = radSingle.Checked
    End Sub

#End Region
End Class
