<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDB_MaskeColor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDB_MaskeColor))
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.btnForeColor = New System.Windows.Forms.Button()
        Me.btnBackColor = New System.Windows.Forms.Button()
        Me.laMuster = New System.Windows.Forms.Label()
        Me.checkBold = New System.Windows.Forms.CheckBox()
        Me.radSingle = New System.Windows.Forms.RadioButton()
        Me.radTaltaNo = New System.Windows.Forms.RadioButton()
        Me.radWindows = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.checkHide = New System.Windows.Forms.CheckBox()
        Me.checkRO = New System.Windows.Forms.CheckBox()
        Me.radActColor = New System.Windows.Forms.RadioButton()
        Me.radAll = New System.Windows.Forms.RadioButton()
        Me.myOK = New MyCommand()
        Me.myCancel = New MyCommand()
        Me.radBold = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'ColorDialog1
        '
        Me.ColorDialog1.AnyColor = True
        '
        'btnForeColor
        '
        resources.ApplyResources(Me.btnForeColor, "btnForeColor")
        Me.btnForeColor.Name = "btnForeColor"
        Me.btnForeColor.UseVisualStyleBackColor = True
        '
        'btnBackColor
        '
        resources.ApplyResources(Me.btnBackColor, "btnBackColor")
        Me.btnBackColor.Name = "btnBackColor"
        Me.btnBackColor.UseVisualStyleBackColor = True
        '
        'laMuster
        '
        Me.laMuster.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.laMuster, "laMuster")
        Me.laMuster.Name = "laMuster"
        '
        'checkBold
        '
        resources.ApplyResources(Me.checkBold, "checkBold")
        Me.checkBold.Name = "checkBold"
        Me.checkBold.UseVisualStyleBackColor = True
        '
        'radSingle
        '
        resources.ApplyResources(Me.radSingle, "radSingle")
        Me.radSingle.Checked = True
        Me.radSingle.Name = "radSingle"
        Me.radSingle.TabStop = True
        Me.radSingle.UseVisualStyleBackColor = True
        '
        'radTaltaNo
        '
        resources.ApplyResources(Me.radTaltaNo, "radTaltaNo")
        Me.radTaltaNo.Name = "radTaltaNo"
        Me.radTaltaNo.UseVisualStyleBackColor = True
        '
        'radWindows
        '
        resources.ApplyResources(Me.radWindows, "radWindows")
        Me.radWindows.Name = "radWindows"
        Me.radWindows.UseVisualStyleBackColor = True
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
        'checkHide
        '
        resources.ApplyResources(Me.checkHide, "checkHide")
        Me.checkHide.Name = "checkHide"
        Me.checkHide.UseVisualStyleBackColor = True
        '
        'checkRO
        '
        resources.ApplyResources(Me.checkRO, "checkRO")
        Me.checkRO.Name = "checkRO"
        Me.checkRO.UseVisualStyleBackColor = True
        '
        'radActColor
        '
        resources.ApplyResources(Me.radActColor, "radActColor")
        Me.radActColor.Name = "radActColor"
        Me.radActColor.UseVisualStyleBackColor = True
        '
        'radAll
        '
        resources.ApplyResources(Me.radAll, "radAll")
        Me.radAll.Name = "radAll"
        Me.radAll.UseVisualStyleBackColor = True
        '
        'myOK
        '
        Me.myOK.Grafik = "OK"
        resources.ApplyResources(Me.myOK, "myOK")
        Me.myOK.MyText = Nothing
        Me.myOK.Name = "myOK"
        '
        'myCancel
        '
        Me.myCancel.Grafik = "CL"
        resources.ApplyResources(Me.myCancel, "myCancel")
        Me.myCancel.MyText = Nothing
        Me.myCancel.Name = "myCancel"
        '
        'radBold
        '
        resources.ApplyResources(Me.radBold, "radBold")
        Me.radBold.Name = "radBold"
        Me.radBold.UseVisualStyleBackColor = True
        '
        'frmDB_MaskeColor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.radBold)
        Me.Controls.Add(Me.radAll)
        Me.Controls.Add(Me.radActColor)
        Me.Controls.Add(Me.checkRO)
        Me.Controls.Add(Me.checkHide)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.radSingle)
        Me.Controls.Add(Me.checkBold)
        Me.Controls.Add(Me.radTaltaNo)
        Me.Controls.Add(Me.radWindows)
        Me.Controls.Add(Me.btnBackColor)
        Me.Controls.Add(Me.btnForeColor)
        Me.Controls.Add(Me.laMuster)
        Me.Controls.Add(Me.myOK)
        Me.Controls.Add(Me.myCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "frmDB_MaskeColor"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnForeColor As Button
    Friend WithEvents btnBackColor As Button
    Friend WithEvents laMuster As Label
    Friend WithEvents myOK As MyCommand
    Friend WithEvents myCancel As MyCommand
    Friend WithEvents checkBold As CheckBox
    Friend WithEvents radTaltaNo As RadioButton
    Friend WithEvents radWindows As RadioButton
    Friend WithEvents radSingle As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Private WithEvents ColorDialog1 As ColorDialog
    Friend WithEvents checkHide As CheckBox
    Friend WithEvents checkRO As CheckBox
    Friend WithEvents radActColor As RadioButton
    Friend WithEvents radAll As RadioButton
    Friend WithEvents radBold As RadioButton
End Class
