''' <summary>
''' Dialog for choosing one print list. The OK click turns whichever radio button is checked into a
''' list through GetNormListe, stores it in Liste and closes with OK. Cancel closes without touching
''' Liste. A shared CheckedChanged handler keeps only one button checked across all panels. On load,
''' panels are shown according to global flags, and the form height is fitted to one visible panel.
''' </summary>
Public Class frmDruck_Neu
   ''' <summary>
   ''' Set only by the OK click. Callers read it after ShowDialog returns OK; after Cancel it keeps
   ''' its earlier value, which is Nothing on a fresh form.
   ''' </summary>
   Friend Liste As String
   ''' <summary>
   ''' Each If runs in turn, so a later match overrides an earlier one. Every panel is its own radio
   ''' group and radMitglListe1 starts checked; checking a button clears the others in every panel,
   ''' so only one button is checked at once.
   ''' </summary>
   Private Sub myOK_MyClick() Handles myOK.MyClick
		If radMitglListe1.Checked Then Liste = GetNormListe("Mitglieder1")
		If radMitglListe3.Checked Then Liste = GetNormListe("Mitglieder3")
		If radBeiträge1.Checked Then Liste = GetNormListe("Beiträge1")
		If radBeiträge2.Checked Then Liste = GetNormListe("Beiträge2")
		If radBeiträge3.Checked Then Liste = GetNormListe("Beiträge3")
		If radBeiträge4.Checked Then Liste = GetNormListe("Beiträge4")
		If radBilder1.Checked Then Liste = GetNormListe("Bilder1")
		If radBilder2.Checked Then Liste = GetNormListe("Bilder2")
		If radMitglAll1.Checked Then Liste = GetNormListe("Einspaltig")
		If radMitglAll2.Checked Then Liste = GetNormListe("Zweispaltig")
		If radMitglAdress3.Checked Then Liste = GetNormListe("Adressen3")
		If radMitglAdress4.Checked Then Liste = GetNormListe("Adressen4")
		If radMitglAusweis2.Checked Then Liste = GetNormListe("Ausweis2")
		If radMitglAusweis3.Checked Then Liste = GetNormListe("Ausweis3")
		If radKassenbuch.Checked Then Liste = GetNormListe("Kassenbuch")
		If radHPlan.Checked Then Liste = GetNormListe("Haushalt")
		If radKPlan.Checked Then Liste = GetNormListe("Konten")
		If radAbr.Checked Then Liste = GetNormListe("Abrechnung")
		If radAbrM.Checked Then Liste = GetNormListe("Abrechnung+")
		If radAbrMM.Checked Then Liste = GetNormListe("Abrechnung++")
      If RadMGV.Checked Then Liste = GetNormListe("MGV")
      If RadMGVO.Checked Then Liste = GetNormListe("MGVO")

      ' Setting DialogResult on a modally shown form closes it and returns this value from
      ' ShowDialog.
      DialogResult = Windows.Forms.DialogResult.OK
   End Sub

   Private Sub rad_CheckedChanged(sender As Object, e As EventArgs) Handles _
      radMitglListe1.CheckedChanged, radMitglListe3.CheckedChanged, radBeiträge1.CheckedChanged,
      radBeiträge2.CheckedChanged, radBeiträge3.CheckedChanged, radBeiträge4.CheckedChanged,
      radBilder1.CheckedChanged, radBilder2.CheckedChanged, radMitglAll1.CheckedChanged,
      radMitglAll2.CheckedChanged, radMitglAdress3.CheckedChanged, radMitglAdress4.CheckedChanged,
      radMitglAusweis2.CheckedChanged, radMitglAusweis3.CheckedChanged, radKassenbuch.CheckedChanged,
      radHPlan.CheckedChanged, radKPlan.CheckedChanged, radAbr.CheckedChanged, radAbrM.CheckedChanged,
      radAbrMM.CheckedChanged, RadMGV.CheckedChanged, RadMGVO.CheckedChanged
      Dim alle = {radMitglListe1, radMitglListe3, radBeiträge1, radBeiträge2, radBeiträge3, radBeiträge4,
                  radBilder1, radBilder2, radMitglAll1, radMitglAll2, radMitglAdress3, radMitglAdress4,
                  radMitglAusweis2, radMitglAusweis3, radKassenbuch, radHPlan, radKPlan, radAbr, radAbrM,
                  radAbrMM, RadMGV, RadMGVO}
      ' Unchecking a button also raises this event, including the unchecks done below. Returning
      ' early for an unchecked sender stops that from clearing the others again.
      For Each r In alle
         If r Is sender AndAlso Not r.Checked Then Return
      Next
      ' Panels are separate radio groups, so this loop is what keeps the choice single across
      ' panels.
      For Each r In alle
         If r IsNot sender Then r.Checked = False
      Next
   End Sub

   Private Sub myCL_MyClick() Handles myCL.MyClick
      ' Liste is not assigned here.
      DialogResult = Windows.Forms.DialogResult.Cancel
   End Sub

   Private Sub frmDruckNeu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      SetHelpTopic(Me, "Druck neue Liste")
      ' InStr returns the 1-based position or 0, so "> 0" means the flag letter occurs anywhere in
      ' GloDatenbankart.
      PanZähler.Visible = InStr(GloDatenbankart, "Z") > 0
      PanKassenbuch.Visible = InStr(GloDatenbankart, "K") > 0
      PanWingolf.Visible = GloWingolf
      ' Checked in priority order: Wingolf, Zähler, Kassenbuch, then Mitglieder. The height is the
      ' chosen panel's bottom plus 80; for example, Top 300 and Height 150 give 530.
      If PanWingolf.Visible Then
         Me.Height = PanWingolf.Top + PanWingolf.Height + 80
      ElseIf PanZähler.Visible Then
         Me.Height = PanZähler.Top + PanZähler.Height + 80
      ElseIf PanKassenbuch.Visible Then
         Me.Height = PanKassenbuch.Top + PanKassenbuch.Height + 80
      Else
         Me.Height = PanMitglieder.Top + PanMitglieder.Height + 80
      End If
   End Sub
End Class
