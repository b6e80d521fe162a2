<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKB_Übertragen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKB_Übertragen))
        Me.radAdd = New System.Windows.Forms.RadioButton()
        Me.coxFields = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.coxAbVon = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.radSub = New System.Windows.Forms.RadioButton()
        Me.coxPosition = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnZero = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.coxAbBis = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.myCL = New CyviVan.MyCommand()
        Me.SuspendLayout()
        '
        'radAdd
        '
        resources.ApplyResources(Me.radAdd, "radAdd")
        Me.radAdd.Checked = True
        Me.radAdd.Name = "radAdd"
        Me.radAdd.TabStop = True
        Me.radAdd.UseVisualStyleBackColor = True
        '
        'coxFields
        '
        resources.ApplyResources(Me.coxFields, "coxFields")
        Me.coxFields.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.coxFields.Name = "coxFields"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'coxAbVon
        '
        resources.ApplyResources(Me.coxAbVon, "coxAbVon")
        Me.coxAbVon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.coxAbVon.Name = "coxAbVon"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'radSub
        '
        resources.ApplyResources(Me.radSub, "radSub")
        Me.radSub.Name = "radSub"
        Me.radSub.UseVisualStyleBackColor = True
        '
        'coxPosition
        '
        resources.ApplyResources(Me.coxPosition, "coxPosition")
        Me.coxPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.coxPosition.Name = "coxPosition"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Name = "Label2"
        '
        'btnZero
        '
        resources.ApplyResources(Me.btnZero, "btnZero")
        Me.btnZero.Name = "btnZero"
        Me.btnZero.UseVisualStyleBackColor = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'btnStart
        '
        resources.ApplyResources(Me.btnStart, "btnStart")
        Me.btnStart.Name = "btnStart"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'coxAbBis
        '
        resources.ApplyResources(Me.coxAbBis, "coxAbBis")
        Me.coxAbBis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.coxAbBis.Name = "coxAbBis"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'myCL
        '
        resources.ApplyResources(Me.myCL, "myCL")
        Me.myCL.Grafik = "CL"
        Me.myCL.MyText = Nothing
        Me.myCL.Name = "myCL"
        '
        'frmKB_Übertragen
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.coxAbBis)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnZero)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.coxFields)
        Me.Controls.Add(Me.coxPosition)
        Me.Controls.Add(Me.radSub)
        Me.Controls.Add(Me.radAdd)
        Me.Controls.Add(Me.myCL)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.coxAbVon)
        Me.Controls.Add(Me.Label3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmKB_Übertragen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents myCL As MyCommand
    Friend WithEvents radAdd As System.Windows.Forms.RadioButton
    Friend WithEvents coxFields As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents coxAbVon As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents radSub As System.Windows.Forms.RadioButton
    Friend WithEvents coxPosition As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnZero As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents coxAbBis As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
