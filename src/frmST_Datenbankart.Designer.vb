<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmST_Datenbankart
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmST_Datenbankart))
        Me.myCL = New CyviVan.MyCommand()
        Me.radMitglieder = New System.Windows.Forms.RadioButton()
        Me.radKassenbuch = New System.Windows.Forms.RadioButton()
        Me.radVerein = New System.Windows.Forms.RadioButton()
        Me.checkZähler = New System.Windows.Forms.CheckBox()
        Me.checkHaushaltsbuch = New System.Windows.Forms.CheckBox()
        Me.checkBezirk = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'myCL
        '
        resources.ApplyResources(Me.myCL, "myCL")
        Me.myCL.Grafik = "CL"
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        '
        'radMitglieder
        '
        resources.ApplyResources(Me.radMitglieder, "radMitglieder")
        Me.radMitglieder.Name = "radMitglieder"
        Me.radMitglieder.UseVisualStyleBackColor = True
        '
        'radKassenbuch
        '
        resources.ApplyResources(Me.radKassenbuch, "radKassenbuch")
        Me.radKassenbuch.Name = "radKassenbuch"
        Me.radKassenbuch.UseVisualStyleBackColor = True
        '
        'radVerein
        '
        resources.ApplyResources(Me.radVerein, "radVerein")
        Me.radVerein.Checked = True
        Me.radVerein.Name = "radVerein"
        Me.radVerein.TabStop = True
        Me.radVerein.UseVisualStyleBackColor = True
        '
        'checkZähler
        '
        resources.ApplyResources(Me.checkZähler, "checkZähler")
        Me.checkZähler.Name = "checkZähler"
        Me.checkZähler.UseVisualStyleBackColor = True
        '
        'checkHaushaltsbuch
        '
        resources.ApplyResources(Me.checkHaushaltsbuch, "checkHaushaltsbuch")
        Me.checkHaushaltsbuch.Name = "checkHaushaltsbuch"
        Me.checkHaushaltsbuch.UseVisualStyleBackColor = True
        '
        'checkBezirk
        '
        resources.ApplyResources(Me.checkBezirk, "checkBezirk")
        Me.checkBezirk.Name = "checkBezirk"
        Me.checkBezirk.UseVisualStyleBackColor = True
        '
        'frmST_Datenbankart
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.checkBezirk)
        Me.Controls.Add(Me.checkHaushaltsbuch)
        Me.Controls.Add(Me.checkZähler)
        Me.Controls.Add(Me.radVerein)
        Me.Controls.Add(Me.radKassenbuch)
        Me.Controls.Add(Me.radMitglieder)
        Me.Controls.Add(Me.myCL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmST_Datenbankart"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents myCL As MyCommand
    Friend WithEvents radMitglieder As RadioButton
    Friend WithEvents radKassenbuch As RadioButton
    Friend WithEvents radVerein As RadioButton
    Friend WithEvents checkZähler As CheckBox
    Friend WithEvents checkHaushaltsbuch As CheckBox
    Friend WithEvents checkBezirk As CheckBox
End Class
