<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAllg_Rechnungsnummer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAllg_Rechnungsnummer))
        Me.btnNewNr = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.labLastNr = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.labLastDate = New System.Windows.Forms.Label()
        Me.labAktNr = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnNeuStart = New System.Windows.Forms.Button()
        Me.MyCancel = New CyviVan.MyCommand()
        Me.SuspendLayout()
        '
        'btnNewNr
        '
        resources.ApplyResources(Me.btnNewNr, "btnNewNr")
        Me.btnNewNr.Name = "btnNewNr"
        Me.btnNewNr.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'labLastNr
        '
        resources.ApplyResources(Me.labLastNr, "labLastNr")
        Me.labLastNr.Name = "labLastNr"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'labLastDate
        '
        resources.ApplyResources(Me.labLastDate, "labLastDate")
        Me.labLastDate.Name = "labLastDate"
        '
        'labAktNr
        '
        resources.ApplyResources(Me.labAktNr, "labAktNr")
        Me.labAktNr.ForeColor = System.Drawing.Color.Red
        Me.labAktNr.Name = "labAktNr"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnNeuStart
        '
        resources.ApplyResources(Me.btnNeuStart, "btnNeuStart")
        Me.btnNeuStart.Name = "btnNeuStart"
        Me.btnNeuStart.UseVisualStyleBackColor = True
        '
        'MyCancel
        '
        Me.MyCancel.Grafik = "CL"
        resources.ApplyResources(Me.MyCancel, "MyCancel")
        Me.MyCancel.MyText = Nothing
        Me.MyCancel.Name = "MyCancel"
        '
        'frmAllg_Rechnungsnummer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MyCancel)
        Me.Controls.Add(Me.btnNeuStart)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.labAktNr)
        Me.Controls.Add(Me.labLastDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.labLastNr)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnNewNr)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "frmAllg_Rechnungsnummer"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnNewNr As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents labLastNr As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents labLastDate As System.Windows.Forms.Label
    Friend WithEvents labAktNr As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnNeuStart As System.Windows.Forms.Button
    Friend WithEvents MyCancel As CyviVan.MyCommand
End Class
