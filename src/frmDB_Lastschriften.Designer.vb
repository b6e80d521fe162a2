<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDB_Lastschriften
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDB_Lastschriften))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.MyEinzugsdaten = New CyviVan.MyDatagrid()
        Me.MyEinzugsparameter = New CyviVan.MyDatagrid()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.MyEinzugsdaten)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.MyEinzugsparameter)
        '
        'MyEinzugsdaten
        '
        resources.ApplyResources(Me.MyEinzugsdaten, "MyEinzugsdaten")
        Me.MyEinzugsdaten.MyHeadline = Nothing
        Me.MyEinzugsdaten.MyMitgliednummer = CType(0, UInteger)
        Me.MyEinzugsdaten.MyRowID = -1
        Me.MyEinzugsdaten.MyTableName = Nothing
        Me.MyEinzugsdaten.Name = "MyEinzugsdaten"
        '
        'MyEinzugsparameter
        '
        resources.ApplyResources(Me.MyEinzugsparameter, "MyEinzugsparameter")
        Me.MyEinzugsparameter.MyHeadline = Nothing
        Me.MyEinzugsparameter.MyMitgliednummer = CType(0, UInteger)
        Me.MyEinzugsparameter.MyRowID = -1
        Me.MyEinzugsparameter.MyTableName = Nothing
        Me.MyEinzugsparameter.Name = "MyEinzugsparameter"
        '
        'frmDB_Lastschriften
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frmDB_Lastschriften"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents MyEinzugsdaten As MyDatagrid
    Friend WithEvents MyEinzugsparameter As MyDatagrid
End Class
