<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEX_Tables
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEX_Tables))
        Me.listAuswahl = New System.Windows.Forms.ListBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnOpenFile = New System.Windows.Forms.Button()
        Me.laDBtoLink = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.listLinked = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnNewName = New System.Windows.Forms.Button()
        Me.texNewName = New System.Windows.Forms.TextBox()
        Me.btnCopyOrLink = New System.Windows.Forms.Button()
        Me.checkLink = New System.Windows.Forms.CheckBox()
        Me.radExcel = New System.Windows.Forms.RadioButton()
        Me.radAccess = New System.Windows.Forms.RadioButton()
        Me.checkHeader = New System.Windows.Forms.CheckBox()
        Me.MyCL = New CyviVan.MyCommand()
        Me.SuspendLayout()
        '
        'listAuswahl
        '
        resources.ApplyResources(Me.listAuswahl, "listAuswahl")
        Me.listAuswahl.Name = "listAuswahl"
        Me.listAuswahl.TabStop = False
        '
        'btnOpenFile
        '
        resources.ApplyResources(Me.btnOpenFile, "btnOpenFile")
        Me.btnOpenFile.Image = My.Resources.Resources.open
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.TabStop = False
        Me.btnOpenFile.UseVisualStyleBackColor = True
        '
        'laDBtoLink
        '
        resources.ApplyResources(Me.laDBtoLink, "laDBtoLink")
        Me.laDBtoLink.Name = "laDBtoLink"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'listLinked
        '
        resources.ApplyResources(Me.listLinked, "listLinked")
        Me.listLinked.Name = "listLinked"
        Me.listLinked.TabStop = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnNewName
        '
        resources.ApplyResources(Me.btnNewName, "btnNewName")
        Me.btnNewName.Name = "btnNewName"
        Me.btnNewName.UseVisualStyleBackColor = True
        '
        'texNewName
        '
        resources.ApplyResources(Me.texNewName, "texNewName")
        Me.texNewName.Name = "texNewName"
        '
        'btnCopyOrLink
        '
        resources.ApplyResources(Me.btnCopyOrLink, "btnCopyOrLink")
        Me.btnCopyOrLink.Name = "btnCopyOrLink"
        Me.btnCopyOrLink.UseVisualStyleBackColor = True
        '
        'checkLink
        '
        resources.ApplyResources(Me.checkLink, "checkLink")
        Me.checkLink.Name = "checkLink"
        Me.checkLink.UseVisualStyleBackColor = True
        '
        'radExcel
        '
        resources.ApplyResources(Me.radExcel, "radExcel")
        Me.radExcel.Image = My.Resources.Resources.Excel32x32
        Me.radExcel.Name = "radExcel"
        Me.radExcel.UseVisualStyleBackColor = True
        '
        'radAccess
        '
        Me.radAccess.Checked = True
        resources.ApplyResources(Me.radAccess, "radAccess")
        Me.radAccess.Image = My.Resources.Resources.Access32x32
        Me.radAccess.Name = "radAccess"
        Me.radAccess.TabStop = True
        Me.radAccess.UseVisualStyleBackColor = True
        '
        'checkHeader
        '
        resources.ApplyResources(Me.checkHeader, "checkHeader")
        Me.checkHeader.Name = "checkHeader"
        Me.checkHeader.UseVisualStyleBackColor = True
        '
        'MyCL
        '
        resources.ApplyResources(Me.MyCL, "MyCL")
        Me.MyCL.Grafik = "CL"
        Me.MyCL.MyText = Nothing
        Me.MyCL.Name = "MyCL"
        '
        'frmEX_Tables
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.checkHeader)
        Me.Controls.Add(Me.radAccess)
        Me.Controls.Add(Me.radExcel)
        Me.Controls.Add(Me.checkLink)
        Me.Controls.Add(Me.btnCopyOrLink)
        Me.Controls.Add(Me.texNewName)
        Me.Controls.Add(Me.btnNewName)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.listLinked)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MyCL)
        Me.Controls.Add(Me.laDBtoLink)
        Me.Controls.Add(Me.btnOpenFile)
        Me.Controls.Add(Me.listAuswahl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "frmEX_Tables"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents listAuswahl As System.Windows.Forms.ListBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnOpenFile As System.Windows.Forms.Button
    Friend WithEvents laDBtoLink As System.Windows.Forms.Label
    Friend WithEvents MyCL As CyviVan.MyCommand
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents listLinked As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnNewName As System.Windows.Forms.Button
    Friend WithEvents texNewName As System.Windows.Forms.TextBox
    Friend WithEvents btnCopyOrLink As System.Windows.Forms.Button
    Friend WithEvents checkLink As System.Windows.Forms.CheckBox
    Friend WithEvents radExcel As System.Windows.Forms.RadioButton
    Friend WithEvents radAccess As System.Windows.Forms.RadioButton
    Friend WithEvents checkHeader As System.Windows.Forms.CheckBox

End Class
