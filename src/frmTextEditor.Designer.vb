<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTextEditor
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
        Me.teText = New System.Windows.Forms.TextBox()
        Me.myOK = New CyviVan.MyCommand()
        Me.myCL = New CyviVan.MyCommand()
        Me.SuspendLayout()
        '
        'teText
        '
        Me.teText.AcceptsReturn = True
        Me.teText.AcceptsTab = True
        Me.teText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.teText.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.teText.Location = New System.Drawing.Point(8, 8)
        Me.teText.MaxLength = 0
        Me.teText.Multiline = True
        Me.teText.Name = "teText"
        Me.teText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.teText.Size = New System.Drawing.Size(668, 400)
        Me.teText.TabIndex = 0
        Me.teText.WordWrap = False
        '
        'myOK
        '
        Me.myOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myOK.Grafik = "OK"
        Me.myOK.Location = New System.Drawing.Point(572, 416)
        Me.myOK.MyText = Nothing
        Me.myOK.Name = "myOK"
        Me.myOK.Size = New System.Drawing.Size(48, 40)
        Me.myOK.TabIndex = 1
        '
        'myCL
        '
        Me.myCL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCL.Grafik = "CL"
        Me.myCL.Location = New System.Drawing.Point(628, 416)
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        Me.myCL.Size = New System.Drawing.Size(48, 40)
        Me.myCL.TabIndex = 2
        '
        'frmTextEditor
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 464)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.myOK)
        Me.Controls.Add(Me.teText)
        Me.MinimizeBox = False
        Me.Name = "frmTextEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Texteditor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents teText As System.Windows.Forms.TextBox
    Friend WithEvents myOK As CyviVan.MyCommand
    Friend WithEvents myCL As CyviVan.MyCommand
End Class
