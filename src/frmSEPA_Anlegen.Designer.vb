<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSEPA_Anlegen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSEPA_Anlegen))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.teZwck = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.teVerN = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.teIBAN = New System.Windows.Forms.TextBox()
        Me.teWert = New System.Windows.Forms.TextBox()
        Me.laWert = New System.Windows.Forms.Label()
        Me.btnBeitrEinziehen = New System.Windows.Forms.Button()
        Me.laAll = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.laCount = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.groupEinzug = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.teArt = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.checkKTO = New System.Windows.Forms.CheckBox()
        Me.coxKonto = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.groupBearbeiten = New System.Windows.Forms.GroupBox()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnMerge = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.labFileName = New System.Windows.Forms.Label()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.dgridSEPA = New System.Windows.Forms.DataGridView()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.laSuDS = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnKtoBerichtigen = New System.Windows.Forms.Button()
        Me.btnDatRead = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btnDatWrite = New System.Windows.Forms.Button()
        Me.groupVerarbeiten = New System.Windows.Forms.GroupBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.groupAnzeige = New System.Windows.Forms.GroupBox()
        Me.dtpDatFällig = New System.Windows.Forms.DateTimePicker()
        Me.dtpDatErstellt = New System.Windows.Forms.DateTimePicker()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.teGläubID = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.teBIC = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.groupErmitteln = New System.Windows.Forms.GroupBox()
        Me.groupRechts = New System.Windows.Forms.GroupBox()
        Me.laNachricht = New System.Windows.Forms.Label()
        Me.laVersnr = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.laRCURAnz = New System.Windows.Forms.Label()
        Me.laRCURSum = New System.Windows.Forms.Label()
        Me.myCL = New CyviVan.MyCommand()
        Me.groupEinzug.SuspendLayout()
        Me.groupBearbeiten.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgridSEPA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.groupVerarbeiten.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.groupAnzeige.SuspendLayout()
        Me.groupErmitteln.SuspendLayout()
        Me.groupRechts.SuspendLayout()
        Me.SuspendLayout()
        '
        'teZwck
        '
        resources.ApplyResources(Me.teZwck, "teZwck")
        Me.teZwck.Name = "teZwck"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Name = "Label12"
        '
        'teVerN
        '
        resources.ApplyResources(Me.teVerN, "teVerN")
        Me.teVerN.Name = "teVerN"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Name = "Label14"
        '
        'teIBAN
        '
        resources.ApplyResources(Me.teIBAN, "teIBAN")
        Me.teIBAN.Name = "teIBAN"
        '
        'teWert
        '
        resources.ApplyResources(Me.teWert, "teWert")
        Me.teWert.Name = "teWert"
        '
        'laWert
        '
        resources.ApplyResources(Me.laWert, "laWert")
        Me.laWert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.laWert.Name = "laWert"
        '
        'btnBeitrEinziehen
        '
        resources.ApplyResources(Me.btnBeitrEinziehen, "btnBeitrEinziehen")
        Me.btnBeitrEinziehen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnBeitrEinziehen.Name = "btnBeitrEinziehen"
        '
        'laAll
        '
        Me.laAll.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.laAll.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.laAll.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.laAll, "laAll")
        Me.laAll.Name = "laAll"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Name = "Label10"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label9.Name = "Label9"
        '
        'laCount
        '
        Me.laCount.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.laCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.laCount.ForeColor = System.Drawing.SystemColors.WindowText
        resources.ApplyResources(Me.laCount, "laCount")
        Me.laCount.Name = "laCount"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Name = "Label7"
        '
        'groupEinzug
        '
        Me.groupEinzug.BackColor = System.Drawing.SystemColors.Control
        Me.groupEinzug.Controls.Add(Me.btnBeitrEinziehen)
        Me.groupEinzug.Controls.Add(Me.laAll)
        Me.groupEinzug.Controls.Add(Me.Label9)
        Me.groupEinzug.Controls.Add(Me.laCount)
        Me.groupEinzug.Controls.Add(Me.Label7)
        Me.groupEinzug.Controls.Add(Me.teWert)
        Me.groupEinzug.Controls.Add(Me.laWert)
        Me.groupEinzug.Controls.Add(Me.Label5)
        Me.groupEinzug.Controls.Add(Me.teArt)
        Me.groupEinzug.Controls.Add(Me.Label4)
        Me.groupEinzug.Controls.Add(Me.checkKTO)
        Me.groupEinzug.Controls.Add(Me.coxKonto)
        Me.groupEinzug.Controls.Add(Me.Label3)
        Me.groupEinzug.Controls.Add(Me.Label1)
        Me.groupEinzug.Controls.Add(Me.Label6)
        Me.groupEinzug.Controls.Add(Me.Label8)
        Me.groupEinzug.Controls.Add(Me.Label21)
        resources.ApplyResources(Me.groupEinzug, "groupEinzug")
        Me.groupEinzug.Name = "groupEinzug"
        Me.groupEinzug.TabStop = False
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Name = "Label5"
        '
        'teArt
        '
        resources.ApplyResources(Me.teArt, "teArt")
        Me.teArt.Name = "teArt"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Name = "Label4"
        '
        'checkKTO
        '
        resources.ApplyResources(Me.checkKTO, "checkKTO")
        Me.checkKTO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.checkKTO.Name = "checkKTO"
        '
        'coxKonto
        '
        Me.coxKonto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.coxKonto, "coxKonto")
        Me.coxKonto.Name = "coxKonto"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Name = "Label3"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Name = "Label6"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Name = "Label8"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Name = "Label21"
        '
        'groupBearbeiten
        '
        resources.ApplyResources(Me.groupBearbeiten, "groupBearbeiten")
        Me.groupBearbeiten.Controls.Add(Me.btnDelete)
        Me.groupBearbeiten.Controls.Add(Me.btnRemove)
        Me.groupBearbeiten.Controls.Add(Me.btnMerge)
        Me.groupBearbeiten.Controls.Add(Me.btnAdd)
        Me.groupBearbeiten.ForeColor = System.Drawing.SystemColors.ControlText
        Me.groupBearbeiten.Name = "groupBearbeiten"
        Me.groupBearbeiten.TabStop = False
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Me.btnRemove.Name = "btnRemove"
        '
        'btnMerge
        '
        resources.ApplyResources(Me.btnMerge, "btnMerge")
        Me.btnMerge.Name = "btnMerge"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        '
        'labFileName
        '
        resources.ApplyResources(Me.labFileName, "labFileName")
        Me.labFileName.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.labFileName.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.labFileName.Name = "labFileName"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'dgridSEPA
        '
        Me.dgridSEPA.AllowUserToAddRows = False
        Me.dgridSEPA.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        Me.dgridSEPA.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.dgridSEPA, "dgridSEPA")
        Me.dgridSEPA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgridSEPA.Name = "dgridSEPA"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Name = "Label16"
        '
        'laSuDS
        '
        resources.ApplyResources(Me.laSuDS, "laSuDS")
        Me.laSuDS.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.laSuDS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.laSuDS.Name = "laSuDS"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
        '
        'btnKtoBerichtigen
        '
        resources.ApplyResources(Me.btnKtoBerichtigen, "btnKtoBerichtigen")
        Me.btnKtoBerichtigen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnKtoBerichtigen.Name = "btnKtoBerichtigen"
        '
        'btnDatRead
        '
        resources.ApplyResources(Me.btnDatRead, "btnDatRead")
        Me.btnDatRead.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDatRead.Name = "btnDatRead"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnKtoBerichtigen)
        Me.GroupBox4.Controls.Add(Me.Label15)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'btnDatWrite
        '
        resources.ApplyResources(Me.btnDatWrite, "btnDatWrite")
        Me.btnDatWrite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnDatWrite.Name = "btnDatWrite"
        '
        'groupVerarbeiten
        '
        resources.ApplyResources(Me.groupVerarbeiten, "groupVerarbeiten")
        Me.groupVerarbeiten.Controls.Add(Me.ProgressBar1)
        Me.groupVerarbeiten.Controls.Add(Me.GroupBox5)
        Me.groupVerarbeiten.Controls.Add(Me.GroupBox4)
        Me.groupVerarbeiten.ForeColor = System.Drawing.Color.Red
        Me.groupVerarbeiten.Name = "groupVerarbeiten"
        Me.groupVerarbeiten.TabStop = False
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btnDatWrite)
        Me.GroupBox5.Controls.Add(Me.Label17)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'groupAnzeige
        '
        resources.ApplyResources(Me.groupAnzeige, "groupAnzeige")
        Me.groupAnzeige.Controls.Add(Me.dtpDatFällig)
        Me.groupAnzeige.Controls.Add(Me.dtpDatErstellt)
        Me.groupAnzeige.Controls.Add(Me.Label19)
        Me.groupAnzeige.Controls.Add(Me.teGläubID)
        Me.groupAnzeige.Controls.Add(Me.Label18)
        Me.groupAnzeige.Controls.Add(Me.labFileName)
        Me.groupAnzeige.Controls.Add(Me.dgridSEPA)
        Me.groupAnzeige.Controls.Add(Me.laSuDS)
        Me.groupAnzeige.Controls.Add(Me.Label16)
        Me.groupAnzeige.Controls.Add(Me.groupBearbeiten)
        Me.groupAnzeige.Controls.Add(Me.teZwck)
        Me.groupAnzeige.Controls.Add(Me.Label12)
        Me.groupAnzeige.Controls.Add(Me.teVerN)
        Me.groupAnzeige.Controls.Add(Me.Label14)
        Me.groupAnzeige.Controls.Add(Me.teIBAN)
        Me.groupAnzeige.Controls.Add(Me.Label10)
        Me.groupAnzeige.Controls.Add(Me.teBIC)
        Me.groupAnzeige.Controls.Add(Me.Label13)
        Me.groupAnzeige.Controls.Add(Me.Label11)
        Me.groupAnzeige.ForeColor = System.Drawing.Color.Red
        Me.groupAnzeige.Name = "groupAnzeige"
        Me.groupAnzeige.TabStop = False
        '
        'dtpDatFällig
        '
        resources.ApplyResources(Me.dtpDatFällig, "dtpDatFällig")
        Me.dtpDatFällig.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDatFällig.Name = "dtpDatFällig"
        '
        'dtpDatErstellt
        '
        resources.ApplyResources(Me.dtpDatErstellt, "dtpDatErstellt")
        Me.dtpDatErstellt.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDatErstellt.Name = "dtpDatErstellt"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Name = "Label19"
        '
        'teGläubID
        '
        resources.ApplyResources(Me.teGläubID, "teGläubID")
        Me.teGläubID.Name = "teGläubID"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Name = "Label18"
        '
        'teBIC
        '
        resources.ApplyResources(Me.teBIC, "teBIC")
        Me.teBIC.Name = "teBIC"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Name = "Label13"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Name = "Label11"
        '
        'groupErmitteln
        '
        resources.ApplyResources(Me.groupErmitteln, "groupErmitteln")
        Me.groupErmitteln.BackColor = System.Drawing.SystemColors.Control
        Me.groupErmitteln.Controls.Add(Me.groupRechts)
        Me.groupErmitteln.Controls.Add(Me.groupEinzug)
        Me.groupErmitteln.ForeColor = System.Drawing.Color.Red
        Me.groupErmitteln.Name = "groupErmitteln"
        Me.groupErmitteln.TabStop = False
        '
        'groupRechts
        '
        resources.ApplyResources(Me.groupRechts, "groupRechts")
        Me.groupRechts.Controls.Add(Me.laNachricht)
        Me.groupRechts.Controls.Add(Me.laVersnr)
        Me.groupRechts.Controls.Add(Me.Label22)
        Me.groupRechts.Controls.Add(Me.Label20)
        Me.groupRechts.Controls.Add(Me.btnDatRead)
        Me.groupRechts.Controls.Add(Me.Label2)
        Me.groupRechts.Name = "groupRechts"
        Me.groupRechts.TabStop = False
        '
        'laNachricht
        '
        resources.ApplyResources(Me.laNachricht, "laNachricht")
        Me.laNachricht.ForeColor = System.Drawing.SystemColors.ControlText
        Me.laNachricht.Name = "laNachricht"
        '
        'laVersnr
        '
        resources.ApplyResources(Me.laVersnr, "laVersnr")
        Me.laVersnr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.laVersnr.Name = "laVersnr"
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Name = "Label22"
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Name = "Label20"
        '
        'laRCURAnz
        '
        resources.ApplyResources(Me.laRCURAnz, "laRCURAnz")
        Me.laRCURAnz.BackColor = System.Drawing.SystemColors.Control
        Me.laRCURAnz.ForeColor = System.Drawing.SystemColors.ControlText
        Me.laRCURAnz.Name = "laRCURAnz"
        '
        'laRCURSum
        '
        resources.ApplyResources(Me.laRCURSum, "laRCURSum")
        Me.laRCURSum.BackColor = System.Drawing.SystemColors.Control
        Me.laRCURSum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.laRCURSum.Name = "laRCURSum"
        '
        'myCL
        '
        resources.ApplyResources(Me.myCL, "myCL")
        Me.myCL.Grafik = "CL"
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        '
        'frmSEPA_Anlegen
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.laRCURSum)
        Me.Controls.Add(Me.laRCURAnz)
        Me.Controls.Add(Me.groupVerarbeiten)
        Me.Controls.Add(Me.groupAnzeige)
        Me.Controls.Add(Me.groupErmitteln)
        Me.Controls.Add(Me.myCL)
        Me.Name = "frmSEPA_Anlegen"
        Me.groupEinzug.ResumeLayout(False)
        Me.groupEinzug.PerformLayout()
        Me.groupBearbeiten.ResumeLayout(False)
        Me.groupBearbeiten.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgridSEPA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.groupVerarbeiten.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.groupAnzeige.ResumeLayout(False)
        Me.groupAnzeige.PerformLayout()
        Me.groupErmitteln.ResumeLayout(False)
        Me.groupRechts.ResumeLayout(False)
        Me.groupRechts.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents teZwck As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents teVerN As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents teIBAN As System.Windows.Forms.TextBox
    Friend WithEvents teWert As System.Windows.Forms.TextBox
    Friend WithEvents laWert As System.Windows.Forms.Label
    Friend WithEvents btnBeitrEinziehen As System.Windows.Forms.Button
    Friend WithEvents laAll As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents laCount As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents groupEinzug As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents teArt As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents checkKTO As System.Windows.Forms.CheckBox
    Friend WithEvents coxKonto As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents groupBearbeiten As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnMerge As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents labFileName As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents groupVerarbeiten As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDatWrite As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnKtoBerichtigen As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents groupAnzeige As System.Windows.Forms.GroupBox
    Friend WithEvents dgridSEPA As System.Windows.Forms.DataGridView
    Friend WithEvents laSuDS As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents teBIC As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents groupErmitteln As System.Windows.Forms.GroupBox
    Friend WithEvents groupRechts As System.Windows.Forms.GroupBox
    Friend WithEvents btnDatRead As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents myCL As MyCommand
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents teGläubID As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents dtpDatErstellt As System.Windows.Forms.DateTimePicker
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents laVersnr As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents laNachricht As System.Windows.Forms.Label
    Friend WithEvents laRCURAnz As System.Windows.Forms.Label
    Friend WithEvents laRCURSum As System.Windows.Forms.Label
    Friend WithEvents dtpDatFällig As System.Windows.Forms.DateTimePicker
End Class
