<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBZ_Austausch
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBZ_Austausch))
        Me.btnRichtung = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.radSUM = New System.Windows.Forms.RadioButton()
        Me.radINS = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.checkADD = New System.Windows.Forms.CheckBox()
        Me.radCount = New System.Windows.Forms.RadioButton()
        Me.radInhalt = New System.Windows.Forms.RadioButton()
        Me.laAnzBez = New System.Windows.Forms.Label()
        Me.laAnzMit = New System.Windows.Forms.Label()
        Me.laSumMit = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.teBed_Mit = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.teBed_Bez = New System.Windows.Forms.TextBox()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.texAufgaben = New System.Windows.Forms.TextBox()
        Me.lisAufgaben = New System.Windows.Forms.ListBox()
        Me.btnQueryDelete = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.coxFld_Mit_Inh = New System.Windows.Forms.ComboBox()
        Me.coxFld_Bez_Inh = New System.Windows.Forms.ComboBox()
        Me.coxFld_Mit_Ref = New System.Windows.Forms.ComboBox()
        Me.coxFld_Bez_Ref = New System.Windows.Forms.ComboBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnFeldLöschen = New System.Windows.Forms.Button()
        Me.btnFeldEinfügen = New System.Windows.Forms.Button()
        Me.lisFeldreihe = New System.Windows.Forms.ListBox()
        Me.btnTextEinfügen = New System.Windows.Forms.Button()
        Me.texEinfügen = New System.Windows.Forms.TextBox()
        Me.groupFeldreihe = New System.Windows.Forms.GroupBox()
        Me.MyCL = New CyviVan.MyCommand()
        Me.MyQSelection = New CyviVan.MyQuerySelection()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.groupFeldreihe.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnRichtung
        '
        Me.btnRichtung.BackColor = System.Drawing.Color.Silver
        resources.ApplyResources(Me.btnRichtung, "btnRichtung")
        Me.btnRichtung.ImageList = Me.ImageList1
        Me.btnRichtung.Name = "btnRichtung"
        Me.btnRichtung.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "ArrowGreyLeftLeft.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ArrowGreyRightRight.bmp")
        '
        'radSUM
        '
        resources.ApplyResources(Me.radSUM, "radSUM")
        Me.radSUM.Name = "radSUM"
        Me.radSUM.TabStop = True
        Me.radSUM.UseVisualStyleBackColor = True
        '
        'radINS
        '
        resources.ApplyResources(Me.radINS, "radINS")
        Me.radINS.Name = "radINS"
        Me.radINS.TabStop = True
        Me.radINS.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.checkADD)
        Me.GroupBox1.Controls.Add(Me.radCount)
        Me.GroupBox1.Controls.Add(Me.radInhalt)
        Me.GroupBox1.Controls.Add(Me.radSUM)
        Me.GroupBox1.Controls.Add(Me.radINS)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'checkADD
        '
        resources.ApplyResources(Me.checkADD, "checkADD")
        Me.checkADD.Name = "checkADD"
        Me.checkADD.UseVisualStyleBackColor = True
        '
        'radCount
        '
        resources.ApplyResources(Me.radCount, "radCount")
        Me.radCount.Name = "radCount"
        Me.radCount.TabStop = True
        Me.radCount.UseVisualStyleBackColor = True
        '
        'radInhalt
        '
        resources.ApplyResources(Me.radInhalt, "radInhalt")
        Me.radInhalt.Name = "radInhalt"
        Me.radInhalt.TabStop = True
        Me.radInhalt.UseVisualStyleBackColor = True
        '
        'laAnzBez
        '
        resources.ApplyResources(Me.laAnzBez, "laAnzBez")
        Me.laAnzBez.ForeColor = System.Drawing.Color.Navy
        Me.laAnzBez.Name = "laAnzBez"
        '
        'laAnzMit
        '
        resources.ApplyResources(Me.laAnzMit, "laAnzMit")
        Me.laAnzMit.ForeColor = System.Drawing.Color.Navy
        Me.laAnzMit.Name = "laAnzMit"
        '
        'laSumMit
        '
        resources.ApplyResources(Me.laSumMit, "laSumMit")
        Me.laSumMit.ForeColor = System.Drawing.Color.Navy
        Me.laSumMit.Name = "laSumMit"
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label6.Name = "Label6"
        '
        'teBed_Mit
        '
        resources.ApplyResources(Me.teBed_Mit, "teBed_Mit")
        Me.teBed_Mit.Name = "teBed_Mit"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label9.Name = "Label9"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label7.Name = "Label7"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Name = "Label4"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label8.Name = "Label8"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label5.Name = "Label5"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Name = "Label1"
        '
        'teBed_Bez
        '
        resources.ApplyResources(Me.teBed_Bez, "teBed_Bez")
        Me.teBed_Bez.Name = "teBed_Bez"
        '
        'btnTest
        '
        resources.ApplyResources(Me.btnTest, "btnTest")
        Me.btnTest.Name = "btnTest"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        resources.ApplyResources(Me.btnStart, "btnStart")
        Me.btnStart.Name = "btnStart"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'texAufgaben
        '
        resources.ApplyResources(Me.texAufgaben, "texAufgaben")
        Me.texAufgaben.Name = "texAufgaben"
        '
        'lisAufgaben
        '
        resources.ApplyResources(Me.lisAufgaben, "lisAufgaben")
        Me.lisAufgaben.Name = "lisAufgaben"
        Me.lisAufgaben.Sorted = True
        '
        'btnQueryDelete
        '
        resources.ApplyResources(Me.btnQueryDelete, "btnQueryDelete")
        Me.btnQueryDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnQueryDelete.Name = "btnQueryDelete"
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSave.Name = "btnSave"
        '
        'coxFld_Mit_Inh
        '
        resources.ApplyResources(Me.coxFld_Mit_Inh, "coxFld_Mit_Inh")
        Me.coxFld_Mit_Inh.FormattingEnabled = True
        Me.coxFld_Mit_Inh.Name = "coxFld_Mit_Inh"
        '
        'coxFld_Bez_Inh
        '
        resources.ApplyResources(Me.coxFld_Bez_Inh, "coxFld_Bez_Inh")
        Me.coxFld_Bez_Inh.FormattingEnabled = True
        Me.coxFld_Bez_Inh.Name = "coxFld_Bez_Inh"
        '
        'coxFld_Mit_Ref
        '
        resources.ApplyResources(Me.coxFld_Mit_Ref, "coxFld_Mit_Ref")
        Me.coxFld_Mit_Ref.FormattingEnabled = True
        Me.coxFld_Mit_Ref.Name = "coxFld_Mit_Ref"
        '
        'coxFld_Bez_Ref
        '
        resources.ApplyResources(Me.coxFld_Bez_Ref, "coxFld_Bez_Ref")
        Me.coxFld_Bez_Ref.FormattingEnabled = True
        Me.coxFld_Bez_Ref.Name = "coxFld_Bez_Ref"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.MyQSelection)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'btnFeldLöschen
        '
        resources.ApplyResources(Me.btnFeldLöschen, "btnFeldLöschen")
        Me.btnFeldLöschen.Name = "btnFeldLöschen"
        Me.btnFeldLöschen.UseVisualStyleBackColor = True
        '
        'btnFeldEinfügen
        '
        resources.ApplyResources(Me.btnFeldEinfügen, "btnFeldEinfügen")
        Me.btnFeldEinfügen.Name = "btnFeldEinfügen"
        Me.btnFeldEinfügen.UseVisualStyleBackColor = True
        '
        'lisFeldreihe
        '
        resources.ApplyResources(Me.lisFeldreihe, "lisFeldreihe")
        Me.lisFeldreihe.FormattingEnabled = True
        Me.lisFeldreihe.Name = "lisFeldreihe"
        Me.lisFeldreihe.Tag = "-1"
        '
        'btnTextEinfügen
        '
        resources.ApplyResources(Me.btnTextEinfügen, "btnTextEinfügen")
        Me.btnTextEinfügen.Name = "btnTextEinfügen"
        Me.btnTextEinfügen.UseVisualStyleBackColor = True
        '
        'texEinfügen
        '
        resources.ApplyResources(Me.texEinfügen, "texEinfügen")
        Me.texEinfügen.Name = "texEinfügen"
        '
        'groupFeldreihe
        '
        Me.groupFeldreihe.Controls.Add(Me.lisFeldreihe)
        Me.groupFeldreihe.Controls.Add(Me.btnFeldEinfügen)
        Me.groupFeldreihe.Controls.Add(Me.texEinfügen)
        Me.groupFeldreihe.Controls.Add(Me.btnFeldLöschen)
        Me.groupFeldreihe.Controls.Add(Me.btnTextEinfügen)
        resources.ApplyResources(Me.groupFeldreihe, "groupFeldreihe")
        Me.groupFeldreihe.Name = "groupFeldreihe"
        Me.groupFeldreihe.TabStop = False
        '
        'MyCL
        '
        resources.ApplyResources(Me.MyCL, "MyCL")
        Me.MyCL.Grafik = "CL"
        Me.MyCL.MyText = Nothing
        Me.MyCL.Name = "MyCL"
        '
        'MyQSelection
        '
        resources.ApplyResources(Me.MyQSelection, "MyQSelection")
        Me.MyQSelection.MyRefValue = 1
        Me.MyQSelection.MyShape = "HU"
        Me.MyQSelection.MyTable = "Mitglieder"
        Me.MyQSelection.Name = "MyQSelection"
        '
        'frmBZ_Austausch
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.groupFeldreihe)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnRichtung)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.laAnzBez)
        Me.Controls.Add(Me.laAnzMit)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.teBed_Mit)
        Me.Controls.Add(Me.laSumMit)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.teBed_Bez)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.texAufgaben)
        Me.Controls.Add(Me.lisAufgaben)
        Me.Controls.Add(Me.btnQueryDelete)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.coxFld_Mit_Inh)
        Me.Controls.Add(Me.coxFld_Bez_Inh)
        Me.Controls.Add(Me.coxFld_Mit_Ref)
        Me.Controls.Add(Me.coxFld_Bez_Ref)
        Me.Controls.Add(Me.MyCL)
        Me.Name = "frmBZ_Austausch"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.groupFeldreihe.ResumeLayout(False)
        Me.groupFeldreihe.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnRichtung As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents radSUM As System.Windows.Forms.RadioButton
    Friend WithEvents radINS As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents checkADD As System.Windows.Forms.CheckBox
    Friend WithEvents radCount As System.Windows.Forms.RadioButton
    Friend WithEvents radInhalt As System.Windows.Forms.RadioButton
    Friend WithEvents laAnzBez As System.Windows.Forms.Label
    Friend WithEvents laAnzMit As System.Windows.Forms.Label
    Friend WithEvents laSumMit As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents teBed_Mit As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents teBed_Bez As System.Windows.Forms.TextBox
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents texAufgaben As System.Windows.Forms.TextBox
    Friend WithEvents lisAufgaben As System.Windows.Forms.ListBox
    Friend WithEvents btnQueryDelete As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents coxFld_Mit_Inh As System.Windows.Forms.ComboBox
    Friend WithEvents coxFld_Bez_Inh As System.Windows.Forms.ComboBox
    Friend WithEvents coxFld_Mit_Ref As System.Windows.Forms.ComboBox
    Friend WithEvents coxFld_Bez_Ref As System.Windows.Forms.ComboBox
    Friend WithEvents MyCL As MyCommand
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents btnFeldLöschen As Button
    Friend WithEvents btnFeldEinfügen As Button
    Friend WithEvents lisFeldreihe As ListBox
    Friend WithEvents btnTextEinfügen As Button
    Friend WithEvents texEinfügen As TextBox
    Friend WithEvents groupFeldreihe As GroupBox
    Friend WithEvents MyQSelection As MyQuerySelection
End Class
