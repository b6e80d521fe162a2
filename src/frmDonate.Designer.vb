<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDonate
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDonate))
    Me.labIBAN = New System.Windows.Forms.Label()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.btnPayPal = New System.Windows.Forms.Button()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.labÜberweisen = New System.Windows.Forms.Label()
    Me.myCL = New CyviVan.MyCommand()
    Me.SuspendLayout()
    '
    'labIBAN
    '
    Me.labIBAN.AutoSize = True
    Me.labIBAN.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
    Me.labIBAN.ForeColor = System.Drawing.Color.Red
    Me.labIBAN.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.labIBAN.Location = New System.Drawing.Point(12, 100)
    Me.labIBAN.Name = "labIBAN"
    Me.labIBAN.Size = New System.Drawing.Size(68, 20)
    Me.labIBAN.TabIndex = 40
    Me.labIBAN.Text = "labIBAN"
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
    Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label7.Location = New System.Drawing.Point(24, 18)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(124, 20)
    Me.Label7.TabIndex = 42
    Me.Label7.Text = "1. Möglichkeit:"
    '
    'btnPayPal
    '
    Me.btnPayPal.Image = CType(resources.GetObject("btnPayPal.Image"), System.Drawing.Image)
    Me.btnPayPal.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.btnPayPal.Location = New System.Drawing.Point(45, 173)
    Me.btnPayPal.Name = "btnPayPal"
    Me.btnPayPal.Size = New System.Drawing.Size(154, 52)
    Me.btnPayPal.TabIndex = 42
    Me.btnPayPal.UseVisualStyleBackColor = True
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
    Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
    Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.Label9.Location = New System.Drawing.Point(24, 138)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(124, 20)
    Me.Label9.TabIndex = 43
    Me.Label9.Text = "2. Möglichkeit:"
    '
    'labÜberweisen
    '
    Me.labÜberweisen.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.labÜberweisen.ImeMode = System.Windows.Forms.ImeMode.NoControl
    Me.labÜberweisen.Location = New System.Drawing.Point(12, 53)
    Me.labÜberweisen.Name = "labÜberweisen"
    Me.labÜberweisen.Size = New System.Drawing.Size(233, 47)
    Me.labÜberweisen.TabIndex = 37
    Me.labÜberweisen.Text = "Sie überweisen auf mein Giro-" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "konto bei der Postbank IBAN:"
    '
    'myCL
    '
    Me.myCL.Grafik = "CL"
    Me.myCL.Location = New System.Drawing.Point(12, 233)
    Me.myCL.MyText = Nothing
    Me.myCL.Name = "myCL"
    Me.myCL.Size = New System.Drawing.Size(245, 40)
    Me.myCL.TabIndex = 44
    '
    'frmDonate
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(269, 285)
    Me.Controls.Add(Me.myCL)
    Me.Controls.Add(Me.btnPayPal)
    Me.Controls.Add(Me.Label9)
    Me.Controls.Add(Me.Label7)
    Me.Controls.Add(Me.labÜberweisen)
    Me.Controls.Add(Me.labIBAN)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmDonate"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Spenden"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents labIBAN As System.Windows.Forms.Label
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents btnPayPal As System.Windows.Forms.Button
  Friend WithEvents Label9 As System.Windows.Forms.Label
  Friend WithEvents labÜberweisen As System.Windows.Forms.Label
  Friend WithEvents myCL As MyCommand
End Class
