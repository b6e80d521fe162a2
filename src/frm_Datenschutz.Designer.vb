<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_Datenschutz
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.teHinweise = New System.Windows.Forms.TextBox()
        Me.myCL = New CyviVan.MyCommand()
        Me.SuspendLayout()
        '
        'teHinweise
        '
        Me.teHinweise.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.teHinweise.BackColor = System.Drawing.SystemColors.Window
        Me.teHinweise.Location = New System.Drawing.Point(8, 8)
        Me.teHinweise.Multiline = True
        Me.teHinweise.Name = "teHinweise"
        Me.teHinweise.ReadOnly = True
        Me.teHinweise.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.teHinweise.Size = New System.Drawing.Size(568, 400)
        Me.teHinweise.TabIndex = 0
        Me.teHinweise.Text = "Datenschutzhinweise" & vbCrLf & vbCrLf &
            "Welche Daten verarbeitet das Programm?" & vbCrLf &
            "Das Programm verwaltet die Daten Ihres Vereins: Mitglieder und Gruppen mit Anschrift, Bankverbindung, " &
            "Beiträgen, Notizen, Logbuch und Anlagen, das Kassenbuch, SEPA-Lastschriften, Zählerstände und E-Mail-Vorlagen. " &
            "Das sind personenbezogene Daten im Sinne der Datenschutz-Grundverordnung (DSGVO). Verantwortlich für ihre " &
            "Verarbeitung ist Ihr Verein, nicht der Autor des Programms." & vbCrLf & vbCrLf &
            "Wo werden die Daten gespeichert?" & vbCrLf &
            "Ausschließlich in der Datenbank, die Sie öffnen: in einer Datenbankdatei auf Ihrem Rechner oder Netzlaufwerk " &
            "oder auf dem MySQL-Server, den Sie angeben. Einstellungen des Programms stehen in der Tabelle Optionen dieser " &
            "Datenbank und in den Programmeinstellungen Ihres Benutzerkontos. Exporte, Listen, Serienbriefdateien und " &
            "Ausdrucke entstehen nur dort, wohin Sie sie speichern oder drucken." & vbCrLf & vbCrLf &
            "Was verlässt Ihren Rechner?" & vbCrLf &
            "Das Programm übermittelt keine Vereinsdaten an den Autor oder an Dritte. Verbindungen ins Internet entstehen nur, " &
            "wenn Sie es veranlassen:" & vbCrLf &
            "- E-Mails versenden: Die E-Mails gehen über den Mailserver, den Sie in den Stammdaten eingetragen haben, an die " &
            "Empfänger, die Sie auswählen. Der Versand wird in der Tabelle EMailsLog protokolliert." & vbCrLf &
            "- Prüfen auf Update: Das Programm liest die aktuelle Versionsnummer von der Homepage. Dabei erfährt der Server " &
            "nur die Adresse Ihres Internetanschlusses." & vbCrLf &
            "- Registrieren und Spenden: Ihr E-Mail-Programm bzw. Browser wird mit den Angaben geöffnet, die Sie eingetragen " &
            "haben; gesendet wird erst, wenn Sie selbst senden. Die Angaben dienen nur der Registrierung." & vbCrLf & vbCrLf &
            "Wie schützen Sie die Daten?" & vbCrLf &
            "Schützen Sie die Datenbank mit einem Passwort (Stammdaten > Datenschutz), legen Sie sie nur auf Rechnern oder " &
            "Servern ab, auf die allein Berechtigte zugreifen, sichern Sie sie regelmäßig und löschen Sie die Daten " &
            "ausgeschiedener Mitglieder, sobald sie nicht mehr benötigt werden."
        '
        'myCL
        '
        Me.myCL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCL.Grafik = "CL"
        Me.myCL.Location = New System.Drawing.Point(528, 416)
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        Me.myCL.Size = New System.Drawing.Size(48, 40)
        Me.myCL.TabIndex = 1
        '
        'frm_Datenschutz
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 464)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.teHinweise)
        Me.MinimizeBox = False
        Me.Name = "frm_Datenschutz"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Datenschutzhinweise"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents teHinweise As System.Windows.Forms.TextBox
    Friend WithEvents myCL As CyviVan.MyCommand
End Class
