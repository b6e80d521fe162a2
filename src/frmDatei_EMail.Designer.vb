<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatei_EMail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatei_EMail))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnMitglAuswahl = New System.Windows.Forms.Button()
        Me.btnFreeSelect = New System.Windows.Forms.Button()
        Me.checkActQuery = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lisStoredQueries = New System.Windows.Forms.ListBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnVorlagen = New System.Windows.Forms.Button()
        Me.lisStoredEMails = New System.Windows.Forms.ListBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.scrollSleep = New System.Windows.Forms.HScrollBar()
        Me.laAnlagen = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.texInhalt = New System.Windows.Forms.TextBox()
        Me.webHTML = New System.Windows.Forms.WebBrowser()
        Me.laError = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.laMailTo = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.laEmpty = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.laBetreff = New System.Windows.Forms.Label()
        Me.laMailNr = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.laMailCount = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.scrollRecordSet = New System.Windows.Forms.HScrollBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSendMail = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnEMailLog = New System.Windows.Forms.Button()
        Me.myCancel = New Global.CyviVan.MyCommand()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnMitglAuswahl)
        Me.GroupBox1.Controls.Add(Me.btnFreeSelect)
        Me.GroupBox1.Controls.Add(Me.checkActQuery)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lisStoredQueries)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'btnMitglAuswahl
        '
        resources.ApplyResources(Me.btnMitglAuswahl, "btnMitglAuswahl")
        Me.btnMitglAuswahl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnMitglAuswahl.Name = "btnMitglAuswahl"
        Me.btnMitglAuswahl.UseVisualStyleBackColor = True
        '
        'btnFreeSelect
        '
        resources.ApplyResources(Me.btnFreeSelect, "btnFreeSelect")
        Me.btnFreeSelect.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnFreeSelect.Name = "btnFreeSelect"
        Me.btnFreeSelect.UseVisualStyleBackColor = True
        '
        'checkActQuery
        '
        resources.ApplyResources(Me.checkActQuery, "checkActQuery")
        Me.checkActQuery.ForeColor = System.Drawing.SystemColors.WindowText
        Me.checkActQuery.Name = "checkActQuery"
        Me.checkActQuery.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Name = "Label3"
        '
        'lisStoredQueries
        '
        resources.ApplyResources(Me.lisStoredQueries, "lisStoredQueries")
        Me.lisStoredQueries.Name = "lisStoredQueries"
        Me.lisStoredQueries.Sorted = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnVorlagen)
        Me.GroupBox2.Controls.Add(Me.lisStoredEMails)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'btnVorlagen
        '
        resources.ApplyResources(Me.btnVorlagen, "btnVorlagen")
        Me.btnVorlagen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btnVorlagen.Name = "btnVorlagen"
        Me.btnVorlagen.UseVisualStyleBackColor = True
        '
        'lisStoredEMails
        '
        resources.ApplyResources(Me.lisStoredEMails, "lisStoredEMails")
        Me.lisStoredEMails.Name = "lisStoredEMails"
        Me.lisStoredEMails.Sorted = True
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.scrollSleep)
        Me.GroupBox3.Controls.Add(Me.laAnlagen)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.SplitContainer1)
        Me.GroupBox3.Controls.Add(Me.laError)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.laMailTo)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.btnTest)
        Me.GroupBox3.Controls.Add(Me.laEmpty)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.laBetreff)
        Me.GroupBox3.Controls.Add(Me.laMailNr)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.laMailCount)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.scrollRecordSet)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'scrollSleep
        '
        resources.ApplyResources(Me.scrollSleep, "scrollSleep")
        Me.scrollSleep.LargeChange = 100
        Me.scrollSleep.Maximum = 1000
        Me.scrollSleep.Name = "scrollSleep"
        Me.scrollSleep.SmallChange = 100
        Me.scrollSleep.Value = 500
        '
        'laAnlagen
        '
        resources.ApplyResources(Me.laAnlagen, "laAnlagen")
        Me.laAnlagen.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.laAnlagen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.laAnlagen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.laAnlagen.Name = "laAnlagen"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Name = "Label11"
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.texInhalt)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.webHTML)
        '
        'texInhalt
        '
        Me.texInhalt.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.texInhalt.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.texInhalt, "texInhalt")
        Me.texInhalt.Name = "texInhalt"
        Me.texInhalt.ReadOnly = True
        '
        'webHTML
        '
        resources.ApplyResources(Me.webHTML, "webHTML")
        Me.webHTML.Name = "webHTML"
        '
        'laError
        '
        resources.ApplyResources(Me.laError, "laError")
        Me.laError.ForeColor = System.Drawing.SystemColors.ControlText
        Me.laError.Name = "laError"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Name = "Label8"
        '
        'laMailTo
        '
        Me.laMailTo.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.laMailTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.laMailTo, "laMailTo")
        Me.laMailTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.laMailTo.Name = "laMailTo"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Name = "Label9"
        '
        'btnTest
        '
        resources.ApplyResources(Me.btnTest, "btnTest")
        Me.btnTest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnTest.Name = "btnTest"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'laEmpty
        '
        resources.ApplyResources(Me.laEmpty, "laEmpty")
        Me.laEmpty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.laEmpty.Name = "laEmpty"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Name = "Label7"
        '
        'laBetreff
        '
        resources.ApplyResources(Me.laBetreff, "laBetreff")
        Me.laBetreff.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.laBetreff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.laBetreff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.laBetreff.Name = "laBetreff"
        '
        'laMailNr
        '
        resources.ApplyResources(Me.laMailNr, "laMailNr")
        Me.laMailNr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.laMailNr.Name = "laMailNr"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Name = "Label5"
        '
        'laMailCount
        '
        resources.ApplyResources(Me.laMailCount, "laMailCount")
        Me.laMailCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.laMailCount.Name = "laMailCount"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
        '
        'scrollRecordSet
        '
        resources.ApplyResources(Me.scrollRecordSet, "scrollRecordSet")
        Me.scrollRecordSet.Minimum = 1
        Me.scrollRecordSet.Name = "scrollRecordSet"
        Me.scrollRecordSet.Value = 1
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Name = "Label1"
        '
        'btnSendMail
        '
        resources.ApplyResources(Me.btnSendMail, "btnSendMail")
        Me.btnSendMail.Name = "btnSendMail"
        Me.btnSendMail.UseVisualStyleBackColor = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Name = "Label6"
        '
        'btnEMailLog
        '
        resources.ApplyResources(Me.btnEMailLog, "btnEMailLog")
        Me.btnEMailLog.Name = "btnEMailLog"
        Me.btnEMailLog.UseVisualStyleBackColor = True
        '
        'myCancel
        '
        resources.ApplyResources(Me.myCancel, "myCancel")
        Me.myCancel.Grafik = "CL"
        Me.myCancel.MyText = Nothing
        Me.myCancel.Name = "myCancel"
        '
        'frmDatei_EMail
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnEMailLog)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnSendMail)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.myCancel)
        Me.KeyPreview = True
        Me.Name = "frmDatei_EMail"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents myCancel As CyviVan.MyCommand
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lisStoredQueries As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lisStoredEMails As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents texInhalt As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents scrollRecordSet As System.Windows.Forms.HScrollBar
    Friend WithEvents laMailNr As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents laMailCount As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents checkActQuery As System.Windows.Forms.CheckBox
    Friend WithEvents btnSendMail As System.Windows.Forms.Button
    Friend WithEvents btnFreeSelect As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents laBetreff As System.Windows.Forms.Label
    Friend WithEvents btnMitglAuswahl As System.Windows.Forms.Button
    Friend WithEvents btnVorlagen As System.Windows.Forms.Button
    Friend WithEvents laEmpty As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents laMailTo As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents laError As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents webHTML As System.Windows.Forms.WebBrowser
    Friend WithEvents btnEMailLog As System.Windows.Forms.Button
    Friend WithEvents laAnlagen As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents scrollSleep As System.Windows.Forms.HScrollBar
End Class
