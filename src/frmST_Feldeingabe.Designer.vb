<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmST_Feldeingabe
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmST_Feldeingabe))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.liFNames = New System.Windows.Forms.ListBox()
        Me.texFunktion = New System.Windows.Forms.TextBox()
        Me.btnIBAN = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lisWert = New System.Windows.Forms.ListBox()
        Me.btnAlter = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnRestbeitrag = New System.Windows.Forms.Button()
        Me.myOK = New CyviVan.MyCommand()
        Me.myCL = New CyviVan.MyCommand()
        Me.btnKennung = New System.Windows.Forms.Button()
        Me.btnErstesJahr = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnAlterskennung = New System.Windows.Forms.Button()
        Me.btnBilder = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnBICBLZ = New System.Windows.Forms.Button()
        Me.btnBICIBAN = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Name = "Label2"
        '
        'liFNames
        '
        resources.ApplyResources(Me.liFNames, "liFNames")
        Me.liFNames.MultiColumn = True
        Me.liFNames.Name = "liFNames"
        '
        'texFunktion
        '
        resources.ApplyResources(Me.texFunktion, "texFunktion")
        Me.texFunktion.Name = "texFunktion"
        '
        'btnIBAN
        '
        Me.btnIBAN.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.btnIBAN, "btnIBAN")
        Me.btnIBAN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnIBAN.Name = "btnIBAN"
        Me.btnIBAN.UseVisualStyleBackColor = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Name = "Label1"
        '
        'lisWert
        '
        resources.ApplyResources(Me.lisWert, "lisWert")
        Me.lisWert.MultiColumn = True
        Me.lisWert.Name = "lisWert"
        '
        'btnAlter
        '
        Me.btnAlter.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.btnAlter, "btnAlter")
        Me.btnAlter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAlter.Name = "btnAlter"
        Me.btnAlter.UseVisualStyleBackColor = False
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Name = "Label3"
        '
        'btnRestbeitrag
        '
        Me.btnRestbeitrag.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.btnRestbeitrag, "btnRestbeitrag")
        Me.btnRestbeitrag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRestbeitrag.Name = "btnRestbeitrag"
        Me.btnRestbeitrag.UseVisualStyleBackColor = False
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
        'btnKennung
        '
        Me.btnKennung.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.btnKennung, "btnKennung")
        Me.btnKennung.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnKennung.Name = "btnKennung"
        Me.btnKennung.UseVisualStyleBackColor = False
        '
        'btnErstesJahr
        '
        Me.btnErstesJahr.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.btnErstesJahr, "btnErstesJahr")
        Me.btnErstesJahr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnErstesJahr.Name = "btnErstesJahr"
        Me.btnErstesJahr.UseVisualStyleBackColor = False
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Name = "Label4"
        '
        'btnAlterskennung
        '
        Me.btnAlterskennung.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.btnAlterskennung, "btnAlterskennung")
        Me.btnAlterskennung.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAlterskennung.Name = "btnAlterskennung"
        Me.btnAlterskennung.UseVisualStyleBackColor = False
        '
        'btnBilder
        '
        Me.btnBilder.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.btnBilder, "btnBilder")
        Me.btnBilder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBilder.Name = "btnBilder"
        Me.btnBilder.UseVisualStyleBackColor = False
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Name = "Label5"
        '
        'btnBICBLZ
        '
        Me.btnBICBLZ.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.btnBICBLZ, "btnBICBLZ")
        Me.btnBICBLZ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBICBLZ.Name = "btnBICBLZ"
        Me.btnBICBLZ.UseVisualStyleBackColor = False
        '
        'btnBICIBAN
        '
        Me.btnBICIBAN.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.btnBICIBAN, "btnBICIBAN")
        Me.btnBICIBAN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBICIBAN.Name = "btnBICIBAN"
        Me.btnBICIBAN.UseVisualStyleBackColor = False
        '
        'frmST_Feldeingabe
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnBICIBAN)
        Me.Controls.Add(Me.btnBICBLZ)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnBilder)
        Me.Controls.Add(Me.btnAlterskennung)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnErstesJahr)
        Me.Controls.Add(Me.btnKennung)
        Me.Controls.Add(Me.btnRestbeitrag)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnAlter)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lisWert)
        Me.Controls.Add(Me.btnIBAN)
        Me.Controls.Add(Me.myOK)
        Me.Controls.Add(Me.texFunktion)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.liFNames)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.Name = "frmST_Feldeingabe"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As Label
    Friend WithEvents liFNames As ListBox
    Friend WithEvents myCL As MyCommand
    Friend WithEvents texFunktion As TextBox
    Friend WithEvents myOK As MyCommand
    Friend WithEvents btnIBAN As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents lisWert As ListBox
    Friend WithEvents btnAlter As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents btnRestbeitrag As Button
    Friend WithEvents btnKennung As Button
    Friend WithEvents btnErstesJahr As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents btnAlterskennung As Button
    Friend WithEvents btnBilder As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents btnBICBLZ As Button
    Friend WithEvents btnBICIBAN As Button
End Class
