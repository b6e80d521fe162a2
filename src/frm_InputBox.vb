' Shows a one-line text prompt whose title, question, help topic, input size and masking depend on
' a mode string. The caller sets MyMode, and MyKopf in "WERT" mode, before showing the form,
' because the Load handler reads both. After the dialog closes, the caller reads MyText and the
' DialogResult. OK, Cancel, Enter and Escape all end in ResultOK or ResultCancel. In statistics
' and "WERT" modes, ResultOK also writes the input to the option store.
Option Explicit On
Imports ADODB

Public Class frm_Inputbox
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '   Dialogbox für Fragenbearbeitung allgemein
    ' Zusätzliche Einstellungen können im INI-File vorgenommen werden
    '   Einbinden über schon vorhandene Formularvorlage
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

    '--- Lokale Variablen
    Dim Mode As String                              ' Art der Abfrage

    ''' <summary>
    ''' Besides the question text, in "WERT" mode Kopf is also the option key that ResultOK writes
    ''' the entered value under.
    ''' </summary>
    Dim Kopf As String                              ' Überschrift, wenn Mode ="WERT"

    Sub New()
        '++++++++++++++++++++++++++++++++++++++
        ' Init Form
        '++++++++++++++++++++++++++++++++++++++
        InitializeComponent()

    End Sub

    '==================================================================================
    '= Art der Abfrage
    '==================================================================================

    Friend Property MyMode() As String
        Get
            MyMode = Mode
        End Get
        Set(ByVal value As String)
            Mode = value
        End Set
    End Property

    '==================================================================================
    '= Überschrift der Input Box Standart oder für den festzulegengen Wert
    '==================================================================================


    Friend WriteOnly Property MyKopf() As String
        Set(ByVal value As String)
            Kopf = value
            ' The caption changes here only while no mode is set, so the order of the two property
            ' calls matters. For any mode that Load recognises, Load overwrites the caption
            ' anyway.
            If Mode = "" Then Text = Kopf
        End Set
    End Property

    '==================================================================================
    '= Frage
    '==================================================================================

    Friend Property MyQuestion() As String
        Get
            MyQuestion = laQuestion.Text
        End Get
        Set(ByVal value As String)
            laQuestion.Text = value
        End Set
    End Property

    Friend Property MyText() As String
        Get
            ' The value is trimmed on read, so "  abc " comes back as "abc", while ResultOK stores
            ' the untrimmed box text.
            MyText = Trim(teInput.Text)
        End Get
        Set(ByVal value As String)
            teInput.Text = value
        End Set
    End Property

    '==================================================================================
    '= Initialisierung der Form
    '==================================================================================

    Private Sub frm_Inputbox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The recordset is used only in the "Abschluss" case.
        Dim aRS As Recordset                    ' Temp Recordset

        '--- Art der Anfrage bestimmen
        Select Case Mode

            ' The box starts at 64 and is Width-128 wide, so its right edge sits 64 pixels before
            ' the form's width; picView goes 2 pixels past that edge as the masking toggle. The
            ' caption is taken from GloDBLocalOrServer.
            Case "Passwort"
                SetHelpTopic(Me, "MenuStamm_Schutz")
                teInput.Left = 64
                teInput.Width = Me.Width - 128
                teInput.MaxLength = 20
                Text = GloDBLocalOrServer
                laQuestion.Text = "Name des Passworts ?"
                teInput.UseSystemPasswordChar = True
                picView.Visible = True
                picView.Top = teInput.Top + 2
                picView.Left = teInput.Left + teInput.Width + 2
            ' Uses the same geometry as "Passwort", but the input stays readable and the toggle
            ' image is hidden.
            Case "SQL_Para"
                SetHelpTopic(Me, "Wie_SQL-Befehl")
                teInput.Left = 64
                teInput.Width = Me.Width - 128
                teInput.MaxLength = 20
                Text = "Wert für den Parameter ? in der Abfrage"
                laQuestion.Text = "Was soll '?' ersetzen?"
                teInput.UseSystemPasswordChar = False
                picView.Visible = False
                picView.Top = teInput.Top + 2
                picView.Left = teInput.Left + teInput.Width + 2

            ' Clears the box so the new name starts empty, with at most 8 characters.
            Case "Abschnitt"
                SetHelpTopic(Me, "MenuKBuch_auswählen")
                teInput.Left = 64
                teInput.Width = Me.Width - 128
                teInput.MaxLength = 8
                Text = "Kassenbuch umbenennen"
                laQuestion.Text = "Wie soll das Kassenbuch heißen?"
                teInput.Text = ""

            ' Opens the Abschnitt table only to turn the current GloKBAbschnitt id into a display
            ' name through ID_to_Name. The recordset is closed right after the caption is built.
            Case "Abschluss"
                SetHelpTopic(Me, "MenuKBuch_Abschluss")
                teInput.Left = 64
                teInput.Width = Me.Width - 128
                teInput.MaxLength = 8
                aRS = New ADODB.Recordset
                DBOpenADODBRecordSet(False, GloADOConn, aRS, "SELECT * FROM Abschnitt", False)
                Me.Text = "Abschluß des Kassenbuchs " & ID_to_Name(aRS, GloKBAbschnitt)
                aRS.Close()
                laQuestion.Text = "Wie soll der neue Abschnitt heißen?"
                teInput.Text = ""

            ' A wider box (left 8, width Width-24) takes headings up to 60 characters. The help
            ' topic is built from the mode, so "Statistik_3" uses "Menu_Statistik_3".
            Case "Statistik_1", "Statistik_2", "Statistik_3", "Statistik_4"
                SetHelpTopic(Me, "Menu_" & Mode)
                teInput.Left = 8
                teInput.Width = Me.Width - 24
                teInput.MaxLength = 60
                Text = "Überschrift für die Druckausgabe."
                laQuestion.Text = "Wie soll die Überschrift lauten?"
                ' The digit comes from the last character of the mode, so "Statistik_2" reads
                ' "ST2_Kopf".
                teInput.Text = OptionGet("ST" & Microsoft.VisualBasic.Right(Mode, 1) & "_Kopf")

            ' The question embeds Kopf, so MyKopf must be set before the form loads. A mode that
            ' matches no case leaves the designer's defaults in place.
            Case "WERT"                                         ' Festlegen eines Wertes
                teInput.Left = 64
                teInput.Width = Me.Width - 128
                teInput.MaxLength = 8
                Text = "Wert festlegen"
                laQuestion.Text = "Wie hoch ist der Wert für " & Kopf & "?"
                teInput.Text = ""
        End Select

    End Sub

    '==================================================================================
    '= Button CANCEL gedrückt
    '==================================================================================
    Private Sub myCL_MyClick() Handles myCL.MyClick
        ResultCancel()    ' Ende: Beenden der Überabreitung
    End Sub

    '==================================================================================
    '= Button OK gedrückt
    '==================================================================================

    Private Sub myOK_MyClick() Handles myOK.MyClick
        ResultOK()
    End Sub

    '==================================================================================
    '= Klick auf einen Buchstaben
    '==================================================================================

    Private Sub teInput_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles teInput.KeyPress
        ' Enter confirms and Escape cancels, exactly like the two buttons; any other key passes
        ' through to the box.
        If e.KeyChar = ChrW(13) Then ResultOK()
        If e.KeyChar = ChrW(27) Then ResultCancel()
    End Sub

    Private Sub ResultCancel()
        ' DialogResult is set before Close so that ShowDialog returns Cancel to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()                  ' Beenden der Überabreitung
    End Sub


    Private Sub ResultOK()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        ' Any mode starting with "Statistik" matches, and its last character picks the key, so
        ' "Statistik_4" writes "ST4_Kopf", the same key Load prefilled from.
        If Microsoft.VisualBasic.Left(Mode, 9) = "Statistik" Then OptionPut("ST" & Microsoft.VisualBasic.Right(Mode, 1) & "_Kopf", teInput.Text)
        ' The key is whatever MyKopf supplied, so each "WERT" prompt stores its value under its
        ' own heading text.
        If Mode = "WERT" Then OptionPut(Kopf, teInput.Text)

        Me.Close()                  ' Beenden der Überabreitung
    End Sub

    '==================================================================================
    '= Klick auf die Überschrift
    '==================================================================================
    Private Sub laQuestion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles laQuestion.Click
        ' Clicking the question toggles masking in every mode, even where picView is hidden.
        teInput.UseSystemPasswordChar = Not teInput.UseSystemPasswordChar
    End Sub

    '==================================================================================
    '= Klick auf das Bild
    '==================================================================================

    Private Sub picView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picView.Click
        ' Shares the toggle with the label, so both controls flip the same masking state.
        teInput.UseSystemPasswordChar = Not teInput.UseSystemPasswordChar
    End Sub
End Class
