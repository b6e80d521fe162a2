<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_RecordsGrid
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
        Me.MyGridRecord = New CyviVan.MyDatagrid()
        Me.SuspendLayout()
        '
        'MyGridRecord
        '
        Me.MyGridRecord.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyGridRecord.Location = New System.Drawing.Point(0, 0)
        Me.MyGridRecord.MyHeadline = Nothing
        Me.MyGridRecord.MyMitgliednummer = 0
        Me.MyGridRecord.MyRowID = -1
        Me.MyGridRecord.MyTableName = Nothing
        Me.MyGridRecord.Name = "MyGridRecord"
        Me.MyGridRecord.Size = New System.Drawing.Size(784, 461)
        Me.MyGridRecord.TabIndex = 0
        '
        'frm_RecordsGrid
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 461)
        Me.Controls.Add(Me.MyGridRecord)
        Me.Name = "frm_RecordsGrid"
        Me.Text = "Tabelle"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MyGridRecord As MyDatagrid
End Class
