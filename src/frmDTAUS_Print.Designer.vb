<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDTAUS_Print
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

    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents btnPageSetUp As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnAbbr As System.Windows.Forms.Button
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents btnFilename As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents radInhalt As System.Windows.Forms.RadioButton
    Friend WithEvents radZettel As System.Windows.Forms.RadioButton
    Friend WithEvents laFilename As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents checkFile As System.Windows.Forms.CheckBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDTAUS_Print))
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.btnFont = New System.Windows.Forms.Button()
        Me.btnPageSetUp = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnAbbr = New System.Windows.Forms.Button()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.btnFilename = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.radZettel = New System.Windows.Forms.RadioButton()
        Me.radInhalt = New System.Windows.Forms.RadioButton()
        Me.laFilename = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.checkFile = New System.Windows.Forms.CheckBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        '
        'btnPreview
        '
        resources.ApplyResources(Me.btnPreview, "btnPreview")
        Me.btnPreview.Name = "btnPreview"
        '
        'btnFont
        '
        resources.ApplyResources(Me.btnFont, "btnFont")
        Me.btnFont.Name = "btnFont"
        '
        'btnPageSetUp
        '
        resources.ApplyResources(Me.btnPageSetUp, "btnPageSetUp")
        Me.btnPageSetUp.Name = "btnPageSetUp"
        '
        'btnPrint
        '
        resources.ApplyResources(Me.btnPrint, "btnPrint")
        Me.btnPrint.Name = "btnPrint"
        '
        'btnAbbr
        '
        resources.ApplyResources(Me.btnAbbr, "btnAbbr")
        Me.btnAbbr.Name = "btnAbbr"
        '
        'PrintPreviewDialog1
        '
        resources.ApplyResources(Me.PrintPreviewDialog1, "PrintPreviewDialog1")
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        '
        'btnFilename
        '
        resources.ApplyResources(Me.btnFilename, "btnFilename")
        Me.btnFilename.Name = "btnFilename"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radZettel)
        Me.GroupBox1.Controls.Add(Me.radInhalt)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'radZettel
        '
        resources.ApplyResources(Me.radZettel, "radZettel")
        Me.radZettel.Name = "radZettel"
        '
        'radInhalt
        '
        resources.ApplyResources(Me.radInhalt, "radInhalt")
        Me.radInhalt.Checked = True
        Me.radInhalt.Name = "radInhalt"
        Me.radInhalt.TabStop = True
        '
        'laFilename
        '
        resources.ApplyResources(Me.laFilename, "laFilename")
        Me.laFilename.ForeColor = System.Drawing.Color.Red
        Me.laFilename.Name = "laFilename"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'checkFile
        '
        resources.ApplyResources(Me.checkFile, "checkFile")
        Me.checkFile.Name = "checkFile"
        '
        'frmDTAUS_Print
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.laFilename)
        Me.Controls.Add(Me.checkFile)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnFilename)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnFont)
        Me.Controls.Add(Me.btnPageSetUp)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnAbbr)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDTAUS_Print"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
