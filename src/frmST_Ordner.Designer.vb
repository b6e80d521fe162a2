<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmST_Ordner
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmST_Ordner))
        Me.laOrdner = New System.Windows.Forms.Label()
        Me.texOrdner = New System.Windows.Forms.TextBox()
        Me.labFeldberechn = New System.Windows.Forms.Label()
        Me.btnFilename = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.laFeldber = New System.Windows.Forms.Label()
        Me.laGesamt = New System.Windows.Forms.Label()
        Me.laCount = New System.Windows.Forms.Label()
        Me.laHinweis = New System.Windows.Forms.Label()
        Me.laOhne = New System.Windows.Forms.Label()
        Me.lisDateien = New System.Windows.Forms.ListBox()
        Me.labOhne = New System.Windows.Forms.Label()
        Me.radBilder = New System.Windows.Forms.RadioButton()
        Me.radDokumente = New System.Windows.Forms.RadioButton()
        Me.radBelege = New System.Windows.Forms.RadioButton()
        Me.panBilddatei = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.myOK = New CyviVan.MyCommand()
        Me.myCL = New CyviVan.MyCommand()
        Me.panBilddatei.SuspendLayout()
        Me.SuspendLayout()
        '
        'laOrdner
        '
        resources.ApplyResources(Me.laOrdner, "laOrdner")
        Me.laOrdner.Name = "laOrdner"
        '
        'texOrdner
        '
        resources.ApplyResources(Me.texOrdner, "texOrdner")
        Me.texOrdner.Name = "texOrdner"
        '
        'labFeldberechn
        '
        resources.ApplyResources(Me.labFeldberechn, "labFeldberechn")
        Me.labFeldberechn.Name = "labFeldberechn"
        '
        'btnFilename
        '
        resources.ApplyResources(Me.btnFilename, "btnFilename")
        Me.btnFilename.ImageList = Me.ImageList1
        Me.btnFilename.Name = "btnFilename"
        Me.btnFilename.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "FileOpen.bmp")
        '
        'laFeldber
        '
        resources.ApplyResources(Me.laFeldber, "laFeldber")
        Me.laFeldber.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.laFeldber.Name = "laFeldber"
        '
        'laGesamt
        '
        resources.ApplyResources(Me.laGesamt, "laGesamt")
        Me.laGesamt.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.laGesamt.Name = "laGesamt"
        '
        'laCount
        '
        resources.ApplyResources(Me.laCount, "laCount")
        Me.laCount.Name = "laCount"
        '
        'laHinweis
        '
        resources.ApplyResources(Me.laHinweis, "laHinweis")
        Me.laHinweis.ForeColor = System.Drawing.Color.Red
        Me.laHinweis.Name = "laHinweis"
        '
        'laOhne
        '
        resources.ApplyResources(Me.laOhne, "laOhne")
        Me.laOhne.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.laOhne.Name = "laOhne"
        '
        'lisDateien
        '
        resources.ApplyResources(Me.lisDateien, "lisDateien")
        Me.lisDateien.FormattingEnabled = True
        Me.lisDateien.Name = "lisDateien"
        '
        'labOhne
        '
        resources.ApplyResources(Me.labOhne, "labOhne")
        Me.labOhne.Name = "labOhne"
        '
        'radBilder
        '
        resources.ApplyResources(Me.radBilder, "radBilder")
        Me.radBilder.Checked = True
        Me.radBilder.Name = "radBilder"
        Me.radBilder.TabStop = True
        Me.radBilder.UseVisualStyleBackColor = True
        '
        'radDokumente
        '
        resources.ApplyResources(Me.radDokumente, "radDokumente")
        Me.radDokumente.Name = "radDokumente"
        Me.radDokumente.UseVisualStyleBackColor = True
        '
        'radBelege
        '
        resources.ApplyResources(Me.radBelege, "radBelege")
        Me.radBelege.Name = "radBelege"
        Me.radBelege.UseVisualStyleBackColor = True
        '
        'panBilddatei
        '
        Me.panBilddatei.Controls.Add(Me.laHinweis)
        Me.panBilddatei.Controls.Add(Me.labFeldberechn)
        Me.panBilddatei.Controls.Add(Me.laFeldber)
        resources.ApplyResources(Me.panBilddatei, "panBilddatei")
        Me.panBilddatei.Name = "panBilddatei"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.AddExtension = False
        Me.OpenFileDialog1.CheckFileExists = False
        Me.OpenFileDialog1.FileName = "beliebige Datei"
        resources.ApplyResources(Me.OpenFileDialog1, "OpenFileDialog1")
        '
        'myOK
        '
        resources.ApplyResources(Me.myOK, "myOK")
        Me.myOK.Grafik = "OK"
        Me.myOK.MyText = Nothing
        Me.myOK.Name = "myOK"
        '
        'myCL
        '
        resources.ApplyResources(Me.myCL, "myCL")
        Me.myCL.Grafik = "CL"
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        '
        'frmST_Ordner
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.laOhne)
        Me.Controls.Add(Me.panBilddatei)
        Me.Controls.Add(Me.labOhne)
        Me.Controls.Add(Me.lisDateien)
        Me.Controls.Add(Me.radBelege)
        Me.Controls.Add(Me.radDokumente)
        Me.Controls.Add(Me.radBilder)
        Me.Controls.Add(Me.myOK)
        Me.Controls.Add(Me.laGesamt)
        Me.Controls.Add(Me.laCount)
        Me.Controls.Add(Me.btnFilename)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.texOrdner)
        Me.Controls.Add(Me.laOrdner)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmST_Ordner"
        Me.TopMost = True
        Me.panBilddatei.ResumeLayout(False)
        Me.panBilddatei.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents laOrdner As Label
    Friend WithEvents texOrdner As TextBox
    Friend WithEvents labFeldberechn As Label
    Friend WithEvents myCL As MyCommand
    Friend WithEvents btnFilename As Button
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents laFeldber As Label
    Friend WithEvents laGesamt As Label
    Friend WithEvents laCount As Label
    Friend WithEvents myOK As MyCommand
    Friend WithEvents laHinweis As Label
    Friend WithEvents laOhne As Label
    Friend WithEvents lisDateien As ListBox
    Friend WithEvents labOhne As Label
    Friend WithEvents radBilder As RadioButton
    Friend WithEvents radDokumente As RadioButton
    Friend WithEvents radBelege As RadioButton
    Friend WithEvents panBilddatei As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
End Class
