' Lets the user choose which parts of the database are active and stores that choice as a letter
' string in GloDatenbankart: M, K or MK, followed by optional Z, H and G. On load the string is
' read into the radio buttons and check boxes. Each change of those controls runs State_Changed,
' which enables the options that depend on the mode, rebuilds the string and applies it. The first
' time G becomes active, the database schema is also extended. Closing the form saves the string
' and the window position.
Option Strict Off
Option Explicit On
Imports ADODB
Public Class frmST_Datenbankart
	''' <summary>
	''' Starts as whether the loaded string already contained G and is set True after the schema
	''' step, so that step repeats only while GloKeyF(KF_GNU) is -1.
	''' </summary>
	Private bezirkAngelegt As Boolean
	Private Sub myCL_MyClick() Handles myCL.MyClick
        Me.Close()
		
	End Sub
	Private Sub frmST_Datenbankart_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' The typed character is compared with the Escape key code, 27.
        If Asc(e.KeyChar) = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
        
    End Sub

	Private Sub frmST_Datenbankart_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		OptionPutLocation(Me, "")
		' State_Changed writes GloDatenbankart on every change, so closing saves the latest
		' selection without a separate confirm step.
		OptionPut("Datenbankart", GloDatenbankart)
		
	End Sub
	
	Private Sub frmST_Datenbankart_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tt As ToolTip
        Call SetHelpTopic(Me, "MenuStamm_Datenbankart")
        tt = New ToolTip
        Call tt.SetToolTip(radKassenbuch, "Mitglieder sind ausgeblendet")
        Call tt.SetToolTip(radMitglieder, "Kassenbuch ist ausgeblendet")
        Call tt.SetToolTip(checkZähler, "z.B. für Strom, Gas Wasser")
        Call tt.SetToolTip(checkHaushaltsbuch, "zum Führen eines Haushaltsbuchs")

        'Falls leer, mögliche Werte M K MK Z H G
        If GloDatenbankart = "" Then GloDatenbankart = "MK"

        SetControlFont(Me)
        Dim Mitglieder, Kassenbuch, Zaehler, Haushalt, Bezirk As Boolean


		'Defaultposition
		OptionGetLocation(Me, "")
		
		' Each flag is True if its letter occurs anywhere in the string, so order does not matter:
		' "MKZ" sets Mitglieder, Kassenbuch and Zaehler.
		Mitglieder = InStr(GloDatenbankart, "M") > 0
		Kassenbuch = InStr(GloDatenbankart, "K") > 0
		Zaehler = InStr(GloDatenbankart, "Z") > 0
		Haushalt = InStr(GloDatenbankart, "H") > 0
		Bezirk = InStr(GloDatenbankart, "G") > 0
		bezirkAngelegt = Bezirk

		' These assignments raise the CheckedChanged handlers, so State_Changed can already run
		' and rewrite GloDatenbankart during loading; for "MK" all three radio lines assign True,
		' radVerein last.
		radMitglieder.Checked = Mitglieder
		radKassenbuch.Checked = Kassenbuch
		radVerein.Checked = Mitglieder And Kassenbuch
		checkZähler.Checked = Zaehler
		checkBezirk.Checked = Bezirk
        checkHaushaltsbuch.Checked = Haushalt
    End Sub

    Private Sub rad_CheckedChanged(sender As Object, e As EventArgs) Handles radMitglieder.CheckedChanged, radKassenbuch.CheckedChanged
        Call State_Changed()
    End Sub

    Private Sub check_CheckedChanged(sender As Object, e As EventArgs) Handles checkZähler.CheckedChanged, checkHaushaltsbuch.CheckedChanged, checkBezirk.CheckedChanged
        Call State_Changed()
    End Sub

    ''' <summary>
    ''' Kassenbuch mode allows only Haushaltsbuch, Mitglieder mode only Zähler, and Verein both;
    ''' Bezirk follows Zähler. Disabled boxes add no letter, so Mitglieder with Zähler and Bezirk
    ''' checked gives "MZG" even if Haushaltsbuch is ticked.
    ''' </summary>
    Private Sub State_Changed()
        If radKassenbuch.Checked Then
            checkHaushaltsbuch.Enabled = True
            checkZähler.Enabled = False
        End If

        If radMitglieder.Checked Then
            checkHaushaltsbuch.Enabled = False
            checkZähler.Enabled = True
        End If

        If radVerein.Checked Then
            checkHaushaltsbuch.Enabled = True
            checkZähler.Enabled = True
        End If

        checkBezirk.Enabled = checkZähler.Enabled

        If radKassenbuch.Checked Then GloDatenbankart = "K"
        If radMitglieder.Checked Then GloDatenbankart = "M"
        If radVerein.Checked Then GloDatenbankart = "MK"

        If checkZähler.Enabled And checkZähler.Checked Then GloDatenbankart = GloDatenbankart & "Z"
        If checkHaushaltsbuch.Enabled And checkHaushaltsbuch.Checked Then GloDatenbankart = GloDatenbankart & "H"

        If checkBezirk.Enabled And checkBezirk.Checked Then
            If Not bezirkAngelegt OrElse GloKeyF(KF_GNU) = -1 Then
                Dim cat As ADOX.Catalog
                cat = New ADOX.Catalog
                ' With the key at -1, a GNr integer column and a relation from Gruppen are added
                ' to Mitglieder, then a MitgliedParameter row with default widths and colours is
                ' inserted.
                If GloKeyF(KF_GNU) = -1 Then
                    cat.ActiveConnection = GloADOConn
                    Call DBAddFieldToTable(cat, cat.Tables("Mitglieder"), "GNr", ADOX.DataTypeEnum.adInteger, 11, True, False)
                    Call AddRelationToTable(cat, "Gruppen", "Mitglieder", "GNr", "GNr", False)

                    Dim rs As Recordset
                    rs = New Recordset
                    Call DBOpenADODBRecordSet(False, GloADOConn, rs, "Select * FROM MitgliedParameter", False)

                    Dim ID As Int16
                    ' The new ID equals the current row count, so 3 existing rows give ID 3.
                    ID = rs.RecordCount

                    rs.AddNew()
                    rs.Fields(0).Value = ID    'ID
                    rs.Fields(1).Value = 50    'FeldbreiteName
                    rs.Fields(2).Value = 45    'FeldbreiteZusatz
                    rs.Fields(3).Value = 5     'FeldbreiteGeb
                    rs.Fields(4).Value = 50    'FeldbreiteStrasse
                    rs.Fields(5).Value = 21    'FeldbreiteOrt
                    rs.Fields(6).Value = Drawing.Color.Blue.ToArgb()
                    rs.Fields(7).Value = Drawing.Color.Yellow.ToArgb()
                    rs.Fields(8).Value = 0  'Poskorrektur
                    rs.Fields(9).Value = 0
                    rs.Fields(10).Value = 0
                    rs.UpdateBatch(AffectEnum.adAffectAll)
                    rs.Close()

                    MessageBox.Show("Dem Mitgliederdatensatz wurde das Feld 'GNr' hinzugefügt.")
                Else
                    Dim rs As Recordset
                    rs = New Recordset
                    ' Field 10 of the row whose ID equals the key is reset only if exactly one
                    ' such row exists.
                    Call DBOpenADODBRecordSet(False, GloADOConn, rs, "Select * FROM MitgliedParameter WHERE ID=" & GloKeyF(KF_GNU), False)
                    If rs.RecordCount = 1 Then
                        rs.Fields(10).Value = 0    'Poskorrektur
                        rs.Update()
                    End If
                    rs.Close()
                End If

                bezirkAngelegt = True
            End If
            GloDatenbankart = GloDatenbankart & "G"
        End If

        ' Each change is applied at once: SetDatenbankart and KeyFieldsSet run after the string is
        ' rebuilt.
        Call SetDatenbankart()
        Call KeyFieldsSet()

    End Sub
End Class
