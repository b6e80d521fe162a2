<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmZähler_Abrechnungsliste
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmZähler_Abrechnungsliste))
        Me.DGridAbrechnungen = New System.Windows.Forms.DataGridView()
        Me.btnSavDel = New System.Windows.Forms.Button()
        Me.btnÜbernehmen = New System.Windows.Forms.Button()
        Me.CoBox = New System.Windows.Forms.ComboBox()
        Me.ProgBar = New System.Windows.Forms.ProgressBar()
        Me.checkRollBack = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnMarkieren = New System.Windows.Forms.Button()
        Me.radFALSE = New System.Windows.Forms.RadioButton()
        Me.radTRUE = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.checkDatei = New System.Windows.Forms.CheckBox()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnFont = New System.Windows.Forms.Button()
        Me.btnPageSetUp = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chPlusDS = New System.Windows.Forms.CheckBox()
        Me.chPlusAdresse = New System.Windows.Forms.CheckBox()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.myCL = New CyviVan.MyCommand()
        CType(Me.DGridAbrechnungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGridAbrechnungen
        '
        Me.DGridAbrechnungen.AllowUserToAddRows = False
        Me.DGridAbrechnungen.AllowUserToDeleteRows = False
        Me.DGridAbrechnungen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGridAbrechnungen.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DGridAbrechnungen.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGridAbrechnungen.Location = New System.Drawing.Point(0, 0)
        Me.DGridAbrechnungen.Name = "DGridAbrechnungen"
        Me.DGridAbrechnungen.ReadOnly = True
        Me.DGridAbrechnungen.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGridAbrechnungen.Size = New System.Drawing.Size(1132, 448)
        Me.DGridAbrechnungen.TabIndex = 0
        '
        'btnSavDel
        '
        Me.btnSavDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSavDel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!)
        Me.btnSavDel.Location = New System.Drawing.Point(6, 87)
        Me.btnSavDel.Name = "btnSavDel"
        Me.btnSavDel.Size = New System.Drawing.Size(180, 31)
        Me.btnSavDel.TabIndex = 1
        Me.btnSavDel.Text = "Abrechnung speichern"
        Me.btnSavDel.UseVisualStyleBackColor = True
        '
        'btnÜbernehmen
        '
        Me.btnÜbernehmen.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnÜbernehmen.BackColor = System.Drawing.Color.LightSalmon
        Me.btnÜbernehmen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.btnÜbernehmen.Location = New System.Drawing.Point(8, 26)
        Me.btnÜbernehmen.Name = "btnÜbernehmen"
        Me.btnÜbernehmen.Size = New System.Drawing.Size(132, 42)
        Me.btnÜbernehmen.TabIndex = 6
        Me.btnÜbernehmen.Text = "Verbrauchskosten übernehmen"
        Me.btnÜbernehmen.UseVisualStyleBackColor = False
        '
        'CoBox
        '
        Me.CoBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CoBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.CoBox.FormattingEnabled = True
        Me.CoBox.Location = New System.Drawing.Point(6, 30)
        Me.CoBox.Name = "CoBox"
        Me.CoBox.Size = New System.Drawing.Size(180, 24)
        Me.CoBox.TabIndex = 7
        '
        'ProgBar
        '
        Me.ProgBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgBar.Location = New System.Drawing.Point(12, 454)
        Me.ProgBar.Name = "ProgBar"
        Me.ProgBar.Size = New System.Drawing.Size(1109, 15)
        Me.ProgBar.TabIndex = 9
        Me.ProgBar.Visible = False
        '
        'checkRollBack
        '
        Me.checkRollBack.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.checkRollBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.checkRollBack.Location = New System.Drawing.Point(8, 74)
        Me.checkRollBack.Name = "checkRollBack"
        Me.checkRollBack.Size = New System.Drawing.Size(109, 46)
        Me.checkRollBack.TabIndex = 10
        Me.checkRollBack.Text = "rückgängig machen"
        Me.checkRollBack.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnÜbernehmen)
        Me.GroupBox1.Controls.Add(Me.checkRollBack)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 480)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(153, 132)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Mitgliederdatensatz:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.btnMarkieren)
        Me.GroupBox2.Controls.Add(Me.radFALSE)
        Me.GroupBox2.Controls.Add(Me.radTRUE)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.GroupBox2.Location = New System.Drawing.Point(171, 480)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(124, 132)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Zähler:"
        '
        'btnMarkieren
        '
        Me.btnMarkieren.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnMarkieren.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.btnMarkieren.Location = New System.Drawing.Point(6, 30)
        Me.btnMarkieren.Name = "btnMarkieren"
        Me.btnMarkieren.Size = New System.Drawing.Size(102, 35)
        Me.btnMarkieren.TabIndex = 7
        Me.btnMarkieren.Text = "markieren"
        Me.btnMarkieren.UseVisualStyleBackColor = True
        '
        'radFALSE
        '
        Me.radFALSE.AutoSize = True
        Me.radFALSE.Location = New System.Drawing.Point(15, 100)
        Me.radFALSE.Name = "radFALSE"
        Me.radFALSE.Size = New System.Drawing.Size(55, 20)
        Me.radFALSE.TabIndex = 1
        Me.radFALSE.Text = "offen"
        Me.radFALSE.UseVisualStyleBackColor = True
        '
        'radTRUE
        '
        Me.radTRUE.AutoSize = True
        Me.radTRUE.Checked = True
        Me.radTRUE.Location = New System.Drawing.Point(15, 74)
        Me.radTRUE.Name = "radTRUE"
        Me.radTRUE.Size = New System.Drawing.Size(102, 20)
        Me.radTRUE.TabIndex = 0
        Me.radTRUE.TabStop = True
        Me.radTRUE.Text = "abgerechnet"
        Me.radTRUE.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.CoBox)
        Me.GroupBox3.Controls.Add(Me.btnSavDel)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.GroupBox3.Location = New System.Drawing.Point(301, 480)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(198, 132)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Gespeicherte Abrechnungen:"
        '
        'btnPreview
        '
        Me.btnPreview.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnPreview.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btnPreview.Image = CType(resources.GetObject("btnPreview.Image"), System.Drawing.Image)
        Me.btnPreview.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPreview.Location = New System.Drawing.Point(104, 21)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(91, 26)
        Me.btnPreview.TabIndex = 109
        Me.btnPreview.Text = "Vorschau"
        Me.btnPreview.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'checkDatei
        '
        Me.checkDatei.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.checkDatei.AutoSize = True
        Me.checkDatei.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.checkDatei.Location = New System.Drawing.Point(104, 99)
        Me.checkDatei.Name = "checkDatei"
        Me.checkDatei.Size = New System.Drawing.Size(84, 19)
        Me.checkDatei.TabIndex = 108
        Me.checkDatei.Text = "+ Textdatei"
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnPrint.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btnPrint.Image = CType(resources.GetObject("btnPrint.Image"), System.Drawing.Image)
        Me.btnPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPrint.Location = New System.Drawing.Point(104, 62)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(91, 26)
        Me.btnPrint.TabIndex = 105
        Me.btnPrint.Text = "drucken"
        Me.btnPrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnFont
        '
        Me.btnFont.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnFont.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btnFont.Image = CType(resources.GetObject("btnFont.Image"), System.Drawing.Image)
        Me.btnFont.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnFont.Location = New System.Drawing.Point(7, 21)
        Me.btnFont.Name = "btnFont"
        Me.btnFont.Size = New System.Drawing.Size(91, 26)
        Me.btnFont.TabIndex = 103
        Me.btnFont.Text = "Schriftart"
        Me.btnFont.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPageSetUp
        '
        Me.btnPageSetUp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnPageSetUp.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.btnPageSetUp.Image = CType(resources.GetObject("btnPageSetUp.Image"), System.Drawing.Image)
        Me.btnPageSetUp.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPageSetUp.Location = New System.Drawing.Point(7, 59)
        Me.btnPageSetUp.Name = "btnPageSetUp"
        Me.btnPageSetUp.Size = New System.Drawing.Size(91, 26)
        Me.btnPageSetUp.TabIndex = 104
        Me.btnPageSetUp.Text = "einrichten"
        Me.btnPageSetUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.btnFont)
        Me.GroupBox4.Controls.Add(Me.checkDatei)
        Me.GroupBox4.Controls.Add(Me.btnPreview)
        Me.GroupBox4.Controls.Add(Me.btnPrint)
        Me.GroupBox4.Controls.Add(Me.btnPageSetUp)
        Me.GroupBox4.Location = New System.Drawing.Point(819, 480)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(206, 131)
        Me.GroupBox4.TabIndex = 110
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Datenausgabe"
        '
        'PrintDocument1
        '
        Me.PrintDocument1.DocumentName = "Zählerabrechnung"
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.AllowSomePages = True
        Me.PrintDialog1.Document = Me.PrintDocument1
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.chPlusDS)
        Me.GroupBox5.Controls.Add(Me.chPlusAdresse)
        Me.GroupBox5.Controls.Add(Me.btnExcel)
        Me.GroupBox5.Location = New System.Drawing.Point(672, 480)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(141, 132)
        Me.GroupBox5.TabIndex = 111
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Export nach Excel"
        '
        'chPlusDS
        '
        Me.chPlusDS.AutoSize = True
        Me.chPlusDS.Location = New System.Drawing.Point(6, 65)
        Me.chPlusDS.Name = "chPlusDS"
        Me.chPlusDS.Size = New System.Drawing.Size(132, 20)
        Me.chPlusDS.TabIndex = 108
        Me.chPlusDS.Text = "+ alle Datenfelder"
        Me.chPlusDS.UseVisualStyleBackColor = True
        '
        'chPlusAdresse
        '
        Me.chPlusAdresse.AutoSize = True
        Me.chPlusAdresse.Location = New System.Drawing.Point(6, 32)
        Me.chPlusAdresse.Name = "chPlusAdresse"
        Me.chPlusAdresse.Size = New System.Drawing.Size(114, 20)
        Me.chPlusAdresse.TabIndex = 107
        Me.chPlusAdresse.Text = "+ Adressfelder"
        Me.chPlusAdresse.UseVisualStyleBackColor = True
        '
        'btnExcel
        '
        Me.btnExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExcel.Image = CType(resources.GetObject("btnExcel.Image"), System.Drawing.Image)
        Me.btnExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExcel.Location = New System.Drawing.Point(21, 97)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(100, 30)
        Me.btnExcel.TabIndex = 106
        Me.btnExcel.Text = "START"
        Me.btnExcel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'myCL
        '
        Me.myCL.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.myCL.Grafik = "CL"
        Me.myCL.Location = New System.Drawing.Point(1031, 574)
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        Me.myCL.Size = New System.Drawing.Size(90, 37)
        Me.myCL.TabIndex = 2
        '
        'frmZähler_Abrechnungsliste
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1133, 619)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ProgBar)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.DGridAbrechnungen)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmZähler_Abrechnungsliste"
        CType(Me.DGridAbrechnungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGridAbrechnungen As System.Windows.Forms.DataGridView
    Friend WithEvents btnSavDel As System.Windows.Forms.Button
    Friend WithEvents myCL As CyviVan.MyCommand
    Friend WithEvents btnÜbernehmen As System.Windows.Forms.Button
    Friend WithEvents CoBox As System.Windows.Forms.ComboBox
    Friend WithEvents ProgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents checkRollBack As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnMarkieren As System.Windows.Forms.Button
    Friend WithEvents radFALSE As System.Windows.Forms.RadioButton
    Friend WithEvents radTRUE As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents checkDatei As System.Windows.Forms.CheckBox
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnFont As System.Windows.Forms.Button
    Friend WithEvents btnPageSetUp As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnExcel As System.Windows.Forms.Button
    Friend WithEvents chPlusAdresse As System.Windows.Forms.CheckBox
    Friend WithEvents chPlusDS As System.Windows.Forms.CheckBox
End Class
