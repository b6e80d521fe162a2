' Routes the main form's menu clicks to their routines and keeps the status bar current.
' SetStatusbar always refreshes the reference-date colour and the read-only flag, and only with
' True does it also query the open ADODB connection for the database text, member count and
' section name. The form's Resize event calls it with False and then repaints the MDI client area.
' Each DropDownItemClicked handler picks a routine by the clicked item's Name, and Name values
' that match no Case are ignored. The routines share the Glo-prefixed globals, such as GloADOConn,
' GloRefDateAccess and GloDBFileRO.
Imports MySql.Data.MySqlClient
Imports ADODB

Imports System.Data.OleDb
Imports System.Net.Mail

Partial Public Class Programm_Start
    Inherits Form

    ''' <summary>
    ''' With OpenRecordSet True, runs two queries through GloADOConn. The date and read-only updates
    ''' below run in both cases.
    ''' </summary>
    Public Sub SetStatusbar(OpenRecordSet As Boolean)

        Dim AccessText As String
        Dim ACRst As Recordset
        If OpenRecordSet = True Then

            AccessText = GloDBLocalOrServer
            ' When a server is selected, the text shown and used in the tooltip is the result of
            ' GloDBLocalOrServerOhnePW() rather than GloDBLocalOrServer itself.
            If GloServerSelected = True Then
                AccessText = GloDBLocalOrServerOhnePW()
            End If
            StatusZeile.Items("StatusDatenbank").Text = AccessText
            ' Static keeps one ToolTip for later calls, so each refresh reuses it instead of
            ' creating a new one.
            Static toolTip1 As New ToolTip
            toolTip1.SetToolTip(StatusZeile, AccessText)

            ' One Recordset object serves both queries and is closed after each one before it is
            ' opened again.
            ACRst = New Recordset
            DBOpenADODBRecordSet(True, GloADOConn, ACRst, "SELECT MNr FROM Mitglieder", False)
            ' The number of rows returned for the MNr column of Mitglieder is written as the
            ' member count.
            StatusZeile.Items("StatusMCount").Text = ACRst.RecordCount
            ACRst.Close()

            DBOpenADODBRecordSet(True, GloADOConn, ACRst, "SELECT * FROM Abschnitt", False)
            ' ID_to_Name gets the whole Abschnitt recordset together with GloKBAbschnitt, and its
            ' result becomes the section text.
            StatusZeile.Items("StatusKB").Text = ID_to_Name(ACRst, GloKBAbschnitt)
            ACRst.Close()
        End If

        With StatusZeile.Items("StatusRefDate")
            ' Compares two date strings. If the reference date converted by DBAccessDateToDatum
            ' differs from today's short date, for example a reference date set to yesterday, the
            ' entry turns red.
            If Date.Today.ToShortDateString() = DBAccessDateToDatum(GloRefDateAccess) Then
                .ForeColor = SystemColors.ControlText
            Else
                .ForeColor = Color.Red
            End If
        End With

        ' The text is set after the colour and is refreshed on every call, including calls with
        ' False.
        StatusZeile.Items("StatusRefDate").Text = DBAccessDateToDatum(GloRefDateAccess)

        ' The read-only marker shows only while GloDBFileRO is True.
        StatusZeile.Items("StatusRO").Visible = GloDBFileRO


    End Sub

    ''' <summary>
    ''' Passes False so that frequent resize events refresh only the date and read-only entries and
    ''' send no database queries.
    ''' </summary>
    Private Sub frmStart_Resize(sender As Object, e As EventArgs) Handles Me.Resize 'MDIinvalidate
        SetStatusbar(False)
        MDI_Invalidate()
    End Sub
    Private Sub MDI_Invalidate() 'Hintergrundbild neu screenen beim MDI-Start
        'Diese Routine veranlaßt das Neuzeichnen des ClientBereiches der 
        'MDI-Parent-Form. Ohne dies ist das Bild praktischerweise am Rand abgeschnitten,
        'was mir optisch nicht gefällt.
        For Each ctl As Control In Me.Controls
            ' Only the first MdiClient found is invalidated, because Exit For stops the search
            ' there.
            If TypeOf ctl Is MdiClient Then
                ctl.Invalidate()
                Exit For
            End If
        Next
    End Sub
    Private Sub DateiMenu_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles DateiMenu.DropDownItemClicked
        ' Zugriff auf Daten
        ' Datenbanktabellen anfügen, löschen, ändern

        DateiMenu.DropDown.SendToBack()
        Dim t = e.ToString()
        Select Case e.ClickedItem.Name
            Case "FileOpenMenu"
                DBaseFileDialog(False)
            Case "FileCloseMenu"
                CloseDBase()
            Case "FileCopyMenu"
                DBaseCopy()
            Case "FileNewMenu"
                ' With an empty GloDBLocalOrServer a new database is created. Otherwise DBaseClear
                ' and DBaseOpen run only when DBaseCopy returns True, so nothing is cleared when
                ' the copy returns False.
                If GloDBLocalOrServer = "" Then
                    DBaseNew()
                Else
                    If DBaseCopy() = True Then
                        DBaseClear()
                        DBaseOpen()
                    End If
                End If
            Case "FileDeleteMenu"
                DeleteDBase()
            Case "ImportMenu"
                ImportDBase()
            Case "GaudeamMenu"
                GaudeamImport()
            Case "ExportMenu"
                ExportDBase()
            Case "DruckerMenu"
                SetPrinter()
            Case "DruckLMenu"
                DruckListen()
            Case "DruckKMenu"
                DruckKassenbuch()
            Case "MailSendenMenu"
                MailSenden()
            ' Matched but does nothing here, because ProgEndMenu_Click handles this item.
            Case "ProgEndMenu"
            ' Items named with a single digit pass that digit as a number, so the item named "3"
            ' calls MenuDateiDatei(3).
            Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                MenuDateiDatei(CInt(e.ClickedItem.Name))
        End Select
    End Sub

    ''' <summary>
    ''' This item's work is done by its Click event, not by the File drop-down handler.
    ''' </summary>
    Private Sub ProgEndMenu_Click(sender As Object, e As EventArgs) Handles ProgEndMenu.Click
        Programmende()
    End Sub
    ''' <summary>
    ''' The Spenden item calls DetailRechnungen with False. The members menu calls the same routine
    ''' with True.
    ''' </summary>
    Private Sub KassenbuchMenu_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles KassenbuchMenu.DropDownItemClicked
        KassenbuchMenu.DropDown.SendToBack()
        Select Case e.ClickedItem.Name
            Case "KBTabelleMenu"
                KBTabelle()
            Case "KBMaskeMenu"
                KBMaske()
            Case "KBQueryMenu"
                KBQuery()
            Case "KontenMenu"
                KontenShow()
            Case "PositionenMenu"
                PositionenShow()
            Case "JahresübersichtMenu"
                MonateShow()
            Case "KBücherMenu"
                KBSelect()
            Case "KBAbschlussMenu"
                KBAbschluss()
            Case "SpendenMenu"
                DetailRechnungen(False)
            Case "KBAnlagenMenu"
                KBAnlagen()
        End Select
    End Sub

    ''' <summary>
    ''' Most member actions pass the table name "Mitglieder". The group handler calls the same
    ''' routines with "Gruppen", and Logbuch and Notizen each receive their own table name.
    ''' </summary>
    Private Sub MitgliederMenu_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles MitgliederMenu.DropDownItemClicked
        MitgliederMenu.DropDown.SendToBack()
        Select Case e.ClickedItem.Name
            Case "DBTabelleMenu"
                DBTabelle("Mitglieder")
            Case "DBMaskeMenu"
                DBMaske("Mitglieder")
            Case "DBNamSuchMenu"
                DBNamSuch("Mitglieder")
            Case "DBQueryMenu"
                MGQueryStart("Mitglieder")
            Case "BeitragseinzügeMenu"
                Beitragseinzüge()
            Case "SEPALastschriftMenu"
                SEPALastschrift()
            Case "KTOminBTGMenu"
                KontenKTOminBTG("Mitglieder")
            Case "DetailRechnungenMenu"
                DetailRechnungen(True)
            Case "SerienbriefMenu"
                Serienbrief("Mitglieder")
            Case "DBCompareMenu"
                DBCompare()
            Case "LogbuchMenu"
                Logbuch("Logbuch")
            Case "NotizenMenu"
                Notizen("Notizen")
            Case "DBAnlagenMenu"
                DBAnlagen()
        End Select
    End Sub

    ''' <summary>
    ''' Reuses the member routines with group table names. GRAustausch has no counterpart in the
    ''' members menu.
    ''' </summary>
    Private Sub Gruppen_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles GruppenMenu.DropDownItemClicked
        GruppenMenu.DropDown.SendToBack()
        Select Case e.ClickedItem.Name
            Case "GRTabelleMenu"
                DBTabelle("Gruppen")
            Case "GRMaskeMenu"
                DBMaske("Gruppen")
            Case "GRNamSuchMenu"
                DBNamSuch("Gruppen")
            Case "GRQueryMenu"
                MGQueryStart("Gruppen")
            Case "GRSerienbriefMenu"
                Serienbrief("Gruppen")
            Case "GRKTOminBTGMenu"
                KontenKTOminBTG("Gruppen")
            Case "GRAustauschMenu"
                GRAustausch()
            Case "GRLogbuchMenu"
                Logbuch("GruppeLogbuch")
            Case "GRNotizenMenu"
                Notizen("GruppeNotizen")
        End Select
    End Sub
    Private Sub StatistikMenu_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles StatistikMenu.DropDownItemClicked
        StatistikMenu.DropDown.SendToBack()
        Select Case e.ClickedItem.Name
            Case "Statistik1Menu"
                Statistik1()
            Case "Statistik2Menu"
                Statistik2()
            Case "Statistik3Menu"
                Statistik3()
            Case "Statistik4Menu"
                Statistik4()
        End Select
    End Sub
    ''' <summary>
    ''' Unlike most of the handlers here, this one does not send its drop-down to the back before it
    ''' dispatches.
    ''' </summary>
    Private Sub Zählermenu_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ZählerMenu.DropDownItemClicked
        Select Case e.ClickedItem.Name
            Case "ZählerTarifMenu"
                ZählerArtTarif()
            Case "ObjekteVerwaltenMenu"
                Objekte()
            Case "ZählerständeErfassenMenu"
                Zählerstände()
            Case "ZählerständeAbrechnenMenu"
                Zählerabrechnung()
            Case "LetzteAbrechnungMenu"
                LetzteAbrechnung()
        End Select
    End Sub
    Private Sub StammdatenMenu_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles StammdatenMenu.DropDownItemClicked
        StammdatenMenu.DropDown.SendToBack()
        Select Case e.ClickedItem.Name
            Case "DatenbankartMenu"
                Datenbankart(True)
            Case "DatenfelderMenu"
                Datenfelder()
            Case "FunktionenMenu"
                Funktionen()
            Case "OrdnerMenu"
                AnlagenOrdner()
            Case "LandescodeMenu"
                Landescode()
            Case "MailVorlagenMenu"
                MailVorlagen()
            Case "DatenschutzMenu"
                Datenschutz()

        End Select
    End Sub
    ''' <summary>
    ''' SEPAEditMenu calls the same SEPALastschrift routine as the members menu's
    ''' SEPALastschriftMenu.
    ''' </summary>
    Private Sub AllgemeinMenu_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles AllgemeinMenu.DropDownItemClicked
        AllgemeinMenu.DropDown.SendToBack()
        Select Case e.ClickedItem.Name
            Case "DTAUSDruckMenu"
                DTAUSprint()
            Case "SEPAEditMenu"
                SEPALastschrift()
            Case "SEPADruckMenu"
                SEPAprint()
            Case "KennzahlenMenu"
                Bankleitzahl()
            Case "ErforschenMenu"
                AccessTreeList()
            Case "CompactMenu"
                AccessCompact()
            Case "DBROMenu"
                DBFileRO()
            Case "TaschenrechnerMenu"
                CalcOpen()
            Case "ZeichentabellenMenu"
                Zeichentabelle()
            Case "SymboleResetMenu"
                ToolsReset()
            Case "EinstellungenMenu"
                Optionen()

        End Select
    End Sub
    ''' <summary>
    ''' Each click creates and shows a new modeless form instance, so repeated clicks can open
    ''' several windows. This handler does not call SendToBack.
    ''' </summary>
    Private Sub Donate_Dropdownitemclicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles DonateMenu.DropDownItemClicked
        Select Case e.ClickedItem.Name
            Case "SpendenToolStripMenuItem1"
                Dim SendenForm As New frmDonate()
                SendenForm.Show()
            Case "SpendenToolStripMenuItem2"
                Dim regForm As New frmRegistrieren()
                regForm.Show()
        End Select
    End Sub
    ''' <summary>
    ''' Help actions are dispatched by item name, and unmatched names fall through without any
    ''' action.
    ''' </summary>
    Private Sub HilfeMenu_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles HilfeMenu.DropDownItemClicked
        HilfeMenu.DropDown.SendToBack()
        Select Case e.ClickedItem.Name
            Case "HilfeIndexMenu"
                Hilfe()
            Case "ProgInfoMenu"
                ProgInfo()
            Case "UpdateMenu"
                UpdateCheck()
            Case "SysInfoMenu"
                SysInfo()
            Case "AutorMenu"
                Autor()
            Case "DatenschutzhinweiseMenu"
                Datenschutzhinweise()
            Case "TestdatenMenu"
                Testdaten()

        End Select

    End Sub

End Class
