<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMG_Query
#Region "Wird vom Windows Form-Designer benötigt."
    Inherits System.Windows.Forms.Form
#End Region

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents myOK As CyviVan.MyCommand
    Friend WithEvents myCancel As CyviVan.MyCommand
    Friend WithEvents texSQL As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents texOperand As System.Windows.Forms.TextBox
    Friend WithEvents coxOperator As System.Windows.Forms.ComboBox
    Friend WithEvents coxField As System.Windows.Forms.ComboBox
    Friend WithEvents Lab1 As System.Windows.Forms.Label
    Friend WithEvents checkSort3 As System.Windows.Forms.CheckBox
    Friend WithEvents checkSort2 As System.Windows.Forms.CheckBox
    Friend WithEvents checkSort1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents coxSort3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents coxSort2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents coxSort1 As System.Windows.Forms.ComboBox
    Friend WithEvents Lab2 As System.Windows.Forms.Label
    Friend WithEvents radSort As System.Windows.Forms.RadioButton
    Friend WithEvents radOR As System.Windows.Forms.RadioButton
    Friend WithEvents radAND As System.Windows.Forms.RadioButton
    Friend WithEvents radNew As System.Windows.Forms.RadioButton
    Friend WithEvents labOperandHelp As System.Windows.Forms.Label
    Friend WithEvents groupQueries As System.Windows.Forms.GroupBox
    Friend WithEvents btnQuerySave As System.Windows.Forms.Button
    Friend WithEvents btnQueryDelete As System.Windows.Forms.Button
    Friend WithEvents lisStoredQueries As System.Windows.Forms.ListBox
    Friend WithEvents coxFieldDatePart As System.Windows.Forms.ComboBox
    Friend WithEvents coxSort1DatePart As System.Windows.Forms.ComboBox
    Friend WithEvents coxSort2DatePart As System.Windows.Forms.ComboBox
    Friend WithEvents coxSort3DatePart As System.Windows.Forms.ComboBox
    Friend WithEvents btnNormQuery As System.Windows.Forms.Button
    Friend WithEvents texStoredQName As System.Windows.Forms.TextBox
    Friend WithEvents groupKonten As System.Windows.Forms.GroupBox
    Friend WithEvents coxBtgKto As System.Windows.Forms.ComboBox
    Friend WithEvents teZArt As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btnKto3 As System.Windows.Forms.Button
    Friend WithEvents btnKto2 As System.Windows.Forms.Button
    Friend WithEvents btnKto1 As System.Windows.Forms.Button
    Friend WithEvents btnKto0 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpDatum As System.Windows.Forms.DateTimePicker
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnMuster As System.Windows.Forms.Button
    Friend WithEvents Group3 As System.Windows.Forms.GroupBox
    Friend WithEvents radMitglNew As System.Windows.Forms.RadioButton
    Friend WithEvents radMitglOld As System.Windows.Forms.RadioButton
    Friend WithEvents radMitglAll As System.Windows.Forms.RadioButton
    Friend WithEvents radMitglAct As System.Windows.Forms.RadioButton
    Friend WithEvents btnKto5 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents btnFavorDelete As System.Windows.Forms.Button
    Friend WithEvents btnFavorSave As System.Windows.Forms.Button
    Friend WithEvents btnFreeSelect As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnTEST As System.Windows.Forms.Button
    Friend WithEvents checkKTO As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents groupButtons As System.Windows.Forms.GroupBox
    Friend WithEvents btnRefdate As System.Windows.Forms.Button
    Friend WithEvents picRefDate As System.Windows.Forms.PictureBox
    Friend WithEvents LabSQL As System.Windows.Forms.Label

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMG_Query))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.radNew = New System.Windows.Forms.RadioButton()
        Me.radAND = New System.Windows.Forms.RadioButton()
        Me.radOR = New System.Windows.Forms.RadioButton()
        Me.radSort = New System.Windows.Forms.RadioButton()
        Me.Group3 = New System.Windows.Forms.GroupBox()
        Me.btnRefdate = New System.Windows.Forms.Button()
        Me.radMitglNew = New System.Windows.Forms.RadioButton()
        Me.radMitglOld = New System.Windows.Forms.RadioButton()
        Me.radMitglAll = New System.Windows.Forms.RadioButton()
        Me.radMitglAct = New System.Windows.Forms.RadioButton()
        Me.coxSort3DatePart = New System.Windows.Forms.ComboBox()
        Me.coxSort2DatePart = New System.Windows.Forms.ComboBox()
        Me.coxSort1DatePart = New System.Windows.Forms.ComboBox()
        Me.coxFieldDatePart = New System.Windows.Forms.ComboBox()
        Me.labOperandHelp = New System.Windows.Forms.Label()
        Me.Lab2 = New System.Windows.Forms.Label()
        Me.checkSort3 = New System.Windows.Forms.CheckBox()
        Me.checkSort2 = New System.Windows.Forms.CheckBox()
        Me.checkSort1 = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.coxSort3 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.coxSort2 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.coxSort1 = New System.Windows.Forms.ComboBox()
        Me.Lab1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.texOperand = New System.Windows.Forms.TextBox()
        Me.coxOperator = New System.Windows.Forms.ComboBox()
        Me.coxField = New System.Windows.Forms.ComboBox()
        Me.texSQL = New System.Windows.Forms.TextBox()
        Me.groupQueries = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.btnFavorDelete = New System.Windows.Forms.Button()
        Me.btnFavorSave = New System.Windows.Forms.Button()
        Me.btnMuster = New System.Windows.Forms.Button()
        Me.texStoredQName = New System.Windows.Forms.TextBox()
        Me.lisStoredQueries = New System.Windows.Forms.ListBox()
        Me.btnQueryDelete = New System.Windows.Forms.Button()
        Me.btnQuerySave = New System.Windows.Forms.Button()
        Me.btnNormQuery = New System.Windows.Forms.Button()
        Me.groupKonten = New System.Windows.Forms.GroupBox()
        Me.checkKTO = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnKto5 = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnKto3 = New System.Windows.Forms.Button()
        Me.btnKto2 = New System.Windows.Forms.Button()
        Me.btnKto1 = New System.Windows.Forms.Button()
        Me.btnKto0 = New System.Windows.Forms.Button()
        Me.teZArt = New System.Windows.Forms.TextBox()
        Me.coxBtgKto = New System.Windows.Forms.ComboBox()
        Me.LabSQL = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.picRefDate = New System.Windows.Forms.PictureBox()
        Me.dtpDatum = New System.Windows.Forms.DateTimePicker()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnFreeSelect = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.groupButtons = New System.Windows.Forms.GroupBox()
        Me.btnTEST = New System.Windows.Forms.Button()
        Me.myCancel = New CyviVan.MyCommand()
        Me.myOK = New CyviVan.MyCommand()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Group3.SuspendLayout()
        Me.groupQueries.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.groupKonten.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.picRefDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.groupButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnRefdate)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.Group3)
        Me.GroupBox1.Controls.Add(Me.coxSort3DatePart)
        Me.GroupBox1.Controls.Add(Me.coxSort2DatePart)
        Me.GroupBox1.Controls.Add(Me.coxSort1DatePart)
        Me.GroupBox1.Controls.Add(Me.coxFieldDatePart)
        Me.GroupBox1.Controls.Add(Me.labOperandHelp)
        Me.GroupBox1.Controls.Add(Me.Lab2)
        Me.GroupBox1.Controls.Add(Me.checkSort3)
        Me.GroupBox1.Controls.Add(Me.checkSort2)
        Me.GroupBox1.Controls.Add(Me.checkSort1)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.coxSort3)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.coxSort2)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.coxSort1)
        Me.GroupBox1.Controls.Add(Me.Lab1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.texOperand)
        Me.GroupBox1.Controls.Add(Me.coxOperator)
        Me.GroupBox1.Controls.Add(Me.coxField)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.ForeColor = System.Drawing.Color.Red
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Controls.Add(Me.radNew)
        Me.GroupBox5.Controls.Add(Me.radAND)
        Me.GroupBox5.Controls.Add(Me.radOR)
        Me.GroupBox5.Controls.Add(Me.radSort)
        Me.GroupBox5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox5.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'radNew
        '
        resources.ApplyResources(Me.radNew, "radNew")
        Me.radNew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radNew.Name = "radNew"
        '
        'radAND
        '
        resources.ApplyResources(Me.radAND, "radAND")
        Me.radAND.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radAND.Name = "radAND"
        '
        'radOR
        '
        resources.ApplyResources(Me.radOR, "radOR")
        Me.radOR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radOR.Name = "radOR"
        '
        'radSort
        '
        resources.ApplyResources(Me.radSort, "radSort")
        Me.radSort.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radSort.Name = "radSort"
        '
        'Group3
        '
        Me.Group3.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.Group3, "Group3")
        Me.Group3.Controls.Add(Me.radMitglNew)
        Me.Group3.Controls.Add(Me.radMitglOld)
        Me.Group3.Controls.Add(Me.radMitglAll)
        Me.Group3.Controls.Add(Me.radMitglAct)
        Me.Group3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Group3.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.Group3.Name = "Group3"
        Me.Group3.TabStop = False
        '
        'btnRefdate
        '
        resources.ApplyResources(Me.btnRefdate, "btnRefdate")
        Me.btnRefdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnRefdate.Name = "btnRefdate"
        '
        'radMitglNew
        '
        resources.ApplyResources(Me.radMitglNew, "radMitglNew")
        Me.radMitglNew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radMitglNew.Name = "radMitglNew"
        Me.radMitglNew.UseVisualStyleBackColor = True
        '
        'radMitglOld
        '
        resources.ApplyResources(Me.radMitglOld, "radMitglOld")
        Me.radMitglOld.BackColor = System.Drawing.SystemColors.Control
        Me.radMitglOld.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radMitglOld.Name = "radMitglOld"
        Me.radMitglOld.UseVisualStyleBackColor = False
        '
        'radMitglAll
        '
        resources.ApplyResources(Me.radMitglAll, "radMitglAll")
        Me.radMitglAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radMitglAll.Name = "radMitglAll"
        Me.radMitglAll.UseVisualStyleBackColor = True
        '
        'radMitglAct
        '
        resources.ApplyResources(Me.radMitglAct, "radMitglAct")
        Me.radMitglAct.Checked = True
        Me.radMitglAct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.radMitglAct.Name = "radMitglAct"
        Me.radMitglAct.TabStop = True
        Me.radMitglAct.UseVisualStyleBackColor = True
        '
        'coxSort3DatePart
        '
        resources.ApplyResources(Me.coxSort3DatePart, "coxSort3DatePart")
        Me.coxSort3DatePart.Name = "coxSort3DatePart"
        '
        'coxSort2DatePart
        '
        resources.ApplyResources(Me.coxSort2DatePart, "coxSort2DatePart")
        Me.coxSort2DatePart.Name = "coxSort2DatePart"
        '
        'coxSort1DatePart
        '
        resources.ApplyResources(Me.coxSort1DatePart, "coxSort1DatePart")
        Me.coxSort1DatePart.Name = "coxSort1DatePart"
        '
        'coxFieldDatePart
        '
        resources.ApplyResources(Me.coxFieldDatePart, "coxFieldDatePart")
        Me.coxFieldDatePart.Name = "coxFieldDatePart"
        '
        'labOperandHelp
        '
        resources.ApplyResources(Me.labOperandHelp, "labOperandHelp")
        Me.labOperandHelp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.labOperandHelp.Name = "labOperandHelp"
        '
        'Lab2
        '
        resources.ApplyResources(Me.Lab2, "Lab2")
        Me.Lab2.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.Lab2.Name = "Lab2"
        '
        'checkSort3
        '
        resources.ApplyResources(Me.checkSort3, "checkSort3")
        Me.checkSort3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.checkSort3.Name = "checkSort3"
        '
        'checkSort2
        '
        resources.ApplyResources(Me.checkSort2, "checkSort2")
        Me.checkSort2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.checkSort2.Name = "checkSort2"
        '
        'checkSort1
        '
        resources.ApplyResources(Me.checkSort1, "checkSort1")
        Me.checkSort1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.checkSort1.Name = "checkSort1"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.Color.Blue
        Me.Label7.Name = "Label7"
        '
        'coxSort3
        '
        resources.ApplyResources(Me.coxSort3, "coxSort3")
        Me.coxSort3.Name = "coxSort3"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Name = "Label6"
        '
        'coxSort2
        '
        resources.ApplyResources(Me.coxSort2, "coxSort2")
        Me.coxSort2.Name = "coxSort2"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Name = "Label5"
        '
        'coxSort1
        '
        resources.ApplyResources(Me.coxSort1, "coxSort1")
        Me.coxSort1.Name = "coxSort1"
        '
        'Lab1
        '
        resources.ApplyResources(Me.Lab1, "Lab1")
        Me.Lab1.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.Lab1.Name = "Lab1"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Name = "Label2"
        '
        'texOperand
        '
        resources.ApplyResources(Me.texOperand, "texOperand")
        Me.texOperand.Name = "texOperand"
        '
        'coxOperator
        '
        resources.ApplyResources(Me.coxOperator, "coxOperator")
        Me.coxOperator.Name = "coxOperator"
        '
        'coxField
        '
        resources.ApplyResources(Me.coxField, "coxField")
        Me.coxField.Name = "coxField"
        '
        'texSQL
        '
        resources.ApplyResources(Me.texSQL, "texSQL")
        Me.texSQL.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.texSQL.Name = "texSQL"
        '
        'groupQueries
        '
        resources.ApplyResources(Me.groupQueries, "groupQueries")
        Me.groupQueries.Controls.Add(Me.GroupBox6)
        Me.groupQueries.Controls.Add(Me.btnMuster)
        Me.groupQueries.Controls.Add(Me.texStoredQName)
        Me.groupQueries.Controls.Add(Me.lisStoredQueries)
        Me.groupQueries.Controls.Add(Me.btnQueryDelete)
        Me.groupQueries.Controls.Add(Me.btnQuerySave)
        Me.groupQueries.ForeColor = System.Drawing.Color.Red
        Me.groupQueries.Name = "groupQueries"
        Me.groupQueries.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btnFavorDelete)
        Me.GroupBox6.Controls.Add(Me.btnFavorSave)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'btnFavorDelete
        '
        resources.ApplyResources(Me.btnFavorDelete, "btnFavorDelete")
        Me.btnFavorDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnFavorDelete.Name = "btnFavorDelete"
        '
        'btnFavorSave
        '
        resources.ApplyResources(Me.btnFavorSave, "btnFavorSave")
        Me.btnFavorSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnFavorSave.Name = "btnFavorSave"
        '
        'btnMuster
        '
        resources.ApplyResources(Me.btnMuster, "btnMuster")
        Me.btnMuster.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMuster.Name = "btnMuster"
        '
        'texStoredQName
        '
        resources.ApplyResources(Me.texStoredQName, "texStoredQName")
        Me.texStoredQName.Name = "texStoredQName"
        '
        'lisStoredQueries
        '
        resources.ApplyResources(Me.lisStoredQueries, "lisStoredQueries")
        Me.lisStoredQueries.Name = "lisStoredQueries"
        Me.lisStoredQueries.Sorted = True
        '
        'btnQueryDelete
        '
        resources.ApplyResources(Me.btnQueryDelete, "btnQueryDelete")
        Me.btnQueryDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnQueryDelete.Name = "btnQueryDelete"
        '
        'btnQuerySave
        '
        resources.ApplyResources(Me.btnQuerySave, "btnQuerySave")
        Me.btnQuerySave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnQuerySave.Name = "btnQuerySave"
        '
        'btnNormQuery
        '
        resources.ApplyResources(Me.btnNormQuery, "btnNormQuery")
        Me.btnNormQuery.Name = "btnNormQuery"
        '
        'groupKonten
        '
        Me.groupKonten.Controls.Add(Me.checkKTO)
        Me.groupKonten.Controls.Add(Me.Label1)
        Me.groupKonten.Controls.Add(Me.btnKto5)
        Me.groupKonten.Controls.Add(Me.Label13)
        Me.groupKonten.Controls.Add(Me.Label12)
        Me.groupKonten.Controls.Add(Me.btnKto3)
        Me.groupKonten.Controls.Add(Me.btnKto2)
        Me.groupKonten.Controls.Add(Me.btnKto1)
        Me.groupKonten.Controls.Add(Me.btnKto0)
        Me.groupKonten.Controls.Add(Me.teZArt)
        Me.groupKonten.Controls.Add(Me.coxBtgKto)
        resources.ApplyResources(Me.groupKonten, "groupKonten")
        Me.groupKonten.ForeColor = System.Drawing.Color.Red
        Me.groupKonten.Name = "groupKonten"
        Me.groupKonten.TabStop = False
        '
        'checkKTO
        '
        resources.ApplyResources(Me.checkKTO, "checkKTO")
        Me.checkKTO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.checkKTO.Name = "checkKTO"
        Me.checkKTO.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Name = "Label1"
        '
        'btnKto5
        '
        resources.ApplyResources(Me.btnKto5, "btnKto5")
        Me.btnKto5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnKto5.Name = "btnKto5"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Name = "Label13"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Name = "Label12"
        '
        'btnKto3
        '
        resources.ApplyResources(Me.btnKto3, "btnKto3")
        Me.btnKto3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnKto3.Name = "btnKto3"
        '
        'btnKto2
        '
        resources.ApplyResources(Me.btnKto2, "btnKto2")
        Me.btnKto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnKto2.Name = "btnKto2"
        '
        'btnKto1
        '
        resources.ApplyResources(Me.btnKto1, "btnKto1")
        Me.btnKto1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnKto1.Name = "btnKto1"
        '
        'btnKto0
        '
        resources.ApplyResources(Me.btnKto0, "btnKto0")
        Me.btnKto0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnKto0.Name = "btnKto0"
        '
        'teZArt
        '
        resources.ApplyResources(Me.teZArt, "teZArt")
        Me.teZArt.Name = "teZArt"
        '
        'coxBtgKto
        '
        resources.ApplyResources(Me.coxBtgKto, "coxBtgKto")
        Me.coxBtgKto.Name = "coxBtgKto"
        '
        'LabSQL
        '
        resources.ApplyResources(Me.LabSQL, "LabSQL")
        Me.LabSQL.Name = "LabSQL"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.picRefDate)
        Me.GroupBox4.Controls.Add(Me.dtpDatum)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.ForeColor = System.Drawing.Color.Red
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'picRefDate
        '
        resources.ApplyResources(Me.picRefDate, "picRefDate")
        Me.picRefDate.Name = "picRefDate"
        Me.picRefDate.TabStop = False
        '
        'dtpDatum
        '
        resources.ApplyResources(Me.dtpDatum, "dtpDatum")
        Me.dtpDatum.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpDatum.Name = "dtpDatum"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Silver
        Me.ImageList1.Images.SetKeyName(0, "warning.bmp")
        '
        'btnFreeSelect
        '
        resources.ApplyResources(Me.btnFreeSelect, "btnFreeSelect")
        Me.btnFreeSelect.Name = "btnFreeSelect"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.groupButtons)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.GroupBox4)
        Me.Panel1.Controls.Add(Me.LabSQL)
        Me.Panel1.Controls.Add(Me.groupQueries)
        Me.Panel1.Controls.Add(Me.texSQL)
        Me.Panel1.Controls.Add(Me.groupKonten)
        Me.Panel1.Name = "Panel1"
        '
        'groupButtons
        '
        resources.ApplyResources(Me.groupButtons, "groupButtons")
        Me.groupButtons.Controls.Add(Me.btnNormQuery)
        Me.groupButtons.Controls.Add(Me.btnTEST)
        Me.groupButtons.Controls.Add(Me.myCancel)
        Me.groupButtons.Controls.Add(Me.myOK)
        Me.groupButtons.Controls.Add(Me.btnFreeSelect)
        Me.groupButtons.Name = "groupButtons"
        Me.groupButtons.TabStop = False
        '
        'btnTEST
        '
        resources.ApplyResources(Me.btnTEST, "btnTEST")
        Me.btnTEST.Name = "btnTEST"
        '
        'myCancel
        '
        resources.ApplyResources(Me.myCancel, "myCancel")
        Me.myCancel.Grafik = "CL"
        Me.myCancel.MyText = Nothing
        Me.myCancel.Name = "myCancel"
        '
        'myOK
        '
        resources.ApplyResources(Me.myOK, "myOK")
        Me.myOK.Grafik = "OK"
        Me.myOK.MyText = Nothing
        Me.myOK.Name = "myOK"
        '
        'frmMG_Query
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Panel1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "frmMG_Query"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.Group3.ResumeLayout(False)
        Me.Group3.PerformLayout()
        Me.groupQueries.ResumeLayout(False)
        Me.groupQueries.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.groupKonten.ResumeLayout(False)
        Me.groupKonten.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.picRefDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.groupButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
