<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_MessageboxWithLink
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
        Me.laMeldung = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.myOK = New CyviVan.MyCommand()
        Me.SuspendLayout()
        '
        'laMeldung
        '
        Me.laMeldung.Location = New System.Drawing.Point(12, 12)
        Me.laMeldung.Name = "laMeldung"
        Me.laMeldung.Size = New System.Drawing.Size(460, 96)
        Me.laMeldung.TabIndex = 0
        Me.laMeldung.Text = "Der Provider für Access-Datenbanken (Microsoft Access Database Engine) wurde nicht gefunden. " &
            "Er ist auf diesem Rechner nicht oder nicht passend zur Programmversion (32/64 Bit) installiert." & vbCrLf & vbCrLf &
            "Ohne ihn kann keine Datenbankdatei (.accdb, .mdb) geöffnet werden. Laden Sie ihn von der Seite von Microsoft herunter und installieren Sie ihn:"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(12, 116)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(380, 13)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "https://www.microsoft.com/de-de/download/details.aspx?id=54920"
        '
        'myOK
        '
        Me.myOK.Grafik = "OK"
        Me.myOK.Location = New System.Drawing.Point(424, 144)
        Me.myOK.MyText = Nothing
        Me.myOK.Name = "myOK"
        Me.myOK.Size = New System.Drawing.Size(48, 40)
        Me.myOK.TabIndex = 2
        '
        'frm_MessageboxWithLink
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 192)
        Me.Controls.Add(Me.myOK)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.laMeldung)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_MessageboxWithLink"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fehler in der ADODB-Connection"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents laMeldung As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents myOK As CyviVan.MyCommand
End Class
