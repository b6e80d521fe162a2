''' <summary>
''' Öffnet sich beim 2-klick auf ein Feld auf der frmDruck
''' Ausrichtung wird bsw. nicht verwendet !!!!
''' </summary>
''' <remarks></remarks>
Public Class frmDruck_FieldProps
    ''' <summary>
    ''' Objekt holds the field kind ("Text", "FVar", "FFix" or "FSum"). Load reads it to choose the
    ''' dialog layout, the three radio handlers change it, and DialogOK writes it as the first
    ''' segment of the Tag string.
    ''' </summary>
    Private Objekt As String
    Private FName  As String
    Private Conte  As String

    ''' <summary>
    ''' These style flags are unpacked from the Tag in Load only to build the starting font.
    ''' DialogOK reads bold, italic, underline and strikeout back from the text box font instead, so
    ''' of these fields only FAlig reaches the output directly.
    ''' </summary>
    Private FBold As Boolean
    Private FItal As Boolean
    Private FLine As Boolean
    Private FSOut As Boolean
    Private FAlig As Integer

    ''' <summary>
    ''' FColr is an ARGB integer, turned into a colour with Color.FromArgb. PColr and PWidt are
    ''' filled from the Tag, but DialogOK writes fixed zeros for them.
    ''' </summary>
    Private FColr As Integer
    Private PColr As Integer

    Private FSize As Single
    Private PWidt As Single
    '---------------------------------------------------------------------------
    ' Label aus Tag-Property auslesen + in Dialog abbilden
    '---------------------------------------------------------------------------
    Private Sub FieldProps_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The style starts at 0 (FontStyle.Regular) so each set flag can be ORed in. For example,
        ' FBold and FLine give Bold Or Underline.
        Dim neuerStil As FontStyle
        neuerStil = 0

        SetHelpTopic(Me, "Druck Datenfelder")

        ' The Tag must already hold the encoded field when the form loads, because LabPicTagsToVar
        ' fills all the fields from it through ByRef arguments.
        LabPicTagsToVar(Me.Tag, Objekt, FName, FAlig, FSize, FBold, FItal, FLine, FSOut, FColr, PWidt, PColr, Conte)

        If FBold = True Then neuerStil = FontStyle.Bold
        If FItal = True Then neuerStil = neuerStil Or FontStyle.Italic
        If FLine = True Then neuerStil = neuerStil Or FontStyle.Underline
        If FSOut = True Then neuerStil = neuerStil Or FontStyle.Strikeout

        Dim newFont As Font = New Font(FName, FSize, neuerStil)

        texFeld.Font = newFont
        texFeld.Text = Conte
        texFeld.ForeColor = Color.FromArgb(FColr)

        ' A "Text" kind matches none of these checks, so all three kind buttons stay unchecked.
        ' Setting Checked here raises their CheckedChanged handlers, which assign the same Objekt
        ' value again.
        If Objekt = "FVar" Then radVari.Checked = True
        If Objekt = "FFix" Then radFix.Checked = True
        If Objekt = "FSum" Then radSum.Checked = True

        ' Text fields get a short form without the kind and alignment groups, and the combo offers
        ' placeholder tokens instead of database fields.
        If Objekt = "Text" Then
            Me.Text = "Eigenschaften des Text-Feldes"
            texFeld.BackColor = Color.White

            labFelder.Text = "Besondere Felder:"

            GroupBox1.Visible = False
            GroupBox2.Visible = False

            Me.Height = 200

            coxDBFields.Items.Clear()
            coxDBFields.Items.Add("{Zeilen}")
            coxDBFields.Items.Add("{Seite}")
            coxDBFields.Items.Add("{Seiten}")
            coxDBFields.Items.Add("{Datum }")
            coxDBFields.Text = "Bitte wählen Sie..."

            ' Forcing alignment 1 means DialogOK writes FAlig=1 for every text field, whatever the
            ' Tag held.
            FAlig = 1

        Else


            Me.Text = "Eigenschaften des Daten-Feldes"

            texFeld.BackColor = Color.LightSkyBlue

            labFelder.Text = "Felder der Datenbank:"

            GroupBox1.Visible = True
            GroupBox2.Visible = True
            Me.Height = 338

            ' The combo is filled with database field names, with the field's current content also
            ' passed in.
            ComboFillListenSQLFields(coxDBFields, Conte)

            ' An FAlig value outside 1 to 5 leaves every alignment button unchecked, and FAlig
            ' keeps that value until a button is clicked.
            Select Case FAlig
                Case 1
                    RadioButton1.Checked = True
                Case 2
                    RadioButton2.Checked = True
                Case 3
                    RadioButton3.Checked = True
                Case 4
                    RadioButton4.Checked = True
                Case 5
                    RadioButton5.Checked = True
            End Select

        End If

        ' Math.Round uses round-half-to-even by default, so a size of 10.5 shows as 10 and 11.5
        ' shows as 12.
        labFont.Text = texFeld.Font.Name & " " & Math.Round(texFeld.Font.Size)


    End Sub
    '---------------------------------------------------------------------------
    ' Formatdialog aufrufen
    '---------------------------------------------------------------------------
    Private Sub btnFormat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFormat.Click
        ' ShowColor lets the dialog return a colour as well as a font. The dialog opens on the
        ' text box's current font and colour, and both are applied only when the user confirms
        ' with OK.
        FontDialog1.ShowColor = True

        Dim txtFont As Font
        txtFont = New Font(texFeld.Font, texFeld.Font.Style)

        texFeld.Font = txtFont

        FontDialog1.Font = texFeld.Font
        FontDialog1.Color = texFeld.ForeColor

        If FontDialog1.ShowDialog() = DialogResult.OK Then
            txtFont = New Font(FontDialog1.Font, FontDialog1.Font.Style)
            texFeld.Font = txtFont

            labFont.Text = txtFont.Name & " " & Math.Round(txtFont.Size)

            texFeld.ForeColor = FontDialog1.Color
        End If

    End Sub
    '---------------------------------------------------------------------------
    ' Keypress Auswertung
    '---------------------------------------------------------------------------
    Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Key code 27 is Escape and cancels the dialog. Key code 13 is Enter and confirms it,
        ' exactly like the OK button.
        If Asc(e.KeyChar) = 27 Then DialogCL()
        If Asc(e.KeyChar) = 13 Then DialogOK()
    End Sub
    '---------------------------------------------------------------------------
    ' Button-Schnittstelle Abbrechen behandeln
    '---------------------------------------------------------------------------
    Public Sub mybCancel_Click() Handles mybCancel.MyClick
        DialogCL()
    End Sub
    '---------------------------------------------------------------------------
    ' Button-Schnittstelle OK behandeln
    '---------------------------------------------------------------------------
    Public Sub mybOK_Click() Handles mybOK.MyClick
       DialogOK()
    End Sub

    Public Sub DialogCL()
        ' Setting DialogResult on a form shown modally closes it. The Tag is left unchanged here,
        ' so the caller still sees the original encoding.
        DialogResult = DialogResult.Cancel
    End Sub

    Public Sub DialogOK()
        ' Builds the same key=value list that Load decodes, for example
        ' "FVar;FName=Arial;FAlig=2;FSize=10;FBold=True;...;PColr=0;Conte=Kunde". Conte comes
        ' last, after the fixed zero PWidt and PColr entries.
        Dim Neu As String

        Neu = Objekt
        With texFeld
            Neu = Neu & ";FName=" & .Font.Name
            Neu = Neu & ";FAlig=" & FAlig
            Neu = Neu & ";FSize=" & .Font.Size
            Neu = Neu & ";FBold=" & .Font.Bold
            Neu = Neu & ";FItal=" & .Font.Italic
            Neu = Neu & ";FLine=" & .Font.Underline
            Neu = Neu & ";FSOut=" & .Font.Strikeout
            ' ToArgb yields the signed integer that Load later converts back with Color.FromArgb.
            Neu = Neu & ";FColr=" & .ForeColor.ToArgb

            Neu = Neu & ";PWidt=0"
            Neu = Neu & ";PColr=0"

            Neu = Neu & ";Conte=" & .Text
        End With

        ' The caller reads the result from the Tag once the dialog returns OK.
        Me.Tag = Neu

        labReferenz.Font = texFeld.Font
        labReferenz.Text = texFeld.Text

        DialogResult = DialogResult.OK
    End Sub
    '---------------------------------------------------------------------------
    ' Wort in FeldEditier einfügen
    '---------------------------------------------------------------------------
    Private Sub coxDBFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles coxDBFields.SelectedIndexChanged
        ' For text fields the chosen token is inserted at the caret, so several tokens can be
        ' combined. For data fields the selected name replaces the whole content.
        If Objekt = "Text" Then
            Dim E1 As Int16 = texFeld.SelectionStart
            texFeld.Text = texFeld.Text.Insert(E1, coxDBFields.SelectedItem)
            texFeld.SelectAll()
            texFeld.Focus()
        Else
            texFeld.Text = coxDBFields.SelectedItem
        End If
    End Sub


    ''' <summary>
    ''' All five alignment buttons share this handler, which maps whichever button is checked after
    ''' the click to FAlig values 1 to 5.
    ''' </summary>
    Private Sub RadioButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click, RadioButton2.Click, RadioButton3.Click, RadioButton4.Click, RadioButton5.Click
        If RadioButton1.Checked = True Then FAlig = 1
        If RadioButton2.Checked = True Then FAlig = 2
        If RadioButton3.Checked = True Then FAlig = 3
        If RadioButton4.Checked = True Then FAlig = 4
        If RadioButton5.Checked = True Then FAlig = 5
    End Sub

    ''' <summary>
    ''' Each kind button stores its code in Objekt when checked and highlights itself. When
    ''' unchecked, it returns to the system control colour.
    ''' </summary>
    Private Sub radFix_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radFix.CheckedChanged
        If radFix.Checked = True Then
            radFix.BackColor = Color.LightBlue
            Objekt = "FFix"
        Else
            radFix.BackColor = SystemColors.Control
        End If
    End Sub

    Private Sub radVari_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radVari.CheckedChanged
        If radVari.Checked = True Then
            radVari.BackColor = Color.Yellow
            Objekt = "FVar"
        Else
            radVari.BackColor = SystemColors.Control
        End If
    End Sub

    Private Sub radSum_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radSum.CheckedChanged
        If radSum.Checked = True Then
            radSum.BackColor = Color.Silver
            Objekt = "FSum"
        Else
            radSum.BackColor = SystemColors.Control
        End If
    End Sub
End Class
