''' <summary>
''' Settings dialog that loads the program's global display, backup, font, autocomplete, text
''' encoding, export separator and function-reduction values into its controls on Load. On OK,
''' Übernehmen writes the edited values back to the globals and persists them with SaveSetting.
''' SetScreenProps and ShowPicMuster keep the preview label, picture box and full-screen checkbox in
''' step whenever colour, image or mode changes. A stored password gates editing: SetControls
''' disables the group boxes and OK until the old password is typed, and the field PassWord carries
''' any new password to OptionPut on OK. Separate buttons write or clear screen and function values
''' as per-computer options, while Cancel or Escape close without applying anything.
''' </summary>
Public Class frmAllg_Einstellungen
    Inherits System.Windows.Forms.Form
    Dim LanguageChanged As Boolean = False
    ''' <summary>
    ''' Holds the password read on Load and, once confirmed twice in texPWD_1_TextChanged, the new
    ''' password that myOK_MyClick stores.
    ''' </summary>
    Private PassWord As String 'Paßwort für die Einstellungen

    Private Sub frmAllg_Options_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetHelpTopic(Me, "MenuAllgemein_Einstellungen")

        laMuster.ForeColor = GloScrFore
        laMuster.BackColor = GloScrBack
        laScreenPic.Text = GloScrBMP
        checkFull.Checked = GloScrVoll
        ' GloSicherKopien packs two settings into one number: the magnitude is the backup count
        ' and the sign is the protocol flag. For example, -3 shows "3" with the checkbox cleared,
        ' and 0 also leaves it cleared.
        texSicherKopien.Text = Math.Abs(GloSicherKopien)
        checkSichProt.Checked = (GloSicherKopien > 0)

        checkAuto.Checked = GloAutoCmpl

        'Anzeige der Schriftart:
        laFont.Font = GloFontRegular
        laFontN.Text = GloFontRegular.Name
        laFontS.Text = GloFontRegular.Size

        'Anzeige des Bildschirmhintergrundes
        SetScreenProps()

        'Datenübernahme der Encoding-Parameter
        Dim myEncName As String = GloEncoding.EncodingName
        'Hier müssen ganz bestimmte Strings vorliegen:
        If InStr(myEncName, "DOS") Then
            radDOS.Checked = True
        End If
        If InStr(myEncName, "ASCII") Then
            radASCII.Checked = True
        End If
        If InStr(myEncName, "UTF-8") Then
            radUTF8.Checked = True
        End If
        If InStr(myEncName, "Windows") Then
            radANSI.Checked = True
        End If

        'Trennzeichen für den Textexport
        'Nur gezielte Eingabe ist erlaubt!
        If GloCSVChar = vbTab Then
            checkTAB.Checked = True
            teCSVChar.Text = ";"
        Else
            checkTAB.Checked = False
            teCSVChar.Text = GloCSVChar
        End If

        'Setzen der Funktionen
        checkRed1.Checked = ((GloFunctionReduc And 1) = 1)
        checkRed2.Checked = ((GloFunctionReduc And 2) = 2)
        checkRed3.Checked = ((GloFunctionReduc And 4) = 4)
        checkRed4.Checked = ((GloFunctionReduc And 8) = 8)

        'Bildschirm- und Menüvorgaben zur PC-Spezifizierung
        btnBildEintragen.Enabled = (GloDBLocalOrServer <> "")
        btnBildLöschen.Enabled = btnBildEintragen.Enabled
        btnFktnEintragen.Enabled = btnBildEintragen.Enabled
        btnFktnLöschen.Enabled = btnBildEintragen.Enabled

        'Paßwortabfrage
        PassWord = OptionGet("Passwort")
        ' An empty stored password unlocks the whole dialog at once; otherwise only the password
        ' box stays usable.
        SetControls(PassWord = "")
        btnBildLöschen.Enabled = (OptionGet("Bildschirm_Hintergrund") <> "")
        btnFktnLöschen.Enabled = (OptionGet("FunktionenAus") <> "")
    End Sub

    Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Select Case Asc(e.KeyChar)
            ' Asc of the Escape key character is 27, which equals Keys.Escape, so Escape closes
            ' the dialog without applying changes.
            Case Keys.Escape
                Close()
        End Select
    End Sub

    Private Sub myOK_MyClick() Handles myOK.MyClick
        Übernehmen()
        myfrmMain_Start.MDIBackground()
        OptionPut("Passwort", PassWord)
        Close()
    End Sub

    Private Sub myCL_MyClick() Handles myCL.MyClick
        Close()
    End Sub
    Private Sub Übernehmen()
        'Übernahme der Farbparameter
        GloScrFore = laMuster.ForeColor
        GloScrBack = laMuster.BackColor
        GloScrBMP = laScreenPic.Text
        GloScrVoll = checkFull.Checked
        GloScrVoll = checkFull.Checked
        SaveSetting(Application.ProductName, "Bildschirm", "Hintergrund", CStr(GloScrBack.ToArgb))
        SaveSetting(Application.ProductName, "Bildschirm", "Vordergrund", CStr(GloScrFore.ToArgb))
        SaveSetting(Application.ProductName, "Bildschirm", "Bilddatei", GloScrBMP)
        SaveSetting(Application.ProductName, "Bildschirm", "Vollbild", CStr(GloScrVoll))

        'Übernahme der Datensicherheit
        GloSicherKopien = Val(texSicherKopien.Text)
        ' A cleared protocol checkbox is stored as a negative count. For example, "3" unchecked
        ' becomes -3. Text that Val cannot read becomes 0.
        If Not checkSichProt.Checked Then
            GloSicherKopien = -GloSicherKopien
        End If
        SaveSetting(Application.ProductName, "Parameter", "Datensicherheit", CStr(GloSicherKopien))

        'Übernahme der Schriftart
        GloFontRegular = laFont.Font
        ' The bold companion font is rebuilt from the chosen face and size. btnFont_Click has
        ' already checked that this face can be created in bold.
        GloFontBold = New System.Drawing.Font(laFont.Font.Name, laFont.Font.Size, System.Drawing.FontStyle.Bold)
        SaveSetting(Application.ProductName, "Parameter", "FontName", GloFontRegular.Name)
        SaveSetting(Application.ProductName, "Parameter", "FontSize", CStr(GloFontRegular.Size))

        'Übernahme der Autokorrektur
        GloAutoCmpl = checkAuto.Checked
        SaveSetting(Application.ProductName, "Parameter", "AutoComplete", CStr(GloAutoCmpl))

        'Sprachauswahl
        If radDOS.Checked Then
            ' Code page 852 is a DOS code page. Encoding.Default is the system ANSI code page.
            GloEncoding = System.Text.Encoding.GetEncoding(852)
        End If
        If radASCII.Checked Then
            GloEncoding = System.Text.Encoding.ASCII
        End If
        If radANSI.Checked Then
            GloEncoding = System.Text.Encoding.Default
        End If
        If radUTF8.Checked Then
            GloEncoding = System.Text.Encoding.UTF8
        End If
        ' The encoding is saved by its display name, which is the same kind of string the Load
        ' handler searches for "DOS", "ASCII", "UTF-8" or "Windows".
        SaveSetting(Application.ProductName, "Parameter", "Encoding", GloEncoding.EncodingName)

        'Trennzeichen für den Textexport
        If checkTAB.Checked Then
            GloCSVChar = vbTab
        Else
            GloCSVChar = teCSVChar.Text
        End If
        ' An empty separator box falls back to a semicolon, so the export always has a separator.
        If GloCSVChar = "" Then GloCSVChar = ";"
        SaveSetting(Application.ProductName, "Parameter", "CSVChar", CStr(GloCSVChar))

        'Übernahme der Funktionsreduzierung
        GloFunctionReduc = 0
        If checkRed1.Checked Then
            GloFunctionReduc += 1
        End If
        If checkRed2.Checked Then
            GloFunctionReduc += 2
        End If
        If checkRed3.Checked Then
            GloFunctionReduc += 4
        End If
        If checkRed4.Checked Then
            GloFunctionReduc += 8
        End If
        SaveSetting(Application.ProductName, "Parameter", "FunktionenAus", CStr(GloFunctionReduc))
    End Sub

    ''' <summary>
    ''' Only the controls are reset here. The encoding, backup count and other values are persisted
    ''' only if OK is pressed afterwards. The full-screen and protocol checkboxes are left as they
    ''' are.
    ''' </summary>
    Private Sub btnReset_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReset.Click
        'Reset der Parameter
        laMuster.BackColor = SystemColors.Control
        laMuster.ForeColor = Color.Black
        laScreenPic.Text = ""
        texSicherKopien.Text = "3"
        Dim myFont As New System.Drawing.Font("Arial", 10)
        laFontN.Text = myFont.Name
        laFontS.Text = myFont.Size
        laFont.Font = myFont
        checkAuto.Checked = True
        radANSI.Checked = True
        teCSVChar.Text = ";"
        SetScreenProps()
    End Sub

    Private Sub btnBackColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBackColor.Click
        If ColorDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            laMuster.BackColor = ColorDialog1.Color
            SetScreenProps()
        End If
    End Sub

    Private Sub btnForeColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnForeColor.Click
        If ColorDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            laMuster.ForeColor = ColorDialog1.Color
            SetScreenProps()
        End If
    End Sub

    ''' <summary>
    ''' Cancelling the file dialog deliberately clears the background image rather than keeping the
    ''' previous one.
    ''' </summary>
    Private Sub btnPicture_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPicture.Click
        'Vorgaben:
        OpenFileDialog1.Filter = "Alle Bildformate|*.bmp;*.dib;*.gif;*.jpg;*.ico;*.cur;*.wmf;*.emf" & _
                                  "|Bitmaps (*.bmp;*.dib)|*.bmp;*.dib" & _
                                  "|GIF Bilder (*.gif)|*.gif" & _
                                  "|JPEG Bilder (*.jpg)|*.jpg" & _
                                  "|Metafiles (*.wmf;*.emf)|*.wmf;*.emf" & _
                                  "|Icons (*.ico;*.cur)|*.ico;*.cur" & _
                                  "|Alle Dateien (*.*)|*.*"
        OpenFileDialog1.Title = "Bilddatei öffnen"

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            laScreenPic.Text = OpenFileDialog1.FileName
        Else
            MessageBox.Show("Das Hintergrundbild wird entfernt.", "Hintergrundbild", MessageBoxButtons.OK, MessageBoxIcon.Information)
            laScreenPic.Text = ""
        End If
        SetScreenProps()
    End Sub

    Private Sub checkFull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkFull.Click
        SetScreenProps()
    End Sub

    Private Sub ShowPicMuster()
        'Muster des Bildes zeichnen
        Dim BildH As Single
        ' BildH is the image's height-to-width ratio, and the preview box is at most 136 by 96. A
        ' 400x200 image gives 0.5, which is below 96/136 ≈ 0.706, so the height shrinks to 136*0.5
        ' = 68. A 200x400 image gives 2, so the width becomes 96/2 = 48. In full-screen mode the
        ' box keeps 136x96 and the image is stretched or cropped by the control.
        Dim BildW As Single = 136
        Dim BildP As Single = 96
        'BildW und BildP sind die konstanten Größen von picMuster
        Dim AltBild As System.Drawing.Image = picMuster.Image
        If laScreenPic.Text = "" Then
            picMuster.Image = Nothing
        Else
            Try
                Using AktBild As System.Drawing.Image = System.Drawing.Image.FromFile(laScreenPic.Text)
                    BildH = AktBild.Height / AktBild.Width
                    picMuster.Width = BildW
                    picMuster.Height = BildP
                    If Not checkFull.Checked Then
                        If BildH > (BildP / BildW) Then
                            'Hohes Bild
                            picMuster.Width = BildP / BildH
                        Else
                            'Breites Bild
                            picMuster.Height = BildW * BildH
                        End If
                    End If
                    ' The image is copied into a new Bitmap because the Using block disposes the
                    ' file-based image, which releases the file lock that Image.FromFile holds. An
                    ' unreadable file simply leaves the preview empty.
                    picMuster.Image = New System.Drawing.Bitmap(AktBild)
                End Using
            Catch ex As Exception
                picMuster.Image = Nothing
            End Try
        End If
        If AltBild IsNot Nothing Then AltBild.Dispose()
    End Sub

    Private Sub btnFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFont.Click
        FontDialog1.Font = laFont.Font
        ' The dialog result is not checked, so on Cancel the dialog's font, which was preset from
        ' laFont, is applied again unchanged.
        FontDialog1.ShowDialog()
        Try
            ' Creating the bold variant first makes a face without a bold style throw here and
            ' land in the Catch. That protects Übernehmen, which later builds GloFontBold.
            Dim myFont As New System.Drawing.Font(FontDialog1.Font.Name, FontDialog1.Font.Size, System.Drawing.FontStyle.Bold)
            myFont = New System.Drawing.Font(FontDialog1.Font.Name, FontDialog1.Font.Size, System.Drawing.FontStyle.Regular)
            laFont.Font = myFont
            laFontN.Text = myFont.Name
            laFontS.Text = myFont.Size
        Catch ex As Exception
            MessageBox.Show("Die Schriftart " + FontDialog1.Font.Name + vbCrLf + "ist ungeeignet.", "Schriftart", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub SetScreenProps()
        ' The full-screen option only makes sense with an image, so it is disabled and the preview
        ' is hidden when no file is chosen.
        If laScreenPic.Text = "" Then
            picMuster.Visible = False
            checkFull.Enabled = False
        Else
            picMuster.Visible = True
            checkFull.Enabled = True
        End If
        ShowPicMuster()
    End Sub

    Private Sub checkTAB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles checkTAB.CheckedChanged
        teCSVChar.Enabled = Not checkTAB.Checked
        If checkTAB.Checked Then
            teCSVChar.Text = ";"
        End If
    End Sub

    Private Sub rad_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Saves an empty language setting and flags the change. No Handles clause connects this
        ' method to any control.
        SaveSetting(Application.ProductName, "Parameter", "Sprache", "")
        LanguageChanged = True
    End Sub

    Private Sub texPWD_1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles texPWD_1.TextChanged, texPWD_2.TextChanged
        'Das Paßwort muß erst wiederholt werden, um die Sicher-
        'Heitsabfrage zu durchlaufen:
        If PassWord = texPWD_1.Text Then
            'Das alte Passwort wurde richtig eingegeben,
            'der zweite Eintrag für das neue Passwort erscheint:
            labPWD_2.Visible = True
            texPWD_2.Visible = True
            'Alle Controls freigeben:
            SetControls(True)
        Else
            'Neues Paßwort setzen:
            picOK.Visible = texPWD_2.Visible AndAlso (texPWD_1.Text = texPWD_2.Text)
            If picOK.Visible Then PassWord = texPWD_1.Text
        End If
    End Sub
    ''' <summary>
    ''' Visible=True unlocks editing and shows OK. False leaves only the password group usable, and
    ''' only if GloDBLocalOrServer is non-empty.
    ''' </summary>
    Private Sub SetControls(ByVal Visible As Boolean)
        labPWD_2.Visible = Visible
        texPWD_2.Visible = Visible
        myOK.Visible = Visible
        btnReset.Enabled = Visible
        'GroupBoxen enablen
        For Each obj As Control In Me.Controls
            ' The match is made on the control's type name through InStr, so only top-level
            ' controls of this form are considered, not nested ones.
            If InStr("GroupBox", obj.GetType.Name.ToString) > 0 Then
                obj.Enabled = Visible
            End If
        Next
        'Allerdings sollen Paßwort-Control enabled bleiben,
        'also erst heruach das GroupPWD enablen:
        groupPWD.Enabled = True
        If GloDBLocalOrServer = "" Then
            groupPWD.Enabled = False
        End If

        Me.ActiveControl = texPWD_1
    End Sub

    Private Sub picView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picView.Click
        'Paßwort anzeigen oder verstecken
        texPWD_1.UseSystemPasswordChar = Not texPWD_1.UseSystemPasswordChar
        ' Both boxes are kept in the same masking state, so they are always shown or hidden
        ' together.
        texPWD_2.UseSystemPasswordChar = texPWD_1.UseSystemPasswordChar
    End Sub

    Private Sub btnBildEintragen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBildEintragen.Click
        'Den Bildschirm aus dem Berich am aktuellen Rechner
        'spezifizieren lassen
        OptionPut("Bildschirm_Hintergrund", CStr(GloScrBack.ToArgb))
        OptionPut("Bildschirm_Vordergrund", CStr(GloScrFore.ToArgb))
        OptionPut("Bildschirm_Bilddatei", GloScrBMP)
        OptionPut("Bildschirm_Vollbild", CStr(GloScrVoll))
        btnBildLöschen.Enabled = True
    End Sub

    Private Sub btnBildLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBildLöschen.Click
        'Bildschirmeinstellungen Allgemein wieder zulassen:
        OptionPut("Bildschirm_Hintergrund", "")
        OptionPut("Bildschirm_Vordergrund", "")
        OptionPut("Bildschirm_Bilddatei", "")
        OptionPut("Bildschirm_Vollbild", "")
        btnBildLöschen.Enabled = False
    End Sub

    Private Sub btnFktnEintragen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFktnEintragen.Click
        'Die reduzierten Funktionen am aktuellen Rechner spezifizieren
        Dim myfktn As Short = 0
        If checkRed1.Checked Then
            myfktn += 1
        End If
        If checkRed2.Checked Then
            myfktn += 2
        End If
        If checkRed3.Checked Then
            myfktn += 4
        End If
        If checkRed4.Checked Then
            myfktn += 8
        End If
        OptionPut("FunktionenAus", CStr(myfktn))
        btnFktnLöschen.Enabled = True
    End Sub

    Private Sub btnFktnLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFktnLöschen.Click
        'Die reduzierten Funktionen am aktuellen Rechner wieder aufheben
        OptionPut("FunktionenAus", "")
        btnFktnLöschen.Enabled = False
    End Sub
End Class
