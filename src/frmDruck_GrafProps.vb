' Edits one graphic object of a print layout and previews it live: an image from a file or a
' database field, a QR code from text or a field, or text in a frame or ellipse. On load the
' settings arrive in Me.Tag and are spread into the fields below. Every control handler then
' updates a field and invalidates picGrafik, whose Paint handler redraws the preview from those
' fields alone. Objekt carries the kind and shape as a short code that rad_CheckedChanged rebuilds
' and the shape radios patch. OK writes all fields back into Me.Tag as one semicolon-separated
' string.
Imports System.Drawing.Drawing2D
Imports System.IO

Public Class frmDruck_GrafProps
    ''' <summary>
    ''' Reused by every repaint; Paint resets its width, dash style and colour from PWidt and PColr
    ''' each time.
    ''' </summary>
    Dim pen As New Pen(Color.Black, 3)
    ''' <summary>
    ''' Object code: the first two characters give the kind (Ra text, Bi image or QR code), the rest
    ''' the shape (Re frame, Ru ellipse), or QT/QD after Bi for a QR code from typed text or from a
    ''' field.
    ''' </summary>
    Dim Objekt As String
    Dim FName As String      'Fontname
    Dim Conte As String      'Text des Objekts
    Dim FBold As Boolean     'Fontstil fett
    Dim FItal As Boolean     'Fontstil kursiv
    Dim FLine As Boolean     'Fontstil unterstrichen
    Dim FSOut As Boolean     'Fontstil durchgestrichen
    Dim QRCode As Boolean    'True, wenn Bild ein QR-Code ist
    ''' <summary>
    ''' 1 fits the image while keeping its aspect ratio; any other value stretches it over the whole
    ''' preview.
    ''' </summary>
    Dim FAlig As Integer     'Alignment
    ''' <summary>
    ''' FColr and PColr hold ARGB integers from ToArgb and are turned back with Color.FromArgb.
    ''' </summary>
    Dim FColr As Integer     'Fontfarbe
    Dim PColr As Integer     'Stiftattribute
    Dim FSize As Single      'Fontgröße
    ''' <summary>
    ''' 0 makes Paint draw the outline dotted.
    ''' </summary>
    Dim PWidt As Single      'Stiftattribute

    Private Sub picGrafik_Paint(sender As Object, e As PaintEventArgs) Handles picGrafik.Paint
        Dim brush As SolidBrush = Nothing
        Dim format As StringFormat = Nothing
        Dim font As Font = Nothing
        Dim FStyle As FontStyle = Nothing

        ' GDI+ draws a zero-width pen as a thin line, so the dotted style marks a zero-width
        ' outline in the preview.
        pen.Width = PWidt
        If pen.Width = 0 Then
            pen.DashStyle = DashStyle.Dot
        Else
            pen.DashStyle = DashStyle.Solid
        End If

        pen.Color = Color.FromArgb(PColr)   '& Farbe ruft eine Methode auf
        Dim rect As RectangleF = New RectangleF
        Dim Rekt As Rectangle = New Rectangle
        '------------------------------------------------------------------
        ' Koordinaten sind für rect und rekt immer gleich
        '------------------------------------------------------------------

        Rekt.X = PWidt / 2
        ' Inset by half the pen width and shrunk by the full width plus one, so the stroke stays
        ' inside the box; e.g. a 200x100 box with PWidt 4 gives X=2, Y=2, Width 195, Height 95.
        Rekt.Y = PWidt / 2
        Rekt.Width = picGrafik.Width - PWidt - 1
        Rekt.Height = picGrafik.Height - PWidt - 1
        ' Covers image and QR objects; Substring needs Objekt to hold at least two characters.
        If Objekt.Substring(0, 2) = "Bi" Then
            Dim Bild As Image
            Dim BildRekt As Rectangle = New Rectangle(0, 0, picGrafik.Width, picGrafik.Height)
            Dim NewRekt As Rectangle
            Dim NewQuote, NewW_H As Single
            ' Clips to an ellipse over the whole box so the image appears round; the clip stays in
            ' force for the outline drawn later.
            If Mid(Objekt, 3) = "Ru" Then
                Dim BildRuStr As New GraphicsPath
                BildRuStr.AddEllipse(BildRekt)
                e.Graphics.SetClip(BildRuStr)
            End If
            '------Wenn _T_Q_ vorhanden, append QRCode als Bild-------------
            If Mid(Objekt, 3, 1) = "Q" Then
                ' For a QR code Conte is either the typed text or the selected field name, and the
                ' code is generated from that string.
                Bild = GenerateQRCode(Conte)
            Else
                ' A path that does not exist, such as a field name, falls back to the placeholder
                ' image in picAccess.
                If File.Exists(Conte) Then
                    Bild = Image.FromFile(Conte)
                Else
                    Bild = picAccess.Image
                End If
            End If
            If FAlig = 1 Then                 'Bild auf Rechteck einpassen
                ' E.g. a 400x200 image in a 200x150 box gives ratio 2 > 1.33, so height 200/2 =
                ' 100 and the rectangle is (0, 25, 200, 100), centred vertically.
                NewQuote = Bild.Width / Bild.Height
                If NewQuote > picGrafik.Width / picGrafik.Height Then   'Breites Bild verkleinern
                    NewW_H = picGrafik.Width / NewQuote
                    NewRekt = New Rectangle(0, (picGrafik.Height - NewW_H) / 2, picGrafik.Width, NewW_H)
                Else                       'Hohes Bild verkleinern
                    NewW_H = picGrafik.Height * NewQuote
                    NewRekt = New Rectangle((picGrafik.Width - NewW_H) / 2, 0, NewW_H, picGrafik.Height)
                End If
            Else                              'Oder Bild strecken  
                NewRekt = BildRekt
            End If
            e.Graphics.DrawImage(Bild, NewRekt)
            ' The placeholder is kept because it belongs to picAccess; loaded or generated images
            ' are disposed, so every repaint loads or generates them again.
            If Bild IsNot picAccess.Image Then Bild.Dispose()
        End If
        '------------------------------------------------------------------
        ' Zeichnet bei Rahmen und Kreis, also am Anfang und bei Rahmen & Text
        '------------------------------------------------------------------
        If Mid(Objekt, 3) = "Re" Or Mid(Objekt, 3, 1) = "Q" Then
            ' QR codes always get a frame, and so does any object whose shape code is Re.
            e.Graphics.DrawRectangle(pen, Rekt)
        End If
        If Mid(Objekt, 3) = "Ru" Then
            e.Graphics.DrawEllipse(pen, Rekt)
        End If
        ' Only Ra objects draw text; Bi objects never do.
        If Objekt.Substring(0, 2) = "Ra" Then      'Für RaReText
            '--------- Festlegen des Fontstils ------------------
            FStyle = Nothing
            ' FStyle starts as Nothing, i.e. Regular, and each flag is OR-ed in, so any mix of the
            ' four styles works.
            If FBold Then FStyle = FontStyle.Bold
            If FItal Then FStyle = FStyle Or FontStyle.Italic
            If FLine Then FStyle = FStyle Or FontStyle.Underline
            If FSOut Then FStyle = FStyle Or FontStyle.Strikeout
            font = New Font(FName, FSize, FStyle)
            brush = New SolidBrush(Color.FromArgb(FColr))
            format = New StringFormat
            format.Alignment = StringAlignment.Center        'Horizontal
            format.LineAlignment = StringAlignment.Center    'Vertikal
            rect = New RectangleF(Rekt.X, Rekt.Y, Rekt.Width, Rekt.Height)    'Einfachere Struktur
            ' Centred both ways in the same inset rectangle used for the frame or ellipse.
            e.Graphics.DrawString(Conte, font, brush, rect, format)    'Texte liegen grundsätzlich im Rechteck
            format.Dispose()
            font.Dispose()
            brush.Dispose()
        End If
    End Sub

    Private Sub btnColorRand_Click(sender As Object, e As EventArgs) Handles btnColorRand.Click
        If ColorDialog2.ShowDialog(Me) = DialogResult.OK Then
            PColr = ColorDialog2.Color.ToArgb
            picGrafik.Invalidate()
        End If
    End Sub

    Private Sub updownPen_ValueChanged(sender As Object, e As EventArgs) Handles updownPen.ValueChanged
        'Die Breite der Linie für Rechteck, Ellipse oder Kreis
        PWidt = updownPen.Value
        picGrafik.Invalidate()
    End Sub

    Private Sub radRechteck_CheckedChanged(sender As Object, e As EventArgs) Handles radRechteck.CheckedChanged
        ' The Mid statement overwrites from the third character on without changing the length, so
        ' the kind prefix is kept; it also runs when the button is cleared or set from code.
        Mid(Objekt, 3) = "Re"
        picGrafik.Invalidate()
    End Sub

    Private Sub radEllipse_CheckedChanged(sender As Object, e As EventArgs) Handles radEllipse.CheckedChanged
        Mid(Objekt, 3) = "Ru"
        picGrafik.Invalidate()
    End Sub

    ''' <summary>
    ''' Me.Tag is left as received, so the caller keeps the old settings.
    ''' </summary>
    Public Sub mybCancel_Click() Handles mybCancel.MyClick
        pen.Dispose()
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Public Sub mybOK_Click() Handles mybOK.MyClick
        Dim Eintrag As String
        '---- Festlegung für die Zuweisungen im Druckfeld ------
        If radBildDB.Checked Or radQRDB.Checked Then
            ' Database choices store the field name picked in the combo; the others store the
            ' typed text or file path.
            Conte = coxDBFields.SelectedItem
        Else
            Conte = texTextBild.Text
        End If
        ' Only file images are checked, and an empty path passes.
        If radBildDatei.Checked And Conte <> "" Then  'Vorhandensein der Datei prüfen
            If Not File.Exists(Conte) Then
                MessageBox.Show("Die Datei" & vbCrLf & texTextBild.Text & vbCrLf & "existiert nicht.")
                Exit Sub
            End If
        End If

        ' Produces e.g. "RaRe;FName=Arial;FAlig=0;...;PColr=-16777216;Conte=Hallo", with Conte
        ' last.
        Eintrag = Objekt                              'Objektart und Formattextanteile zum Tag
        Eintrag &= ";FName=" & FName
        Eintrag &= ";FAlig=" & FAlig
        Eintrag &= ";FSize=" & FSize
        Eintrag &= ";FBold=" & FBold
        Eintrag &= ";FItal=" & FItal
        Eintrag &= ";FLine=" & FLine
        Eintrag &= ";FSOut=" & FSOut
        Eintrag &= ";FColr=" & FColr
        Eintrag &= ";PWidt=" & PWidt
        Eintrag &= ";PColr=" & PColr
        Eintrag &= ";Conte=" & Conte
        Me.Tag = Eintrag
        pen.Dispose()
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Hides and disables everything, then shows only what the chosen kind needs and rebuilds
    ''' Objekt from "Bi" plus a QR suffix, or "Ra"; sender.Checked is not tested.
    ''' </summary>
    Private Sub rad_CheckedChanged(sender As Object, e As EventArgs) Handles radText.CheckedChanged,
        radBildDB.CheckedChanged, radBildDatei.CheckedChanged, radQRText.CheckedChanged, radQRDB.CheckedChanged
        btnFont.Visible = False
        chStretch.Enabled = False
        radRechteck.Visible = False
        radRechteck.Enabled = False
        radEllipse.Visible = False
        radEllipse.Enabled = False
        texTextBild.Visible = False
        coxDBFields.Visible = False
        btnFilename.Visible = False
        texTextBild.Enabled = False
        Objekt = "Bi"
        Select Case sender.Name
            Case "radText"                         'Text als Grafikobjekt
                btnFont.Visible = True
                radRechteck.Visible = True
                radRechteck.Enabled = True
                radEllipse.Visible = True
                radEllipse.Enabled = True
                laHinweis.Text = "Text:"
                texTextBild.Visible = True
                texTextBild.Enabled = True
                Objekt = "Ra"
            Case "radQRText"                       'Objekt als QR-Kode mit Text generieren
                btnFont.Visible = True
                radRechteck.Visible = True
                laHinweis.Text = "Text:"
                texTextBild.Visible = True
                texTextBild.Enabled = True
                Objekt &= "QT"
            Case "radBildDatei"                    'Bild aus Datei
                radRechteck.Visible = True
                radRechteck.Enabled = True
                radEllipse.Visible = True
                radEllipse.Enabled = True
                chStretch.Enabled = True
                btnFilename.Visible = True
                laHinweis.Text = "Ordner + Name der Bilddatei:"
                texTextBild.Visible = True
            Case "radBildDB"                       'Bild aus DB-Feld
                radRechteck.Visible = True
                radRechteck.Enabled = True
                radEllipse.Visible = True
                radEllipse.Enabled = True
                chStretch.Enabled = True
                coxDBFields.Visible = True
                laHinweis.Text = "Felder des Mitgliederdeatensatzes:"
            Case "radQRDB"                         'Objekt als QR-Kode aus Feldinhalt
                radRechteck.Visible = True
                coxDBFields.Visible = True
                laHinweis.Text = "Felder des Mitgliederdeatensatzes:"
                Objekt &= "QD"
        End Select

        ' Only Ra and plain image codes, still two characters long, take their shape from the
        ' radios; if neither radio is checked, Objekt stays two characters and Paint draws no
        ' outline.
        If Len(Objekt) = 2 Then   'Kennzeichnung Rechteck oder Ellipse als 3. Objektnamenregister
            If radRechteck.Checked Then
                Objekt &= "Re"
            End If
            If radEllipse.Checked Then
                Objekt &= "Ru"
            End If
        End If
        ' Conte is reset from the text box even for database choices, until a combo selection
        ' replaces it.
        Conte = texTextBild.Text
        picGrafik.Invalidate()
    End Sub

    Private Sub chStretch_CheckedChanged(sender As Object, e As EventArgs) Handles chStretch.CheckedChanged
        If chStretch.Checked Then
            FAlig = 1
        Else
            FAlig = 0
        End If
        picGrafik.Invalidate()
    End Sub

    Private Sub btnFilename_Click(sender As Object, e As EventArgs) Handles btnFilename.Click
        OpenFileDialog1.Filter = "Alle Bildformate|*.bmp;*.dib;*.gif;*.jpg;*.ico;*.cur;*.wmf;*.emf" &
        "|Bitmaps (*.bmp;*.dib)|*.bmp;*.dib" &
        "|GIF Bilder (*.gif)|*.gif" &
        "|JPEG Bilder (*.jpg)|*.jpg" &
        "|Metafiles (*.wmf;*.emf)|*.wmf;*.emf" &
        "|Icons (*.ico;*.cur)|*.ico;*.cur"
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            ' Setting the text raises TextChanged, which updates Conte and repaints.
            texTextBild.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub btnFont_Click(sender As Object, e As EventArgs) Handles btnFont.Click
        If FontDialog2.ShowDialog(Me) = DialogResult.OK Then
            ' Copies the font attributes into the fields instead of keeping the dialog's Font
            ' object, so they can be serialised into the tag.
            FName = FontDialog2.Font.Name
            FSize = FontDialog2.Font.Size
            FBold = FontDialog2.Font.Bold
            FItal = FontDialog2.Font.Italic
            FLine = FontDialog2.Font.Underline
            FSOut = FontDialog2.Font.Strikeout
            FColr = FontDialog2.Color.ToArgb
            picGrafik.Invalidate()
        End If
    End Sub

    '--------------------------------------------------------
    ' Detaillierte Beschreibung der einzelnen Formulartypen
    '--------------------------------------------------------
    Private Sub GrafProps_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim i As Int16
        Dim Ueberschrift As String = "Druck Grafikobjekt"
        SetHelpTopic(Me, Ueberschrift)

        ' Passes Me.Tag and all fields to LabPicTagsToVar; everything below relies on the fields
        ' being set from the tag.
        LabPicTagsToVar(Me.Tag, Objekt, FName, FAlig, FSize, FBold, FItal, FLine, FSOut, FColr, PWidt, PColr, Conte)

        ' Keeps the loaded Conte, because the radio and text-box changes below run handlers that
        ' overwrite Conte from texTextBild.
        Dim Euro As String = Conte
        Call ComboFillListenSQLFields(coxDBFields, Conte)
        radRechteck.Checked = (Mid(Objekt, 3) = "Re")
        radEllipse.Checked = (Mid(Objekt, 3) = "Ru")
        radText.Checked = (Mid(Objekt, 1, 2) = "Ra")
        texTextBild.Text = Euro

        ' For QR codes, checking radRechteck first runs its handler, which patches Objekt;
        ' checking the QR radio afterwards makes rad_CheckedChanged rebuild it as BiQT or BiQD.
        ' Substring(3, 1) needs a code of four characters.
        If Objekt.Substring(0, 2) = "Bi" Then              'Wird für Bild UND QR_Code abgehandelt
            If Objekt.Substring(2, 1) = "Q" Then             'QR-Code
                Dim QRArt As String = Objekt.Substring(3, 1)
                radRechteck.Checked = True
                If QRArt = "T" Then                          'Text als Code
                    radQRText.Checked = True
                Else                                         'Feldinhalt als Code
                    radQRDB.Checked = True
                End If
            ElseIf File.Exists(Euro) Then                    'Bild aus Datei
                radBildDatei.Checked = True
                texTextBild.Text = Euro
            Else                                             'Bild aus DB-Feld
                radBildDB.Checked = True
            End If
            '--------- dann Eintrag Anzeigefeld in Combobox
            If radQRDB.Checked Or radBildDB.Checked Then  'Feld im Combo auswählen
                ' The field is selected only when its name is one of the combo items.
                For i = 0 To coxDBFields.Items.Count - 1
                    If coxDBFields.Items(i) = Euro Then
                        coxDBFields.Text = Euro
                    End If
                Next
            End If
            chStretch.Checked = (FAlig = 1)                  'Bild anpassen
        End If
        ' Setting the value can raise ValueChanged, which copies it back into PWidt and repaints.
        updownPen.Value = PWidt
    End Sub

    Private Sub coxDBFields_SelectedIndexChanged(sender As Object, e As EventArgs) Handles coxDBFields.SelectedIndexChanged
        ' Conte holds the field name, not its content; the preview shows the placeholder or a QR
        ' code of that name.
        Conte = coxDBFields.SelectedItem
        picGrafik.Invalidate()
    End Sub

    Private Sub texTextBild_TextChanged(sender As Object, e As EventArgs) Handles texTextBild.TextChanged
        Conte = texTextBild.Text
        picGrafik.Invalidate()
    End Sub

    Private Sub GrafProps_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The pen is also disposed by the OK and Cancel handlers.
        pen.Dispose()
    End Sub
End Class
