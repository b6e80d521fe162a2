<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDruck_Neu
	Inherits System.Windows.Forms.Form

	'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Wird vom Windows Form-Designer benötigt.
	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDruck_Neu))
		Me.radKassenbuch = New System.Windows.Forms.RadioButton()
		Me.radHPlan = New System.Windows.Forms.RadioButton()
		Me.radMitglAll2 = New System.Windows.Forms.RadioButton()
		Me.radBeiträge1 = New System.Windows.Forms.RadioButton()
		Me.radMitglAll1 = New System.Windows.Forms.RadioButton()
		Me.radMitglAdress3 = New System.Windows.Forms.RadioButton()
		Me.radMitglListe3 = New System.Windows.Forms.RadioButton()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.radMitglListe1 = New System.Windows.Forms.RadioButton()
		Me.radMitglAdress4 = New System.Windows.Forms.RadioButton()
		Me.radBeiträge2 = New System.Windows.Forms.RadioButton()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.labZähler = New System.Windows.Forms.Label()
		Me.radAbrM = New System.Windows.Forms.RadioButton()
		Me.radBeiträge4 = New System.Windows.Forms.RadioButton()
		Me.radBeiträge3 = New System.Windows.Forms.RadioButton()
		Me.radAbr = New System.Windows.Forms.RadioButton()
		Me.radAbrMM = New System.Windows.Forms.RadioButton()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.radBilder2 = New System.Windows.Forms.RadioButton()
		Me.radBilder1 = New System.Windows.Forms.RadioButton()
		Me.radKPlan = New System.Windows.Forms.RadioButton()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.radMitglAusweis2 = New System.Windows.Forms.RadioButton()
		Me.radMitglAusweis3 = New System.Windows.Forms.RadioButton()
		Me.myCL = New MyCommand()
		Me.myOK = New MyCommand()
		Me.PanMitglieder = New System.Windows.Forms.Panel()
		Me.PanKassenbuch = New System.Windows.Forms.Panel()
		Me.PanZähler = New System.Windows.Forms.Panel()
		Me.PanWingolf = New System.Windows.Forms.Panel()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.RadMGVO = New System.Windows.Forms.RadioButton()
		Me.RadMGV = New System.Windows.Forms.RadioButton()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.PanMitglieder.SuspendLayout()
		Me.PanKassenbuch.SuspendLayout()
		Me.PanZähler.SuspendLayout()
		Me.PanWingolf.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'radKassenbuch
		'
		resources.ApplyResources(Me.radKassenbuch, "radKassenbuch")
		Me.radKassenbuch.Name = "radKassenbuch"
		'
		'radHPlan
		'
		resources.ApplyResources(Me.radHPlan, "radHPlan")
		Me.radHPlan.Name = "radHPlan"
		'
		'radMitglAll2
		'
		resources.ApplyResources(Me.radMitglAll2, "radMitglAll2")
		Me.radMitglAll2.Name = "radMitglAll2"
		'
		'radBeiträge1
		'
		resources.ApplyResources(Me.radBeiträge1, "radBeiträge1")
		Me.radBeiträge1.Name = "radBeiträge1"
		'
		'radMitglAll1
		'
		resources.ApplyResources(Me.radMitglAll1, "radMitglAll1")
		Me.radMitglAll1.Name = "radMitglAll1"
		'
		'radMitglAdress3
		'
		resources.ApplyResources(Me.radMitglAdress3, "radMitglAdress3")
		Me.radMitglAdress3.Name = "radMitglAdress3"
		'
		'radMitglListe3
		'
		resources.ApplyResources(Me.radMitglListe3, "radMitglListe3")
		Me.radMitglListe3.Name = "radMitglListe3"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
		resources.ApplyResources(Me.Label1, "Label1")
		Me.Label1.Name = "Label1"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
		resources.ApplyResources(Me.Label2, "Label2")
		Me.Label2.Name = "Label2"
		'
		'radMitglListe1
		'
		resources.ApplyResources(Me.radMitglListe1, "radMitglListe1")
		Me.radMitglListe1.Checked = True
		Me.radMitglListe1.Name = "radMitglListe1"
		Me.radMitglListe1.TabStop = True
		'
		'radMitglAdress4
		'
		resources.ApplyResources(Me.radMitglAdress4, "radMitglAdress4")
		Me.radMitglAdress4.Name = "radMitglAdress4"
		'
		'radBeiträge2
		'
		resources.ApplyResources(Me.radBeiträge2, "radBeiträge2")
		Me.radBeiträge2.Name = "radBeiträge2"
		'
		'Label3
		'
		resources.ApplyResources(Me.Label3, "Label3")
		Me.Label3.Name = "Label3"
		'
		'Label4
		'
		resources.ApplyResources(Me.Label4, "Label4")
		Me.Label4.Name = "Label4"
		'
		'Label5
		'
		resources.ApplyResources(Me.Label5, "Label5")
		Me.Label5.Name = "Label5"
		'
		'Label6
		'
		resources.ApplyResources(Me.Label6, "Label6")
		Me.Label6.Name = "Label6"
		'
		'labZähler
		'
		Me.labZähler.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
		resources.ApplyResources(Me.labZähler, "labZähler")
		Me.labZähler.Name = "labZähler"
		'
		'radAbrM
		'
		resources.ApplyResources(Me.radAbrM, "radAbrM")
		Me.radAbrM.Name = "radAbrM"
		'
		'radBeiträge4
		'
		resources.ApplyResources(Me.radBeiträge4, "radBeiträge4")
		Me.radBeiträge4.Name = "radBeiträge4"
		'
		'radBeiträge3
		'
		resources.ApplyResources(Me.radBeiträge3, "radBeiträge3")
		Me.radBeiträge3.Name = "radBeiträge3"
		'
		'radAbr
		'
		resources.ApplyResources(Me.radAbr, "radAbr")
		Me.radAbr.Name = "radAbr"
		'
		'radAbrMM
		'
		resources.ApplyResources(Me.radAbrMM, "radAbrMM")
		Me.radAbrMM.Name = "radAbrMM"
		'
		'Label7
		'
		resources.ApplyResources(Me.Label7, "Label7")
		Me.Label7.Name = "Label7"
		'
		'radBilder2
		'
		resources.ApplyResources(Me.radBilder2, "radBilder2")
		Me.radBilder2.Name = "radBilder2"
		'
		'radBilder1
		'
		resources.ApplyResources(Me.radBilder1, "radBilder1")
		Me.radBilder1.Name = "radBilder1"
		'
		'radKPlan
		'
		resources.ApplyResources(Me.radKPlan, "radKPlan")
		Me.radKPlan.Name = "radKPlan"
		'
		'Label8
		'
		resources.ApplyResources(Me.Label8, "Label8")
		Me.Label8.Name = "Label8"
		'
		'radMitglAusweis2
		'
		resources.ApplyResources(Me.radMitglAusweis2, "radMitglAusweis2")
		Me.radMitglAusweis2.Name = "radMitglAusweis2"
		'
		'radMitglAusweis3
		'
		resources.ApplyResources(Me.radMitglAusweis3, "radMitglAusweis3")
		Me.radMitglAusweis3.Name = "radMitglAusweis3"
		'
		'myCL
		'
		resources.ApplyResources(Me.myCL, "myCL")
		Me.myCL.Grafik = "CL"
		Me.myCL.MyText = Nothing
		Me.myCL.Name = "myCL"
		'
		'myOK
		'
		resources.ApplyResources(Me.myOK, "myOK")
		Me.myOK.Grafik = "OK"
		Me.myOK.MyText = Nothing
		Me.myOK.Name = "myOK"
		'
		'PanMitglieder
		'
		Me.PanMitglieder.Controls.Add(Me.Label1)
		Me.PanMitglieder.Controls.Add(Me.radMitglAusweis3)
		Me.PanMitglieder.Controls.Add(Me.radMitglAll2)
		Me.PanMitglieder.Controls.Add(Me.Label8)
		Me.PanMitglieder.Controls.Add(Me.radMitglListe3)
		Me.PanMitglieder.Controls.Add(Me.radMitglAusweis2)
		Me.PanMitglieder.Controls.Add(Me.radMitglAdress3)
		Me.PanMitglieder.Controls.Add(Me.radMitglAll1)
		Me.PanMitglieder.Controls.Add(Me.Label7)
		Me.PanMitglieder.Controls.Add(Me.radBeiträge1)
		Me.PanMitglieder.Controls.Add(Me.radBilder2)
		Me.PanMitglieder.Controls.Add(Me.radMitglListe1)
		Me.PanMitglieder.Controls.Add(Me.radBilder1)
		Me.PanMitglieder.Controls.Add(Me.radMitglAdress4)
		Me.PanMitglieder.Controls.Add(Me.radBeiträge2)
		Me.PanMitglieder.Controls.Add(Me.Label3)
		Me.PanMitglieder.Controls.Add(Me.radBeiträge4)
		Me.PanMitglieder.Controls.Add(Me.Label4)
		Me.PanMitglieder.Controls.Add(Me.radBeiträge3)
		Me.PanMitglieder.Controls.Add(Me.Label5)
		Me.PanMitglieder.Controls.Add(Me.Label6)
		resources.ApplyResources(Me.PanMitglieder, "PanMitglieder")
		Me.PanMitglieder.Name = "PanMitglieder"
		'
		'PanKassenbuch
		'
		Me.PanKassenbuch.Controls.Add(Me.Label2)
		Me.PanKassenbuch.Controls.Add(Me.radKassenbuch)
		Me.PanKassenbuch.Controls.Add(Me.radKPlan)
		Me.PanKassenbuch.Controls.Add(Me.radHPlan)
		resources.ApplyResources(Me.PanKassenbuch, "PanKassenbuch")
		Me.PanKassenbuch.Name = "PanKassenbuch"
		'
		'PanZähler
		'
		Me.PanZähler.Controls.Add(Me.labZähler)
		Me.PanZähler.Controls.Add(Me.radAbrM)
		Me.PanZähler.Controls.Add(Me.radAbr)
		Me.PanZähler.Controls.Add(Me.radAbrMM)
		resources.ApplyResources(Me.PanZähler, "PanZähler")
		Me.PanZähler.Name = "PanZähler"
		'
		'PanWingolf
		'
		Me.PanWingolf.Controls.Add(Me.Label9)
		Me.PanWingolf.Controls.Add(Me.RadMGVO)
		Me.PanWingolf.Controls.Add(Me.RadMGV)
		resources.ApplyResources(Me.PanWingolf, "PanWingolf")
		Me.PanWingolf.Name = "PanWingolf"
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.Color.FromArgb(255, 255, 128)
		resources.ApplyResources(Me.Label9, "Label9")
		Me.Label9.Name = "Label9"
		'
		'RadMGVO
		'
		resources.ApplyResources(Me.RadMGVO, "RadMGVO")
		Me.RadMGVO.Name = "RadMGVO"
		'
		'RadMGV
		'
		resources.ApplyResources(Me.RadMGV, "RadMGV")
		Me.RadMGV.Name = "RadMGV"
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.myOK)
		Me.Panel1.Controls.Add(Me.myCL)
		resources.ApplyResources(Me.Panel1, "Panel1")
		Me.Panel1.Name = "Panel1"
		'
		'frmDruck_Neu
		'
		resources.ApplyResources(Me, "$this")
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.PanWingolf)
		Me.Controls.Add(Me.PanZähler)
		Me.Controls.Add(Me.PanKassenbuch)
		Me.Controls.Add(Me.PanMitglieder)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmDruck_Neu"
		Me.PanMitglieder.ResumeLayout(False)
		Me.PanMitglieder.PerformLayout()
		Me.PanKassenbuch.ResumeLayout(False)
		Me.PanKassenbuch.PerformLayout()
		Me.PanZähler.ResumeLayout(False)
		Me.PanZähler.PerformLayout()
		Me.PanWingolf.ResumeLayout(False)
		Me.PanWingolf.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

	Friend WithEvents myOK As MyCommand
	Friend WithEvents myCL As MyCommand
	Friend WithEvents radKassenbuch As RadioButton
	Friend WithEvents radHPlan As RadioButton
	Friend WithEvents Label1 As Label
	Friend WithEvents Label2 As Label
	Friend WithEvents radBeiträge1 As RadioButton
	Friend WithEvents radMitglAdress3 As RadioButton
	Friend WithEvents radMitglAdress4 As RadioButton
	Friend WithEvents radMitglListe3 As RadioButton
	Friend WithEvents radMitglListe1 As RadioButton
	Friend WithEvents Label3 As Label
	Friend WithEvents Label4 As Label
	Friend WithEvents Label5 As Label
	Friend WithEvents Label6 As Label
	Friend WithEvents radMitglAll2 As RadioButton
	Friend WithEvents radMitglAll1 As RadioButton
	Friend WithEvents labZähler As Label
	Friend WithEvents radAbrM As RadioButton
	Friend WithEvents radBeiträge4 As RadioButton
	Friend WithEvents radBeiträge3 As RadioButton
	Friend WithEvents radAbr As RadioButton
	Friend WithEvents radAbrMM As RadioButton
	Friend WithEvents Label7 As Label
	Friend WithEvents radBilder2 As RadioButton
	Friend WithEvents radBilder1 As RadioButton
	Friend WithEvents radKPlan As RadioButton
	Friend WithEvents Label8 As Label
	Friend WithEvents radMitglAusweis2 As RadioButton
	Friend WithEvents radMitglAusweis3 As RadioButton
	Friend WithEvents PanMitglieder As Panel
	Friend WithEvents PanKassenbuch As Panel
	Friend WithEvents PanZähler As Panel
	Friend WithEvents PanWingolf As Panel
	Friend WithEvents Label9 As Label
	Friend WithEvents RadMGVO As RadioButton
	Friend WithEvents RadMGV As RadioButton
	Friend WithEvents Panel1 As Panel
	Friend WithEvents radBeiträge2 As RadioButton
End Class
