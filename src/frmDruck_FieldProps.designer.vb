<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDruck_FieldProps
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnFormat As System.Windows.Forms.Button
    Friend WithEvents labFont As System.Windows.Forms.Label
    Friend WithEvents texFeld As System.Windows.Forms.TextBox
    Friend WithEvents coxDBFields As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents mybOK As CyviVan.MyCommand
    Friend WithEvents mybCancel As CyviVan.MyCommand
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents radVari As System.Windows.Forms.RadioButton
    Friend WithEvents radFix As System.Windows.Forms.RadioButton
    Friend WithEvents labFelder As System.Windows.Forms.Label
    Friend WithEvents radSum As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents labReferenz As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDruck_FieldProps))
        Me.btnFormat = New System.Windows.Forms.Button
        Me.labFont = New System.Windows.Forms.Label
        Me.texFeld = New System.Windows.Forms.TextBox
        Me.labFelder = New System.Windows.Forms.Label
        Me.coxDBFields = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.radSum = New System.Windows.Forms.RadioButton
        Me.radVari = New System.Windows.Forms.RadioButton
        Me.radFix = New System.Windows.Forms.RadioButton
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.labReferenz = New System.Windows.Forms.Label
        Me.mybCancel = New CyviVan.MyCommand
        Me.mybOK = New CyviVan.MyCommand
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnFormat
        '
        resources.ApplyResources(Me.btnFormat, "btnFormat")
        Me.btnFormat.Name = "btnFormat"
        '
        'labFont
        '
        resources.ApplyResources(Me.labFont, "labFont")
        Me.labFont.Name = "labFont"
        '
        'texFeld
        '
        resources.ApplyResources(Me.texFeld, "texFeld")
        Me.texFeld.ForeColor = System.Drawing.SystemColors.WindowText
        Me.texFeld.Name = "texFeld"
        '
        'labFelder
        '
        resources.ApplyResources(Me.labFelder, "labFelder")
        Me.labFelder.Name = "labFelder"
        '
        'coxDBFields
        '
        resources.ApplyResources(Me.coxDBFields, "coxDBFields")
        Me.coxDBFields.Name = "coxDBFields"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton5)
        Me.GroupBox1.Controls.Add(Me.RadioButton4)
        Me.GroupBox1.Controls.Add(Me.RadioButton3)
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'RadioButton5
        '
        resources.ApplyResources(Me.RadioButton5, "RadioButton5")
        Me.RadioButton5.Name = "RadioButton5"
        '
        'RadioButton4
        '
        resources.ApplyResources(Me.RadioButton4, "RadioButton4")
        Me.RadioButton4.Name = "RadioButton4"
        '
        'RadioButton3
        '
        resources.ApplyResources(Me.RadioButton3, "RadioButton3")
        Me.RadioButton3.Name = "RadioButton3"
        '
        'RadioButton2
        '
        resources.ApplyResources(Me.RadioButton2, "RadioButton2")
        Me.RadioButton2.Name = "RadioButton2"
        '
        'RadioButton1
        '
        Me.RadioButton1.Checked = True
        resources.ApplyResources(Me.RadioButton1, "RadioButton1")
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.TabStop = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.radSum)
        Me.GroupBox2.Controls.Add(Me.radVari)
        Me.GroupBox2.Controls.Add(Me.radFix)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'radSum
        '
        resources.ApplyResources(Me.radSum, "radSum")
        Me.radSum.Name = "radSum"
        '
        'radVari
        '
        resources.ApplyResources(Me.radVari, "radVari")
        Me.radVari.Name = "radVari"
        '
        'radFix
        '
        resources.ApplyResources(Me.radFix, "radFix")
        Me.radFix.Name = "radFix"
        '
        'FontDialog1
        '
        Me.FontDialog1.AllowVerticalFonts = False
        Me.FontDialog1.Color = System.Drawing.SystemColors.ControlText
        Me.FontDialog1.FontMustExist = True
        '
        'labReferenz
        '
        resources.ApplyResources(Me.labReferenz, "labReferenz")
        Me.labReferenz.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labReferenz.Name = "labReferenz"
        '
        'mybCancel
        '
        resources.ApplyResources(Me.mybCancel, "mybCancel")
        Me.mybCancel.Grafik = "CL"
        Me.mybCancel.MyText = Nothing
        Me.mybCancel.Name = "mybCancel"
        '
        'mybOK
        '
        resources.ApplyResources(Me.mybOK, "mybOK")
        Me.mybOK.Grafik = "OK"
        Me.mybOK.MyText = Nothing
        Me.mybOK.Name = "mybOK"
        '
        'frmDruck_FieldProps
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.labReferenz)
        Me.Controls.Add(Me.mybCancel)
        Me.Controls.Add(Me.mybOK)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.coxDBFields)
        Me.Controls.Add(Me.labFelder)
        Me.Controls.Add(Me.texFeld)
        Me.Controls.Add(Me.labFont)
        Me.Controls.Add(Me.btnFormat)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDruck_FieldProps"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
